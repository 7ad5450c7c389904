/*
 * Describes optional search criteria for stored images, where null means the criterion is unused;
 * HasRestriction tells a caller whether any criterion is active.
 */
namespace galrarix.soltetia.CoreStd
{
    public class ImageStoredFiltre
    {
        #region variables de travail

        int? m_IdImage;
        int? m_IdPetiteAnnonce;
        int? m_IdActualite;
        int? m_IdUserRegister;
        int? m_IdItem;
        /// <summary>
        /// Nullable so three states exist: null ignores the criterion, while true and false each
        /// count as a restriction.
        /// </summary>
        bool? m_EstImagePrincipal;
        
        #endregion

        #region constructeur

        public ImageStoredFiltre()
        {
            ResetFiltre();
        }

        /// <summary>
        /// Returns every criterion to null, so a reused filter matches the state of a newly
        /// constructed one.
        /// </summary>
        public void ResetFiltre()
        {
            this.m_IdImage = null;
            this.m_IdPetiteAnnonce = null;
            this.m_IdActualite = null;
            this.m_IdUserRegister = null;
            this.m_IdItem = null;
            this.m_EstImagePrincipal = null;
        
        }

        #endregion

        #region propriétés

        public int? IdImage
        {
            get { return m_IdImage; }
            set { m_IdImage = value; }
        }

        public int? IdPetiteAnnonce
        {
            get { return m_IdPetiteAnnonce; }
            set { m_IdPetiteAnnonce = value; }
        }

        public int? IdActualite
        {
            get { return m_IdActualite; }
            set { m_IdActualite = value; }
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

        public bool? EstImagePrincipal
        {
            get { return m_EstImagePrincipal; }
            set { m_EstImagePrincipal = value; }
        }


        #endregion

        #region Mes Méthodes

        /// <summary>
        /// Every check is evaluated by the non-short-circuit |, and the result is true if any one
        /// holds. Example: IdImage = 0 and EstImagePrincipal = null gives false; EstImagePrincipal
        /// = false alone gives true.
        /// </summary>
        public bool HasRestriction()
        {
            return  HasRestrictionByIdImage()           | HasRestrictionIdActualite() | HasRestrictionByIdPetiteAnnonce() | 
                    HasRestrictionByIdUserRegister()    | HasRestrictionByIdItem()    | HasRestrictionByEstImagePrincipal();
        }

        public bool HasRestrictionByIdImage()
        {
            // Ids restrict only when strictly positive: null, 0 or a negative value are treated as
            // not set, for this and the other id checks.
            return m_IdImage.HasValue && m_IdImage.Value > 0;
        }
        public bool HasRestrictionIdActualite()
        {
            return m_IdActualite.HasValue && m_IdActualite.Value > 0;
        }

        public bool HasRestrictionByIdPetiteAnnonce()
        {
            return m_IdPetiteAnnonce.HasValue && m_IdPetiteAnnonce.Value > 0;
        }

        public bool HasRestrictionByIdUserRegister()
        {
            return m_IdUserRegister.HasValue && m_IdUserRegister.Value > 0;
        }

        public bool HasRestrictionByIdItem()
        {
            return m_IdItem.HasValue && m_IdItem.Value > 0;
        }

        public bool HasRestrictionByEstImagePrincipal()
        {
            // Checks only presence, not the value, so false restricts just as true does.
            return m_EstImagePrincipal.HasValue;
        }


        #endregion
    }
}
