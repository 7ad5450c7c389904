using System;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    /// \class ReglementList
    /// <summary>
    /// This class manages a <see cref="System.Collections.Generic.List&lt;T&gt;"/> containing  instances of type <see cref="Reglement"/>.
    /// </summary>
    public class ReglementList : System.Collections.Generic.List<Reglement>
    {
        #region Constructors

        /// <summary>
        /// <para>Initializes a new instance of the class ReglementList.</para>
        /// </summary>
        /// <remarks>
        /// Default constructor.
        /// </remarks>
        public ReglementList()
            : base()
        {
        }

        /// <summary>
        /// <para>Initializes a new instance of the class ReglementList using a collection of instances of type Reglement.</para>
        /// </summary>
        /// <exception cref="System.ArgumentNullException">
        /// The collection cannot be null.
        /// </exception>
        /// <param name="collection">The collection of type Reglement to initialize the list.</param>
        public ReglementList(IEnumerable<Reglement> collection)
            : base(collection)
        {
        }

        #endregion

        #region Methods

        /// <summary>
        /// Returns the first payment with that IdReglement, or null when none matches.
        /// </summary>
        public Reglement GetById(int id)
        {
            return Find(delegate(Reglement it) { return it.IdReglement == id; });
        }


        /// <summary>
        /// Always returns a new list, never null. An id of zero or less returns an empty list
        /// without scanning. Exceptions thrown during the scan are swallowed, so the caller then
        /// gets the matches found up to that point.
        /// </summary>
        public ReglementList GetByIdFactEntete(int _idEntete)
        {
            ReglementList retour = new ReglementList();
            if (_idEntete > 0)
            {
                try
                {
                    foreach (Reglement f in this)
                    {
                        if (f.IdFactEntete == _idEntete)
                        {
                            // The same Reglement instances are added, not copies, so changes made
                            // through the result show up in this list as well.
                            retour.Add(f);
                        }
                    }
                }
                catch(Exception)
                {
                }

            }
            return retour;
        }

        #endregion
    }
}
