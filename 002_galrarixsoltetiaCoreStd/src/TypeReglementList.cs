using System;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd 
{
    /// \class TypeReglementList
	/// <summary>
	/// This class manages a <see cref="System.Collections.Generic.List&lt;T&gt;"/> containing  instances of type <see cref="TypeReglement"/>.
	/// </summary>
	public class TypeReglementList : System.Collections.Generic.List<TypeReglement>
	{
		#region Constructors

		/// <summary>
		/// <para>Initializes a new instance of the class TypeReglementList.</para>
		/// </summary>
		/// <remarks>
		/// Default constructor.
		/// </remarks>
		public TypeReglementList() 
		{
		}

		/// <summary>
		/// <para>Initializes a new instance of the class TypeReglementList using a collection of instances of type TypeReglement.</para>
		/// </summary>
		/// <exception cref="System.ArgumentNullException">
		/// The collection cannot be null.
		/// </exception>
		/// <param name="collection">The collection of type TypeReglement to initialize the list.</param>
		public TypeReglementList(IEnumerable<TypeReglement> collection) : base(collection)
		{
		}

		#endregion

        /// <summary>
        /// Takes a short, unlike the other list lookups, which take an int. It returns the first
        /// match, or null when none matches.
        /// </summary>
        public TypeReglement GetById(short id)
        {
            return Find(delegate(TypeReglement it) { return it.Id == id; });
        }

    }
}
