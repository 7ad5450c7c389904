/*
 * Describes a subcategory entry by its own IdSousCat, an IdCat, a label and a display order, and
 * adds a list type with lookup by IdSousCat. The list inherits all of List<T> and adds only that
 * lookup. Nothing here sorts by OrdreAffichage or checks IdCat against any category.
 */
using System.Collections.Generic;
using System.Diagnostics;
using Newtonsoft.Json;
using System.Data.SqlClient;

namespace galrarix.soltetia.CoreStd
{
    public class SousCategorieAnnonce
    {
        #region Declaration
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        short m_IdSousCat = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        short m_IdCat = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Libelle;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        short m_OrdreAffichage = 0;
        #endregion

        #region Propriété 
        public short IdSousCat
        {
            get { return m_IdSousCat; }
            set { m_IdSousCat = value; }
        }
        public short IdCat
        {
            get { return m_IdCat; }
            set { m_IdCat = value; }
        }
        public string Libelle
        {
            get { return m_Libelle; }
            set { m_Libelle = value; }
        }
        public short OrdreAffichage
        {
            get { return m_OrdreAffichage; }
            set { m_OrdreAffichage = value; }
        }

        #endregion

        #region Constructeur

        public SousCategorieAnnonce()
        {

        }
        /// <summary>
        /// Assigns the four values in order, with _ordre going into OrdreAffichage.
        /// </summary>
        public SousCategorieAnnonce(short _IdSousCat, short _IdCat, string _Libelle, short _ordre)
        {
            IdSousCat = _IdSousCat;
            IdCat = _IdCat;
            Libelle = _Libelle;
            OrdreAffichage = _ordre;
        }

        #endregion
    }

    public class SousCategorieAnnonceList : List<SousCategorieAnnonce>
    {
        #region Constructeurs

        public SousCategorieAnnonceList()
            : base()
        {

        }

        public SousCategorieAnnonceList(IEnumerable<SousCategorieAnnonce> collection) :
            base(collection)
        {
        }

        #endregion

        #region Méthodes

        /// <summary>
        /// Takes a short to match the type of IdSousCat, and returns the first match or null.
        /// Looking up 0 finds any entry built with the parameterless constructor that was never
        /// given an IdSousCat.
        /// </summary>
        public SousCategorieAnnonce GetByIdSousCat(short id)
        {
            return this.Find(it => it.IdSousCat == id);
        }

        #endregion

    }
}
