/*
 * Holds optional search criteria for TravelEtape items and reports which of them are active; the
 * file also defines TravelEtapeList, which looks items up by step identifier. Every criterion is
 * nullable, and null means not set. ResetFiltre, which the constructor calls, returns all twelve
 * fields to null. A date range counts only when its Rechercher flag is true and both of its bounds
 * are present, so setting the bounds alone changes no restriction check. The descending-order flag
 * is reported as a restriction like the other criteria.
 */
using System;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class TravelEtapeFiltre
    {
        #region Fields
        /// <summary>
        /// Zero is a set criterion here, unlike FactEnteteFiltre, where only values above zero
        /// count. Only null leaves an identifier unrestricted.
        /// </summary>
        private int? m_IdEtape;
        private int? m_IdMasterLoc;
        private short? m_IdTypeEtape;
        private DateTime? m_PlageDepartDebut;
        private DateTime? m_PlageDepartFin;
        private DateTime? m_PlageArriveeDebut;
        private DateTime? m_PlageArriveeFin;
        /// <summary>
        /// The property exposing this field is named RechercherParPlageDateDepart, which differs
        /// from the field name; both refer to the same flag.
        /// </summary>
        private bool? m_RechercherPlageParDateDepart;
        private bool? m_RechercherParPlageDateArrivee;
        private bool? m_OrdeyByDESC;
        private int? m_IdGeopointDepart;
        private int? m_IdGeopointArrivee;
        #endregion

        #region Constructors
        /// <summary>
        /// Calling ResetFiltre here yields the same all-null state the fields would have by
        /// default, so a new filter has no active criterion.
        /// </summary>
        public TravelEtapeFiltre()
        {
            ResetFiltre();
        }
        #endregion
        /// <summary>
        /// Lets the same instance be reused for a fresh search. The order of the assignments does
        /// not matter because no field depends on another.
        /// </summary>
        public void ResetFiltre()
        {
            m_IdEtape = null;
            m_IdTypeEtape = null;
            m_IdMasterLoc = null;
            m_PlageDepartDebut = null;
            m_PlageDepartFin = null;
            m_PlageArriveeDebut = null;
            m_PlageArriveeFin = null;
            m_RechercherPlageParDateDepart = null;
            m_RechercherParPlageDateArrivee = null;
            m_IdGeopointDepart = null;
            m_IdGeopointArrivee = null;
            m_OrdeyByDESC = null;
        }
        #region Properties
        public int? IdEtape
        {
            get
            {
                return m_IdEtape;
            }
            set
            {
                m_IdEtape = value;
            }
        }
        public int? IdMasterLoc
        {
            get
            {
                return m_IdMasterLoc;
            }
            set
            {
                m_IdMasterLoc = value;
            }
        }
        public short? IdTypeEtape
        {
            get
            {
                return m_IdTypeEtape;
            }
            set
            {
                m_IdTypeEtape = value;
            }
        }
        public DateTime? PlageDepartDebut
        {
            get
            {
                return m_PlageDepartDebut;
            }
            set
            {
                m_PlageDepartDebut = value;
            }
        }
        public DateTime? PlageDepartFin
        {
            get
            {
                return m_PlageDepartFin;
            }
            set
            {
                m_PlageDepartFin = value;
            }
        }
        public DateTime? PlageArriveeDebut
        {
            get
            {
                return m_PlageArriveeDebut;
            }
            set
            {
                m_PlageArriveeDebut = value;
            }
        }
        public DateTime? PlageArriveeFin
        {
            get
            {
                return m_PlageArriveeFin;
            }
            set
            {
                m_PlageArriveeFin = value;
            }
        }
        public Boolean? RechercherParPlageDateDepart
        {
            get
            {
                return m_RechercherPlageParDateDepart;
            }
            set
            {
                m_RechercherPlageParDateDepart = value;
            }
        }
        public Boolean? RechercherParPlageDateArrivee
        {
            get
            {
                return m_RechercherParPlageDateArrivee;
            }
            set
            {
                m_RechercherParPlageDateArrivee = value;
            }
        }
        public Boolean? OrdeyByDESC
        {
            get
            {
                return m_OrdeyByDESC;
            }
            set
            {
                m_OrdeyByDESC = value;
            }
        }
        public int? IdGeopointDepart
        {
            get
            {
                return m_IdGeopointDepart;
            }
            set
            {
                m_IdGeopointDepart = value;
            }
        }
        public int? IdGeopointArrivee
        {
            get
            {
                return m_IdGeopointArrivee;
            }
            set
            {
                m_IdGeopointArrivee = value;
            }
        }
        #endregion
        #region Methods
        /// <summary>
        /// Uses the non-short-circuit | operator, so every check runs. Each check is a
        /// side-effect-free read, so the result equals a logical OR. Example: only OrdeyByDESC =
        /// true gives true, while bounds set with their Rechercher flag null give false.
        /// </summary>
        public Boolean HasRestriction()
        {
            return (this.HasRestrictionByIdEtape()
                | this.HasRestrictionByIdMasterLoc()
                | this.HasRestrictionByIdTypeEtape()
                | this.HasRestrictionByIdGeopointDepart()
                | this.HasRestrictionByIdGeopointArrivee()
                | this.HasRestrictionByPlageDateDepart()
                | this.HasRestrictionByPlageDateArrivee()
                | this.HasRestrictionByOrderByDesc());
        }
        public Boolean HasRestrictionByIdEtape()
        {
            return this.m_IdEtape.HasValue;
        }
        public Boolean HasRestrictionByIdMasterLoc()
        {
            return this.m_IdMasterLoc.HasValue;
        }
        public Boolean HasRestrictionByIdTypeEtape()
        {
            return this.m_IdTypeEtape.HasValue;
        }
        public Boolean HasRestrictionByIdGeopointDepart()
        {
            return this.m_IdGeopointDepart.HasValue;
        }
        public Boolean HasRestrictionByIdGeopointArrivee()
        {
            return this.m_IdGeopointArrivee.HasValue;
        }
        /// <summary>
        /// All three conditions must hold. With the flag true, PlageDepartDebut set and
        /// PlageDepartFin null, the result is false. Nothing requires the start to precede the end.
        /// </summary>
        public Boolean HasRestrictionByPlageDateDepart()
        {
            return (this.m_RechercherPlageParDateDepart.HasValue)
                && (this.m_RechercherPlageParDateDepart.Value)
                    && (this.m_PlageDepartDebut.HasValue && this.m_PlageDepartFin.HasValue);
        }
        /// <summary>
        /// Same gating as HasRestrictionByPlageDateDepart, applied to the Arrivee flag and bounds.
        /// </summary>
        public Boolean HasRestrictionByPlageDateArrivee()
        {
            return (this.m_RechercherParPlageDateArrivee.HasValue)
                && (this.m_RechercherParPlageDateArrivee.Value)
                    && (this.m_PlageArriveeDebut.HasValue && this.m_PlageArriveeFin.HasValue);
        }
        /// <summary>
        /// A null flag and a false flag both count as no restriction.
        /// </summary>
        public Boolean HasRestrictionByOrderByDesc()
        {
            return (this.m_OrdeyByDESC.HasValue && this.m_OrdeyByDESC.Value == true);
        }
        #endregion
    }
    /// <summary>
    /// GetById relies on List&lt;T&gt;.Find, scanning in order and returning the first item whose
    /// IdEtape equals id, or the default of TravelEtape when none matches. With duplicate
    /// identifiers, later items are never returned.
    /// </summary>
    public class TravelEtapeList : List<TravelEtape>
    {
        #region constructors
        public TravelEtapeList() : base()
		{
		}
		public TravelEtapeList(IEnumerable<TravelEtape> collection) : base(collection)
		{
		}
        #endregion
        #region getById
        /// <summary>
		/// Get an element in the list based on the step identifier
		/// </summary>
		/// <param name="id">Step identifier</param>
		/// <returns>Element found in the list</returns>
		public TravelEtape GetById(int id)
		{
            return Find(new Predicate<TravelEtape>(delegate(TravelEtape it) { return it.IdEtape == id; }));
		}
		#endregion
    }
}
