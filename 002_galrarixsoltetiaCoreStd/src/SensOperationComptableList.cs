using System;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd 
{
    /// \class SensOperationComptableList
	/// <summary>
	/// This class manages a <see cref="System.Collections.Generic.List&lt;T&gt;"/> containing  instances of type <see cref="SensOperationComptable"/>.
	/// </summary>
	public class SensOperationComptableList : System.Collections.Generic.List<SensOperationComptable>
	{
		#region Constructors

		/// <summary>
		/// <para>Initializes a new instance of the class SensOperationComptableList.</para>
		/// </summary>
		/// <remarks>
		/// Default constructor.
		/// </remarks>
		public SensOperationComptableList() 
		{
		}

		/// <summary>
		/// <para>Initializes a new instance of the class SensOperationComptableList using a collection of instances of type SensOperationComptable.</para>
		/// </summary>
		/// <exception cref="System.ArgumentNullException">
		/// The collection cannot be null.
		/// </exception>
		/// <param name="collection">The collection of type SensOperationComptable to initialize the list.</param>
		public SensOperationComptableList(IEnumerable<SensOperationComptable> collection) : base(collection)
		{
		}

		#endregion


        /// <summary>
        /// Returns the first direction whose Id equals id, or null when none matches.
        /// </summary>
        public SensOperationComptable GetById(int id)
        {
            return Find(delegate(SensOperationComptable it) { return it.Id == id; });
        }

    }
}
