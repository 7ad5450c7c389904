using System;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd 
{
    /// \class TauxTVAList
	/// <summary>
	/// This class manages a <see cref="System.Collections.Generic.List&lt;T&gt;"/> containing  instances of type <see cref="TauxTVA"/>.
	/// </summary>
	public class TauxTVAList : System.Collections.Generic.List<TauxTVA>
	{
		#region Constructors

		/// <summary>
		/// <para>Initializes a new instance of the class TauxTVAList.</para>
		/// </summary>
		/// <remarks>
		/// Default constructor.
		/// </remarks>
		public TauxTVAList() 
		{
		}

		/// <summary>
		/// <para>Initializes a new instance of the class TauxTVAList using a collection of instances of type TauxTVA.</para>
		/// </summary>
		/// <exception cref="System.ArgumentNullException">
		/// The collection cannot be null.
		/// </exception>
		/// <param name="collection">The collection of type TauxTVA to initialize the list.</param>
		public TauxTVAList(IEnumerable<TauxTVA> collection) : base(collection)
		{
		}

		#endregion

		#region Methods

        /// <summary>
        /// Returns the first rate whose Id equals id, or null when none matches.
        /// </summary>
        public TauxTVA GetById(int id)
        {
            return Find(delegate(TauxTVA it) { return it.Id == id; });
        }


        /// <summary>
        /// Returns true when at least one rate uses the given accounting code. The match is exact
        /// and case-sensitive.
        /// </summary>
        public bool IsCompteComptableInList(string _codeComptable)
        {
            bool retour = false;

            // An empty code always returns false. A null code passes this test and then matches
            // any rate whose CodeComptable is null.
            if (this.Count > 0 && _codeComptable != string.Empty)
            {
                foreach(TauxTVA f in this)
                {
                    if ( f.CodeComptable == _codeComptable)
                    {
                        retour = true; break;
                    }
                }
            }

            return retour;
        }
        #endregion
    }
}
