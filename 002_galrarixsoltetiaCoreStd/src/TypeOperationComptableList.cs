using System;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd 
{
    /// \class TypeOperationComptableList
	/// <summary>
	/// This class manages a <see cref="System.Collections.Generic.List&lt;T&gt;"/> containing  instances of type <see cref="TypeOperationComptable"/>.
	/// </summary>
	public class TypeOperationComptableList : System.Collections.Generic.List<TypeOperationComptable>
	{
		#region Constructors

		/// <summary>
		/// <para>Initializes a new instance of the class TypeOperationComptableList.</para>
		/// </summary>
		/// <remarks>
		/// Default constructor.
		/// </remarks>
		public TypeOperationComptableList() 
		{
		}

		/// <summary>
		/// <para>Initializes a new instance of the class TypeOperationComptableList using a collection of instances of type TypeOperationComptable.</para>
		/// </summary>
		/// <exception cref="System.ArgumentNullException">
		/// The collection cannot be null.
		/// </exception>
		/// <param name="collection">The collection of type TypeOperationComptable to initialize the list.</param>
		public TypeOperationComptableList(IEnumerable<TypeOperationComptable> collection) : base(collection)
		{
		}

		#endregion

        /// <summary>
        /// Returns the first type whose Id equals id, or null when none matches.
        /// </summary>
        public TypeOperationComptable GetById(int id)
        {
            return Find(delegate(TypeOperationComptable it) { return it.Id == id; });
        }

    }
}
