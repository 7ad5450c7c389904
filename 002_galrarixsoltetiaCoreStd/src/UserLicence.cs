/*
 * UserLicence holds two ids, a maximum user count, a number, a type, three optional dates and a
 * remark. JsonProperty attributes give each property a licence-prefixed key for Newtonsoft.Json.
 * UserLicenceFiltre mirrors those fields, except the remark, as nullable values or a string. It
 * starts cleared through ResetFiltre and reports, through its HasRestriction methods, which
 * criteria hold a meaningful value. UserLicenceList extends List<UserLicence> with first-match
 * lookups by Id and by IdUserRegister. Nothing in these types applies a filter to a list; callers
 * read the filter flags and do that themselves.
 */
namespace galrarix.soltetia.CoreStd {
    using System;
    using System.Collections.Generic;
    using System.Xml.Serialization;
    using Newtonsoft.Json;
    using Newtonsoft.Json.Converters;

    #region UserLicence

    public class UserLicence {

        #region Variables d'instances

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_Id;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_IdUserRegister;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private short m_NbUserMax;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_NumLicence;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private short m_TypeLicence;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private DateTime? m_DateSouscription;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private DateTime? m_DateExpiration;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private DateTime? m_DateRenouvellement;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Remarque;

        #endregion

        #region proprietes

        /// <summary>
        /// Newtonsoft.Json reads and writes this property under the key licenceId instead of Id.
        /// Renaming the C# property keeps the JSON unchanged, while editing the attribute changes
        /// the key that serialized data must use.
        /// </summary>
        [JsonProperty(PropertyName = "licenceId")]
        public int Id {
            get { return m_Id; }
            set { m_Id = value; }
        }

        [JsonProperty(PropertyName = "licenceIdUserRegister")]
        public int IdUserRegister {
            get { return m_IdUserRegister; }
            set { m_IdUserRegister = value; }
        }

        /// <summary>
        /// Stored as a short, so the count is limited to the range -32768 to 32767.
        /// </summary>
        [JsonProperty(PropertyName = "licenceNbUserMax")]
        public short NbUserMax {
            get { return m_NbUserMax; }
            set { m_NbUserMax = value; }
        }

        [JsonProperty(PropertyName = "licenceNumero")]
        public string NumLicence {
            get { return m_NumLicence; }
            set { m_NumLicence = value; }
        }

        [JsonProperty(PropertyName = "licenceTypeLicence")]
        public short TypeLicence {
            get { return m_TypeLicence; }
            set { m_TypeLicence = value; }
        }

        /// <summary>
        /// Nullable, so null is a valid unset state. With default Newtonsoft.Json settings it is
        /// written as a JSON null rather than omitted.
        /// </summary>
        [JsonProperty(PropertyName = "licenceDateSouscription")]
        public DateTime? DateSouscription {
            get { return m_DateSouscription; }
            set { m_DateSouscription = value; }
        }

        [JsonProperty(PropertyName = "licenceDateExpiration")]
        public DateTime? DateExpiration {
            get { return m_DateExpiration; }
            set { m_DateExpiration = value; }
        }

        [JsonProperty(PropertyName = "licenceDateRenouvellement")]
        public DateTime? DateRenouvellement {
            get { return m_DateRenouvellement; }
            set { m_DateRenouvellement = value; }
        }

        [JsonProperty(PropertyName = "licenceRemarque")]
        public string Remarque {
            get { return m_Remarque; }
            set { m_Remarque = value; }
        }

        #endregion
    }
    #endregion

    #region UserLicenceFiltre

    public class UserLicenceFiltre {

        #region Variables d'instances

        /// <summary>
        /// Every criterion is nullable or a string, so an unset state exists apart from any real
        /// value. ResetFiltre restores that state for all eight.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int? m_Id;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int? m_IdUserRegister;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private short? m_NbUserMax;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_NumLicence;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private short? m_TypeLicence;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private DateTime? m_DateSouscription;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private DateTime? m_DateExpiration;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private DateTime? m_DateRenouvellement;

        #endregion

        #region constructeurs

        /// <summary>
        /// Calling ResetFiltre here makes a new filter identical to a reset one, with NumLicence
        /// set to string.Empty rather than null.
        /// </summary>
        public UserLicenceFiltre () {
            ResetFiltre();
        }


        #endregion

        #region methodes de classe

        /// <summary>
        /// Clears all eight criteria, so HasRestriction returns false afterwards. Call it before
        /// reusing one filter for a different query.
        /// </summary>
        public void ResetFiltre() {
            m_Id = null;
            m_IdUserRegister = null;
            m_NbUserMax = null;
            m_NumLicence = string.Empty;
            m_TypeLicence = null;
            m_DateSouscription = null;
            m_DateExpiration = null;
            m_DateRenouvellement = null;
        }

        #endregion

        #region proprietes

        public int? Id {
            get { return m_Id; }
            set { m_Id = value; }
        }

        public int? IdUserRegister {
            get { return m_IdUserRegister; }
            set { m_IdUserRegister = value; }
        }

        public short? NbUserMax {
            get { return m_NbUserMax; }
            set { m_NbUserMax = value; }
        }

        public string NumLicence {
            get { return m_NumLicence; }
            set { m_NumLicence = value; }
        }

        public short? TypeLicence {
            get { return m_TypeLicence; }
            set { m_TypeLicence = value; }
        }

        public DateTime? DateSouscription {
            get { return m_DateSouscription; }
            set { m_DateSouscription = value; }
        }

        public DateTime? DateExpiration {
            get { return m_DateExpiration; }
            set { m_DateExpiration = value; }
        }

        public DateTime? DateRenouvellement {
            get { return m_DateRenouvellement; }
            set { m_DateRenouvellement = value; }
        }

        #endregion

        #region methodes de d'instances

        /// <summary>
        /// Combines the eight per-field checks with the non-short-circuit |, so every check runs.
        /// The result is true when at least one criterion is set. For example, a filter with only
        /// TypeLicence = 2 returns true, while one with Id = 0 and everything else reset returns
        /// false.
        /// </summary>
        public bool HasRestriction() {
            return HasRestrictionById() | HasRestrictionByIdUserRegister() | HasRestrictionByNbUserMax() | HasRestrictionByNumLicence() | HasRestrictionByTypeLicence() |   
                   HasRestrictionByDateSouscription() | HasRestrictionByDateExpiration() | HasRestrictionByDateRenouvellement();
        }

        /// <summary>
        /// Zero and negative ids count as unset: Id = 0 gives false and Id = 7 gives true.
        /// IdUserRegister, NbUserMax and TypeLicence follow the same positive-only rule.
        /// </summary>
        public bool HasRestrictionById() {
            return m_Id != null && m_Id.Value > 0;
        }

        public bool HasRestrictionByIdUserRegister() {
            return m_IdUserRegister != null && m_IdUserRegister.Value > 0;
        }

        /// <summary>
        /// Because only positive values restrict, NbUserMax = 0 cannot be used as a criterion.
        /// </summary>
        public bool HasRestrictionByNbUserMax() {
            return m_NbUserMax != null && m_NbUserMax.Value > 0;
        }

        /// <summary>
        /// A null or empty number means no restriction. ToString on a string returns the same text,
        /// and no trimming is applied, so a value made of spaces counts as a restriction.
        /// </summary>
        public bool HasRestrictionByNumLicence() {
            return m_NumLicence != null && m_NumLicence.ToString() != "";
        }

        public bool HasRestrictionByTypeLicence() {
            return m_TypeLicence != null && m_TypeLicence.Value > 0;
        }

        /// <summary>
        /// Any non-null date is a restriction, including DateTime.MinValue. Unlike the numeric
        /// checks, no date value is treated as unset.
        /// </summary>
        public bool HasRestrictionByDateSouscription() {
            return m_DateSouscription != null;
        }

        public bool HasRestrictionByDateExpiration() {
            return m_DateExpiration != null;
        }

        public bool HasRestrictionByDateRenouvellement() {
            return m_DateRenouvellement != null;
        }
        #endregion
    }
    #endregion

    #region UserLicenceListe

    public class UserLicenceList : List<UserLicence> {

        public UserLicenceList() {
        }

        /// <summary>
        /// Copies items in enumeration order, keeping duplicates. A null collection makes foreach
        /// throw.
        /// </summary>
        public UserLicenceList(IEnumerable<UserLicence> collection) {
            foreach (UserLicence it in collection) {
                Add(it);
            }
        }

        #region methodes d'instance

        /// <summary>
        /// Find returns the first licence with this Id in list order, or null when none matches.
        /// </summary>
        public UserLicence GetById(int _id) {
            return Find(delegate(UserLicence it) { return it.Id == _id; });
        }

        /// <summary>
        /// Several licences may share an IdUserRegister; only the first one in list order is
        /// returned.
        /// </summary>
        public UserLicence GetByIdUserRegister(int _idUserRegister) {
            return Find(delegate(UserLicence it) { return it.IdUserRegister == _idUserRegister; });
        }

        #endregion

    }
    #endregion
}
