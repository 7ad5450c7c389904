using System;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd 
{
        /// \class StatutFactureList
	/// <summary>
	/// This class manages a <see cref="System.Collections.Generic.List&lt;T&gt;"/> containing  instances of type <see cref="StatutFacture"/>.
	/// </summary>
	public class StatutFactureList : System.Collections.Generic.List<StatutFacture>
	{
		#region Constructors

		/// <summary>
		/// <para>Initializes a new instance of the class StatutFactureList.</para>
		/// </summary>
		/// <remarks>
		/// Default constructor.
		/// </remarks>
		public StatutFactureList() 
		{
		}

		/// <summary>
		/// <para>Initializes a new instance of the class StatutFactureList using a collection of instances of type StatutFacture.</para>
		/// </summary>
		/// <exception cref="System.ArgumentNullException">
		/// The collection cannot be null.
		/// </exception>
		/// <param name="collection">The collection of type StatutFacture to initialize the list.</param>
		public StatutFactureList(IEnumerable<StatutFacture> collection) : base(collection)
		{
		}

		#endregion

        #region Methods

        /// <summary>
        /// Matches on IdStatut and returns the first hit, or null when none matches.
        /// </summary>
        public StatutFacture GetById(int id)
        {
            return Find(delegate(StatutFacture it) { return it.IdStatut == id; });
        }

        #endregion
    }
}
