/*
 * Holds one attached file as a plain mutable record: an id, a label, IdUserRegister, optional
 * IdItem, IdClient and IdEvt links, and the file content in several carriers (Base64 text, raw
 * bytes with a separate size, a local path, an HTTP location and FTP coordinates). No member
 * converts between these carriers or checks that they agree, so whoever fills the object decides
 * which ones are set. The storage modes are kept in a list that exists from construction and is
 * changed in place rather than replaced.
 */
using System;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Pour l'exploitation cliente on met le fichier dasn une table SQL dans un buffer BLOB
    /// </summary>
    public class FichierJoint
    {
        #region variables de travail
            int                     m_IdFicherJoint;
            string                  m_Libelle;
            int                     m_IdUserRegister;
            /// <summary>
            /// IdItem, IdClient and IdEvt are nullable and start as null, so an attachment can be
            /// tied to any combination of them, including none.
            /// </summary>
            int?                    m_IdItem;
            int?                    m_IdClient;
            int?                    m_IdEvt;
            short                   m_TypeUtilisation;
            /// <summary>
            /// Starts at DateTime.MinValue until assigned; nothing here stamps the deposit time.
            /// </summary>
            DateTime                m_DateDepot;

            /// <summary>
            /// Created with the object, and ListModeStockage has no setter, so this field is not
            /// null on a built instance; callers add or clear modes on this same list.
            /// </summary>
            List<short>             m_ListModeStockage = new List<short>();

            string                  m_FileInBase64;
            byte[]                  m_FileInBinary;
            /// <summary>
            /// Kept apart from FileInBinary: assigning a byte array does not update this size, e.g.
            /// setting a 2048-byte array leaves it at 0 until it is set as well.
            /// </summary>
            long                    m_FileInBinarySize;
            string                  m_FileLocalPath;

            string                  m_Url;
            string                  m_HttpHost;

            string                  m_FTPHost;
            string                  m_FtpDirectoryPath;
            string                  m_FtpFileName;
            string                  m_FTPLogin;
            string                  m_FTPPassword;
        #endregion

        #region propriétés

        public int IdFichierJoint
        {
            get { return m_IdFicherJoint; }
            set { m_IdFicherJoint = value; }
        }

        public string Libelle
        {
            get { return m_Libelle; }
            set { m_Libelle = value; }
        }

        public int IdUserRegister
        {
            get { return m_IdUserRegister; }
            set { m_IdUserRegister = value; }
        }

        public int? IdItem
        {
            get { return m_IdItem; }
            set { m_IdItem = value; }
        }

        public int? IdClient
        {
            get { return m_IdClient; }
            set { m_IdClient = value; }
        }

        public int? IdEvt
        {
            get { return m_IdEvt; }
            set { m_IdEvt = value; }
        }

        public short TypeUtilisation
        {
            get { return m_TypeUtilisation; }
            set { m_TypeUtilisation = value; }
        }

        public DateTime DateDepot
        {
            get { return m_DateDepot; }
            set { m_DateDepot = value; }
        }

        public List<short> ListModeStockage
        {
            get { return m_ListModeStockage; }
        }

        public string FileInBase64
        {
            get { return m_FileInBase64; }
            set { m_FileInBase64 = value; }
        }

        public byte[] FileInBinary
        {
            get { return m_FileInBinary; }
            set { m_FileInBinary = value; }
        }

        public long FileInBinarySize
        {
            get { return m_FileInBinarySize; }
            set { m_FileInBinarySize = value; }
        }

        public string FileLocalPath
        {
            get { return m_FileLocalPath; }
            set { m_FileLocalPath = value; }
        }

        public string Url
        {
            get { return m_Url; }
            set { m_Url = value; }
        }

        public string HttpHost
        {
            get { return m_HttpHost; }
            set { m_HttpHost = value; }
        }

        public string FTPHost
        {
            get { return m_FTPHost; }
            set { m_FTPHost = value; }
        }

        public string FtpDirectoryPath
        {
            get { return m_FtpDirectoryPath; }
            set { m_FtpDirectoryPath = value; }
        }

        public string FtpFileName
        {
            get { return m_FtpFileName; }
            set { m_FtpFileName = value; }
        }

        public string FTPLogin
        {
            get { return m_FTPLogin; }
            set { m_FTPLogin = value; }
        }

        public string FTPPassword
        {
            get { return m_FTPPassword; }
            set { m_FTPPassword = value; }
        }






        #endregion
    }
}
