using System;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd 
{
    /// \class LigneContratList
	/// <summary>
	/// This class manages a <see cref="System.Collections.Generic.List&lt;T&gt;"/> containing  instances of type <see cref="LigneContrat"/>.
	/// </summary>
	public class LigneContratList : System.Collections.Generic.List<LigneContrat>
	{
		#region Constructors

		/// <summary>
		/// <para>Initializes a new instance of the class LigneContratList.</para>
		/// </summary>
		/// <remarks>
		/// Default constructor.
		/// </remarks>
		public LigneContratList() 
		{
		}

		/// <summary>
		/// <para>Initializes a new instance of the class LigneContratList using a collection of instances of type LigneContrat.</para>
		/// </summary>
		/// <exception cref="System.ArgumentNullException">
		/// The collection cannot be null.
		/// </exception>
		/// <param name="collection">The collection of type LigneContrat to initialize the list.</param>
		public LigneContratList(IEnumerable<LigneContrat> collection) : base(collection)
		{
		}

		#endregion

		#region Methods

        /// <summary>
        /// Returns the first line whose Id equals id, or null when none matches. List.Find scans in
        /// insertion order, so if two lines share an Id the earlier one wins.
        /// </summary>
        public LigneContrat GetById(int id)
        {
            return Find(delegate(LigneContrat it) { return it.Id == id; });
        }

        /// <summary>
        /// Returns the first line with the given IdFactEntete, or null. Later lines of the same
        /// invoice header are never returned, so use this only when a single line per header is
        /// expected.
        /// </summary>
        public LigneContrat GetByIdFactEntete(int _idFactEntete)
        {
            LigneContrat retour = null;
            // On an empty list the loop is skipped and null comes back, the same result as no
            // match.
            if (Count > 0)
            {
                foreach(LigneContrat f in this)
                {
                    if ( f.IdFactEntete == _idFactEntete)
                    {
                        retour = f;
                        break;
                    }
                }
            }

            return retour;
        }


        /// <summary>
        /// Returns the first line with the given IdMasterEvt, or null when none matches. Duplicates
        /// after the first are ignored.
        /// </summary>
        public LigneContrat GetByIdMasterEvt(int _idMasterEvt)
        {
            LigneContrat retour = null;
            if (Count > 0)
            {
                foreach (LigneContrat f in this)
                {
                    if (f.IdMasterEvt == _idMasterEvt)
                    {
                        retour = f;
                        break;
                    }
                }
            }

            return retour;
        }


        #endregion
    }
}
