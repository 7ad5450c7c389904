using System;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd 
{
    /// \class StatutFactReglementList
	/// <summary>
	/// This class manages a <see cref="System.Collections.Generic.List&lt;T&gt;"/> containing  instances of type <see cref="StatutFactReglement"/>.
	/// </summary>
	public class StatutFactReglementList : System.Collections.Generic.List<StatutFactReglement>
	{
		#region Constructors

		/// <summary>
		/// <para>Initializes a new instance of the class StatutFactReglementList.</para>
		/// </summary>
		/// <remarks>
		/// Default constructor.
		/// </remarks>
		public StatutFactReglementList() 
		{
		}

		/// <summary>
		/// <para>Initializes a new instance of the class StatutFactReglementList using a collection of instances of type StatutFactReglement.</para>
		/// </summary>
		/// <exception cref="System.ArgumentNullException">
		/// The collection cannot be null.
		/// </exception>
		/// <param name="collection">The collection of type StatutFactReglement to initialize the list.</param>
		public StatutFactReglementList(IEnumerable<StatutFactReglement> collection) : base(collection)
		{
		}

		#endregion

        #region Methods

        /// <summary>
        /// Returns the first status whose IdStatut equals id, or null when none matches.
        /// </summary>
        public StatutFactReglement GetById(int id)
        {
            return Find(delegate(StatutFactReglement it) { return it.IdStatut == id; });
        }

        #endregion
    }
}
