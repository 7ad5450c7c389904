/*
 * Holds one named property value tied to ids for an ad, an item and a user register, together with
 * a filter and a list type for it. The filter keeps four nullable ids. An id counts as a
 * restriction only when it is set and greater than zero, so null, zero and negative values all
 * mean "no restriction on that id". The list type inherits all of List<T> and adds a single
 * first-match lookup by Id.
 */
using System.Collections.Generic;
using System.Diagnostics;
using Newtonsoft.Json;
using System.Data.SqlClient;

namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// A plain data holder with no validation. The int ids start at 0 and the two strings start at
    /// null until they are set, so a new instance has Id 0.
    /// </summary>
    public class ItemPropertyAnnonce
    {
        #region Declaration
        /// <summary>
        /// Hiding the backing fields from the debugger leaves only the public properties visible
        /// when an instance is inspected.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        int m_Id = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        int m_IdUserRegister = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        int m_IdAnnonce = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        int m_IdItem = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_PropertyName;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_PropertyValue;
        /// <summary>
        /// OrdreAffichage is a short, so it holds values from -32768 to 32767. Nothing in this file
        /// sorts by it.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        short m_OrdreAffichage = 0;
        #endregion

        #region Propriété 
        public int Id
        {
            get { return m_Id; }
            set { m_Id = value; }
        }

        public int IdUserRegister
        {
            get { return m_IdUserRegister; }
            set { m_IdUserRegister = value; }
        }
        public int IdAnnonce
        {
            get { return m_IdAnnonce; }
            set { m_IdAnnonce = value; }
        }
        public int IdItem
        {
            get { return m_IdItem; }
            set { m_IdItem = value; }
        }
        public string PropertyName
        {
            get { return m_PropertyName; }
            set { m_PropertyName = value; }
        }
        public string PropertyValue
        {
            get { return m_PropertyValue; }
            set { m_PropertyValue = value; }
        }
        public short OrdreAffichage
        {
            get { return m_OrdreAffichage; }
            set { m_OrdreAffichage = value; }
        }

        #endregion

        #region Constructeur

        public ItemPropertyAnnonce()
        {

        }

        #endregion

    }

    public class ItemPropertyAnnonceFiltre
    {
        #region Déclaration

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? m_Id;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? m_IdAnnonce;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? m_IdUserRegister;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? m_IdItem;

        #endregion

        #region Propriété

        public int? Id
        {
            get { return m_Id; }
            set { m_Id = value; }
        }

        public int? IdAnnonce
        {
            get { return m_IdAnnonce; }
            set { m_IdAnnonce = value; }
        }
        public int? IdUserRegister
        {
            get { return m_IdUserRegister; }
            set { m_IdUserRegister = value; }
        }
        public int? IdItem
        {
            get { return m_IdItem; }
            set { m_IdItem = value; }
        }
        #endregion

        #region Constructeurs

        /// <summary>
        /// Every id starts at null, so a new filter restricts nothing. ResetFiltre restores this
        /// same state.
        /// </summary>
        public ItemPropertyAnnonceFiltre()
        {
            Id = null;
            IdAnnonce = null;
            IdItem = null;
            IdUserRegister = null;
        }

        #endregion

        #region Méthodes

        public void ResetFiltre()
        {
            Id = null;
            IdAnnonce = null;
            IdItem = null;
            IdUserRegister = null;
        }

        /// <summary>
        /// True as soon as one of the four id checks passes. For example, Id null, IdItem 0 and
        /// IdAnnonce 7 gives true through IdAnnonce alone.
        /// </summary>
        public bool HasRestriction()
        {
            return HasRestrictionById() || HasRestrictionByIdAnnonce() || HasRestrictionByIdItem() || HasRestrictionByIdUserRegister();
        }
        /// <summary>
        /// This is a lifted comparison on int?, so null or any value up to 0 gives false. Id = -3
        /// or 0 is treated as no filter, while Id = 5 restricts.
        /// </summary>
        public bool HasRestrictionById()
        {
            return (m_Id != null && m_Id > 0);
        }
        public bool HasRestrictionByIdAnnonce()
        {
            return (m_IdAnnonce != null && m_IdAnnonce > 0);
        }
        public bool HasRestrictionByIdItem()
        {
            return (m_IdItem != null && m_IdItem > 0);
        }
        public bool HasRestrictionByIdUserRegister()
        {
            return (m_IdUserRegister != null && m_IdUserRegister > 0);
        }
        #endregion
    }

    public class ItemPropertyAnnonceList : List<ItemPropertyAnnonce>
    {
        #region Constructeurs

        public ItemPropertyAnnonceList()
            : base()
        {

        }

        public ItemPropertyAnnonceList(IEnumerable<ItemPropertyAnnonce> collection) :
            base(collection)
        {
        }

        #endregion

        #region Méthodes

        /// <summary>
        /// Scans the list with List&lt;T&gt;.Find and returns the earliest element whose Id equals
        /// id, or null if none does. When Ids are duplicated, only the first is found. GetById(0)
        /// can match items that were never given an Id.
        /// </summary>
        public ItemPropertyAnnonce GetById(int id)
        {
            return this.Find(it => it.Id == id);
        }

        #endregion

    }
}
