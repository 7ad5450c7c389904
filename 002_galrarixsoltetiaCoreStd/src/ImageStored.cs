/*
 * Holds the description of one stored image as a plain mutable record: integer ids linking it to
 * other records, display attributes for the image and its thumbnail, FTP locations and
 * credentials, a local path and an optional in-memory Bitmap from System.Drawing. No member loads,
 * uploads or validates anything; callers fill whichever fields their step needs.
 */
using System.Drawing;

namespace galrarix.soltetia.CoreStd
{
    public class ImageStored
    {
        #region variables de travail

        /// <summary>
        /// These ids are non-nullable, unlike the filter's, so an unset link reads as 0 rather than
        /// null.
        /// </summary>
        int m_IdImage;
        int m_IdPetiteAnnonce;
        int m_IdActualite;
        string m_ImageUrl;
        string m_ImageTitle;
        string m_ImageAlt;
        string m_ImageDataParam;
        string m_ImageClass;
        bool m_EstPourMiniature;
        string m_ThumbnailUrl;
        bool m_EstPourPetiteAnnonce;
        int m_IdItem;
        int m_IdUserRegister;
        /// <summary>
        /// FtpImageUrl and FtpThumbnailUrl sit beside ImageUrl and ThumbnailUrl; setting one pair
        /// does not change the other.
        /// </summary>
        string m_FtpImageUrl;
        string m_FtpThumbnailUrl;
        string m_ServeurFTP_Login;
        string m_ServeurFTP_Password;
        /// <summary>
        /// LocalPath and NomFichierInFTP are independent strings; nothing here derives one from the
        /// other or from the FTP URLs.
        /// </summary>
        string m_LocalPath;
        string m_NomFichierInFTP;
        /// <summary>
        /// The object only keeps this reference and has no Dispose, so releasing the bitmap's
        /// resources stays with whoever created or assigned it.
        /// </summary>
        Bitmap m_VisuelImage;

        #endregion

        #region propriétés

        /// <summary>
        /// Leaves every field at its default: ids 0, flags false, strings and VisuelImage null.
        /// </summary>
        public ImageStored()
        {

        }

        /// <summary>
        /// Copies the ten arguments through the property setters in parameter order, which here are
        /// plain assignments. EstPourPetiteAnnonce, IdItem, IdUserRegister, the FTP fields,
        /// LocalPath, NomFichierInFTP and VisuelImage are not among them and keep their defaults
        /// until set separately.
        /// </summary>
        public ImageStored(int _idImage,int _IdPetiteAnnonce,int _IdActulite,string _ImageUrl,string _ImageTitle,string _ImageAlt,
            string _ImageDataParam,string _ImageClass,bool _estMiniature,string _MigniaturneUrl)
        {
            this.IdImage = _idImage;
            this.IdPetiteAnnonce = _IdPetiteAnnonce;
            this.IdActualite = _IdActulite;
            this.ImageUrl = _ImageUrl;
            this.ImageTitle = _ImageTitle;
            this.ImageAlt = _ImageAlt;
            this.ImageDataParam = _ImageDataParam;
            this.ImageClass = _ImageClass;
            this.EstPourMiniature = _estMiniature;
            this.ThumbnailUrl = _MigniaturneUrl;
        }

        public int IdImage
        {
            get { return m_IdImage; }
            set { m_IdImage = value; }
        }

        public int IdPetiteAnnonce
        {
            get { return m_IdPetiteAnnonce; }
            set { m_IdPetiteAnnonce = value; }
        }

        public int IdActualite
        {
            get { return m_IdActualite; }
            set { m_IdActualite = value; }
        }

        public string ImageUrl
        {
            get { return m_ImageUrl; }
            set { m_ImageUrl = value; }
        }

        public string ImageTitle
        {
            get { return m_ImageTitle; }
            set { m_ImageTitle = value; }
        }

        public string ImageAlt
        {
            get { return m_ImageAlt; }
            set { m_ImageAlt = value; }
        }

        public string ImageDataParam
        {
            get { return m_ImageDataParam; }
            set { m_ImageDataParam = value; }
        }

        public string ImageClass
        {
            get { return m_ImageClass; }
            set { m_ImageClass = value; }
        }

        public bool EstPourMiniature
        {
            get { return m_EstPourMiniature; }
            set { m_EstPourMiniature = value; }
        }

        public string ThumbnailUrl
        {
            get { return m_ThumbnailUrl; }
            set { m_ThumbnailUrl = value; }
        }

        public bool EstPourPetiteAnnonce
        {
            get { return m_EstPourPetiteAnnonce; }
            set { m_EstPourPetiteAnnonce = value; }
        }

                public int  IdItem
        {
            get { return m_IdItem; }
            set { m_IdItem = value; }
        }

        public int IdUserRegister
        {
            get { return m_IdUserRegister; }
            set { m_IdUserRegister = value; }
        }

        public string FtpImageUrl
        {
            get { return m_FtpImageUrl; }
            set { m_FtpImageUrl = value; }
        }

        public string FtpThumbnailUrl
        {
            get { return m_FtpThumbnailUrl; }
            set { m_FtpThumbnailUrl = value; }
        }

        public string ServeurFTP_Login
        {
            get { return m_ServeurFTP_Login; }
            set { m_ServeurFTP_Login = value; }
        }

        public string ServeurFTP_Password
        {
            get { return m_ServeurFTP_Password; }
            set { m_ServeurFTP_Password = value; }
        }

        public string LocalPath
        {
            get { return m_LocalPath; }
            set { m_LocalPath = value; }
        }

        public string NomFichierInFTP
        {
            get { return m_NomFichierInFTP; }
            set { m_NomFichierInFTP = value; }
        }

        public Bitmap VisuelImage
        {
            get { return m_VisuelImage; }
            set { m_VisuelImage = value; }
        }


        #endregion
    }
}
