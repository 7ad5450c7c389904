/*
 * UserLicenceToken holds two ids, a token string, a session name and three optional dates. Unlike
 * UserLicence, it carries no JsonProperty attributes. UserLicenceTokenFiltre keeps matching
 * criteria as nullable values or strings, clears them in ResetFiltre, and reports through its
 * HasRestriction methods which ones are set. UserLicenceTokenList extends List<UserLicenceToken>
 * with first-match lookups by Id and by token string. The filter and the list hold no reference to
 * each other, so applying a filter is left to the caller.
 */
namespace galrarix.soltetia.CoreStd {
    using System;
    using System.Collections.Generic;
    using System.Xml.Serialization;
    using Newtonsoft.Json;
    using Newtonsoft.Json.Converters;

    #region UserLicenceToken
    public class UserLicenceToken {

        #region Variables d'instances

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_Id;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_IdUserRegister;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_GuidToken;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_UserSessionName;
        /// <summary>
        /// The three dates are nullable, so null marks a date that was never set, separate from any
        /// real timestamp.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private DateTime? m_DateCreationToken;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private DateTime? m_DateExpirationToken;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private DateTime? m_DateDerniereConnexion;

        #endregion

        #region proprietes
        public int Id {
            get { return m_Id; }
            set { m_Id = value; }
        }
        
        public int IdUserRegister {
            get { return m_IdUserRegister; }
            set { m_IdUserRegister = value; }
        }
        
        public string GuidToken {
            get { return m_GuidToken; }
            set { m_GuidToken = value; }
        }
        
        public string UserSessionName {
            get { return m_UserSessionName; }
            set { m_UserSessionName = value; }
        }
        
        public DateTime? DateCreationToken {
            get { return m_DateCreationToken; }
            set { m_DateCreationToken = value; }
        }

        public DateTime? DateExpirationToken {
            get { return m_DateExpirationToken; }
            set { m_DateExpirationToken = value; }
        }

        public DateTime? DateDerniereConnexion {
            get { return m_DateDerniereConnexion; }
            set { m_DateDerniereConnexion = value; }
        }

        #endregion
    }
    #endregion

    #region UserLicenceTokenFiltre

    public class UserLicenceTokenFiltre {

        #region Variables d'instances

        /// <summary>
        /// Strings use string.Empty and the other five criteria use null to mean unset, as assigned
        /// by ResetFiltre.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int? m_Id;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int? m_IdUserRegister;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_GuidToken;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_UserSessionName;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private DateTime? m_DateCreationToken;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private DateTime? m_DateDerniereConnexion;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private DateTime? m_DateExpirationToken;

        #endregion

        #region constructeurs

        /// <summary>
        /// Starts in the reset state, so a new filter reports no restriction until a criterion is
        /// assigned.
        /// </summary>
        public UserLicenceTokenFiltre() {
            ResetFiltre();
        }


        #endregion

        #region methodes de classe

        /// <summary>
        /// Sets both strings to string.Empty and the other five fields to null, after which every
        /// HasRestriction check returns false.
        /// </summary>
        public void ResetFiltre() {
            m_Id = null;
            m_IdUserRegister = null;
            m_GuidToken = string.Empty;
            m_UserSessionName = string.Empty;
            m_DateCreationToken = null;
            m_DateDerniereConnexion = null;
            m_DateExpirationToken = null;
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

        public string GuidToken {
            get { return m_GuidToken; }
            set { m_GuidToken = value; }
        }

        public string UserSessionName {
            get { return m_UserSessionName; }
            set { m_UserSessionName = value; }
        }

        public DateTime? DateCreationToken {
            get { return m_DateCreationToken; }
            set { m_DateCreationToken = value; }
        }

        public DateTime? DateDerniereConnexion {
            get { return m_DateDerniereConnexion; }
            set { m_DateDerniereConnexion = value; }
        }

        public DateTime? DateExpirationToken {
            get { return m_DateExpirationToken; }
            set { m_DateExpirationToken = value; }
        }
        #endregion

        #region methodes de d'instances

        /// <summary>
        /// Runs all seven checks with the non-short-circuit | and is true if any criterion is set.
        /// For example, a filter with only UserSessionName assigned a non-empty name returns true.
        /// </summary>
        public bool HasRestriction() {
            return HasRestrictionById() | HasRestrictionByIdUserRegister() | HasRestrictionByGuidToken() | HasRestrictionByUserSessionName() |
                   HasRestrictionByDateCreationToken() | HasRestrictionByDateDerniereConnexion() | HasRestrictionByDateExpirationToken();
        }

        /// <summary>
        /// Id and IdUserRegister restrict only when positive: 0 or a negative value counts as
        /// unset, so Id = 0 gives false and Id = 3 gives true.
        /// </summary>
        public bool HasRestrictionById() {
            return m_Id != null && m_Id.Value > 0;
        }

        public bool HasRestrictionByIdUserRegister() {
            return m_IdUserRegister != null && m_IdUserRegister.Value > 0;
        }

        /// <summary>
        /// GuidToken and UserSessionName restrict when non-null and non-empty. No trimming is done,
        /// so whitespace alone still counts as a criterion.
        /// </summary>
        public bool HasRestrictionByGuidToken() {
            return m_GuidToken != null && m_GuidToken.ToString() != "";
        }

        public bool HasRestrictionByUserSessionName() {
            return m_UserSessionName != null && m_UserSessionName.ToString() != "";
        }

        /// <summary>
        /// Each date check is true for any non-null value. No range or ordering is tested between
        /// the creation, last-connection and expiration dates.
        /// </summary>
        public bool HasRestrictionByDateCreationToken() {
            return m_DateCreationToken != null;
        }

        public bool HasRestrictionByDateDerniereConnexion() {
            return m_DateDerniereConnexion != null;
        }

        public bool HasRestrictionByDateExpirationToken() {
            return m_DateExpirationToken != null;
        }
        #endregion
    }
    #endregion

    #region UserLicenceTokenListe

    public class UserLicenceTokenList : List<UserLicenceToken> {

        public UserLicenceTokenList() {
        }

        /// <summary>
        /// Copies items in enumeration order, keeping duplicates. A null collection makes foreach
        /// throw.
        /// </summary>
        public UserLicenceTokenList(IEnumerable<UserLicenceToken> collection) {
            foreach (UserLicenceToken it in collection) {
                Add(it);
            }
        }

        #region methodes d'instance

        /// <summary>
        /// Returns the first token with this Id in list order, or null when none matches.
        /// </summary>
        public UserLicenceToken GetById(int _id) {
            return Find(delegate(UserLicenceToken it) { return it.Id == _id; });
        }

        /// <summary>
        /// String == is an ordinal, case-sensitive comparison, so a token differing only in letter
        /// case does not match. Passing null returns the first item whose GuidToken is null.
        /// </summary>
        public UserLicenceToken GetByToken(string _token) {
            return Find(delegate(UserLicenceToken it) { return it.GuidToken == _token; });
        }

        #endregion

    }
    #endregion
}
