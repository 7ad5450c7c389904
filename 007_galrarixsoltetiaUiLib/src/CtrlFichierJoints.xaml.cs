/*
 * A WPF user control that lists attachment records in a data grid and lets the user add a file
 * picked from disk, open the selected one, or delete it. The host sets ids, flags and storage-mode
 * lists through properties, then calls ShowFichierJoint, which uses LoadFichierJoint to query the
 * attachment service and bind an ObservableCollection to the grid. Adding builds a FichierJoint
 * record and fills fields for each storage mode requested (local path, FTP upload, Base64 text,
 * binary). It then inserts the record through the service and appends it to the bound collection.
 * Opening tries the record's local path first, then fetches the content by storage mode and
 * launches it from a temporary copy. Host, login and password strings are held encrypted and go
 * through CryptoTools.decryptString only where a network call or URL needs them.
 */
using System;
using System.Runtime.CompilerServices;
using System.Text;
using System.Windows;

namespace galrarix.soltetia.UiLib
{
    //Intégration avec les classes principales de notre Framework
    public partial class CtrlFichierJoints : System.Windows.Controls.UserControl, IContainable
    {
        /// <summary>
        /// Decrypts the host, login and password strings at the point of use; records keep the FTP
        /// fields in their encrypted form.
        /// </summary>
        private CoreStd.CryptoTools m_crypto = new CoreStd.CryptoTools();
        /// <summary>
        /// Bound as the grid's ItemsSource; btnAdd_Click and btnDelete_Click change it directly, so
        /// LoadFichierJoint must have run before either button is used.
        /// </summary>
        private System.Collections.ObjectModel.ObservableCollection<CoreStd.FichierJoint> m_ObservableCollectionFichierJoints;
        /// <summary>
        /// Last list returned by the service; ShowFichierJoint reloads when it is null or empty.
        /// The early-return path in LoadFichierJoint leaves it unchanged.
        /// </summary>
        private CoreStd.FichierJointList m_lstAllFichierJoints;

        //Déclarations
        private ServiceStd.IServiceFichierJoint m_SvcFichierJoint;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private CoreStd.ParametrageGeneral m_AppContext = null;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private bool m_ForceReloadInRefresh = true;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private bool m_OnlyForIdClientSuperieurAZero = false;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private bool m_OnlyForIdItemSuperieurAZero = false;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private bool m_OnlyForIdEvtSuperieurAZero = false;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private bool m_OnlyForIdUserRegisterSuperieurAZero = true;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private bool m_OnlyForIdUserRegisterSuperieurAUn = true;
        #region Local Properties

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_IdFichier = 0;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_IdUserRegister = 0;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_IdClient = 0;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_IdItem = 0;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_IdEvt = 0;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Libelle = "";
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private Int16 m_TypeUtilisation = 0;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private readonly System.Collections.Generic.List<Int16> m_ListModeStockageAAfficher = new System.Collections.Generic.List<short>();
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private readonly System.Collections.Generic.List<Int16> m_ListModeStockageAUtiliserForSave = new System.Collections.Generic.List<short>();
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_LocalPathFile = "";
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_UrlComplete = "";
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_HttpHost = "COhHNszmMDODxUKdcB2P2zivq1jE9fr/pJXmsi66Al4=";
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_FtpHost = "TL4s2YiHbJuzJnqHoSO1P57iJr9GK2T5";
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_FtpLogin = "svFP9zPksFG3mFjO88ru8Q==";
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_FtpPassword = "5icomuBVFyoQPLlUmU5FvW==";
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_FtpDirectoryPath = "/www/fileshost/";
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_FtpFilename = "";

        public bool ForceReloadInRefresh
        {
            get { return m_ForceReloadInRefresh; }
            set { m_ForceReloadInRefresh = value; }
        }
        public bool OnlyForIdClientSuperieurAZero
        {
            get { return m_OnlyForIdClientSuperieurAZero; }
            set { m_OnlyForIdClientSuperieurAZero = value; }
        }
        public bool OnlyForIdItemSuperieurAZero
        {
            get { return m_OnlyForIdItemSuperieurAZero; }
            set { m_OnlyForIdItemSuperieurAZero = value; }
        }
        public bool OnlyForIdEvtSuperieurAZero
        {
            get { return m_OnlyForIdEvtSuperieurAZero; }
            set { m_OnlyForIdEvtSuperieurAZero = value; }
        }
        public bool OnlyForIdUserRegisterSuperieurAZero
        {
            get { return m_OnlyForIdUserRegisterSuperieurAZero; }
            set { m_OnlyForIdUserRegisterSuperieurAZero = value; }
        }
        public bool OnlyForIdUserRegisterSuperieurAUn
        {
            get { return m_OnlyForIdUserRegisterSuperieurAUn; }
            set { m_OnlyForIdUserRegisterSuperieurAUn = value; }
        }
        public int IdFichier
        {
            get { return m_IdFichier; }
            set  {  m_IdFichier = value;  }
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
        public int IdClient
        {
            get { return m_IdClient; }
            set { m_IdClient = value; }
        }
        public int IdItem
        {
            get { return m_IdItem; }
            set { m_IdItem = value; }
        }
        public int IdEvt
        {
            get { return m_IdEvt; }
            set { m_IdEvt = value; }
        }
        public Int16 TypeUtilisation
        {
            get { return m_TypeUtilisation; }
            set { m_TypeUtilisation = value; }
        }
        /// <summary>
        /// Getter only: the list instance never changes, and callers change its contents.
        /// </summary>
        public System.Collections.Generic.List<Int16> ListModeStockageAAfficher
        {
            get { return m_ListModeStockageAAfficher; }
        }
        public System.Collections.Generic.List<Int16> ListModeStockageAUtiliserForSave
        {
            get { return m_ListModeStockageAUtiliserForSave; }
        }
        public string LocalPathFile
        {
            get { return m_LocalPathFile; }
            set { m_LocalPathFile = value; }
        }
        public string UrlFile
        {
            get { return m_UrlComplete; }
            set { m_UrlComplete = value; }
        }
        /// <summary>
        /// Expects the encrypted form, because btnAdd_Click passes it through decryptString.
        /// </summary>
        public string HttpHost
        {
            get { return m_HttpHost; }
            set { m_HttpHost = value; }
        }
        /// <summary>
        /// Expects the encrypted form. SendFileInFTP decrypts it, and the empty check looks at the
        /// encrypted string.
        /// </summary>
        public string FtpHost
        {
            get { return m_FtpHost; }
            set { m_FtpHost = value; }
        }
        public string FtpLogin
        {
            get { return m_FtpLogin; }
            set { m_FtpLogin = value; }
        }
        /// <summary>
        /// Expects the encrypted form or null. A null value is replaced by "" before use.
        /// </summary>
        public string FtpPassword
        {
            get { return m_FtpPassword; }
            set { m_FtpPassword = value; }
        }
        public string FtpDirectoryPath
        {
            get { return m_FtpDirectoryPath; }
            set { m_FtpDirectoryPath = value; }
        }
        public string FtpFilename
        {
            get { return m_FtpFilename; }
            set { m_FtpFilename = value; }
        }
        #endregion

        #region Local methode
        /// <summary>
        /// InitializeComponent builds the XAML parts (data grid, buttons). No data is loaded here:
        /// the host must call ShowFichierJoint.
        /// </summary>
        public CtrlFichierJoints()
        {
            InitializeComponent();
            m_SvcFichierJoint = ServiceStd.ServiceFactory.CreateServiceFichierJoint();
        }

        //IMPLEMENTATION DE L'INTERFACE
        public void PerformLoad() { }
        /// <summary>
        /// Builds a new settings object on each read: a title, no accept button, and a visible
        /// close button for the hosting container.
        /// </summary>
        ContainableProperties IContainable.Properties
        {
            get
            {
                return new ContainableProperties()
                {
                    Title = "Gestion Documents... ",
                    NoAcceptBouton = true,
                    AffichageBoutonFermer = true
                };
            }
        }
        /// <summary>
        /// Supplies an empty events object, so the container gets no custom events from this
        /// control.
        /// </summary>
        ContainableEvents IContainable.CustomEvents
        {
            get
            {
                return new ContainableEvents();
            }
        }

        /// <summary>
        /// The container's OK action succeeds exactly when CheckValues returns true.
        /// </summary>
        bool IContainable.PerformOK() 
        {
            if (CheckValues()) { return true; }else  { return false; }
        }
        /// <summary>
        /// Closing is never refused.
        /// </summary>
        bool IContainable.PerformClosing() { return true; }

        //ACESSEURS
        public CoreStd.ParametrageGeneral AppContext { get { return m_AppContext; } set { m_AppContext = value; }}
        //Méthodes internes
        public bool CheckValues()
        {
            // checkValue starts at 1 and stays there in this method, so the message branch is
            // skipped and the method returns true. A 0 would show the message header and return
            // false.
            int checkValue = 1;
            //j'utilise un stringbuilder pour constituer mon message
            StringBuilder ErreurMessage = new StringBuilder("Certains champs contiennent des erreurs :" + Environment.NewLine + Environment.NewLine);
            if(checkValue==0)
            {
                System.Windows.MessageBox.Show(ErreurMessage.ToString());
            }
            return (checkValue == 1);   
        
        }

        //Methodes externes
        public void ClearListModeStockageAndAffichage()
        {
            // With both lists empty, the listing filter carries no storage modes and a save runs
            // none of the per-mode branches, inserting a record with only ids, label and date.
            m_ListModeStockageAAfficher.Clear();
            m_ListModeStockageAUtiliserForSave.Clear();
        }
        public void LoadFichierJoint()
        {
            // Each enabled "greater than zero" rule is checked against its id. For example, with
            // OnlyForIdItemSuperieurAZero true and m_IdItem 0, an empty collection is bound and no
            // query runs.
            if ((this.OnlyForIdItemSuperieurAZero && m_IdItem<=0) || (this.OnlyForIdEvtSuperieurAZero && m_IdEvt <= 0) || (this.OnlyForIdClientSuperieurAZero && m_IdClient <= 0))
            {
                // An empty but non-null collection keeps the grid binding and the later Add/Remove
                // calls working.
                m_ObservableCollectionFichierJoints = new System.Collections.ObjectModel.ObservableCollection<CoreStd.FichierJoint>();
                return;
            }
            // A fresh filter carries every current id and mode. Zero ids are passed as they are,
            // and the service decides what they match.
            CoreStd.FichierJointFiltre filtre = new CoreStd.FichierJointFiltre();
            filtre.IdClient = m_IdClient;
            filtre.IdEvt = m_IdEvt;
            filtre.IdItem = m_IdItem;
            filtre.IdUserRegister = m_IdUserRegister;
            filtre.ListModeStockage.AddRange(m_ListModeStockageAAfficher);
            filtre.TypeUtilisation = m_TypeUtilisation;
            filtre.IdFichierjoint = m_IdFichier;
            // The list comes without file contents. OpenBlobFile and OpenBase64File fetch the full
            // record by id when a file is opened.
            m_lstAllFichierJoints = m_SvcFichierJoint.GetFichierJointListWithoutFileContentByFiltre(filtre);
            //Conversion de la liste en Observable Collection
            m_ObservableCollectionFichierJoints = new System.Collections.ObjectModel.ObservableCollection<CoreStd.FichierJoint>(m_lstAllFichierJoints);
        }
        /// <summary>
        /// Reloads when there is no cached list, when it is empty, or when ForceReloadInRefresh is
        /// set. With the flag false and a non-empty cache, rebinding keeps the existing collection,
        /// including files added since.
        /// </summary>
        public void ShowFichierJoint()
        {
            if (m_lstAllFichierJoints == null || m_lstAllFichierJoints.Count == 0 || m_ForceReloadInRefresh)
            {
                LoadFichierJoint();
            }
            dataGridFichierJoint.ItemsSource = m_ObservableCollectionFichierJoints;
        }

        private void btnAdd_Click(object sender, RoutedEventArgs e)
        {
            // IsFileUploadAllowed shows its own message when it refuses, so nothing more is
            // reported here.
            if (IsFileUploadAllowed())
            {
                Microsoft.Win32.OpenFileDialog openFileDialog = new Microsoft.Win32.OpenFileDialog();
                CoreStd.FichierJoint fichier = new CoreStd.FichierJoint();

                string cheminCompletLocal = "";
                // ShowDialog returns a nullable bool; only an explicit true is taken as a chosen
                // file.
                bool? ResultDialogue = openFileDialog.ShowDialog();
                if (ResultDialogue == true)
                {
                    cheminCompletLocal = openFileDialog.FileName;
                }

                // A cancelled dialog leaves the path empty, and the existence check covers a file
                // removed after it was chosen.
                if (cheminCompletLocal!="" &&  System.IO.File.Exists(cheminCompletLocal))
                {
                    UiLibForm.FrmContainer frmContainer;
                    //J'affiche une fenêtre de chargement et je rend la main....
                    UiLibForm.CtrlProgressBarSimple UCahargement = new UiLibForm.CtrlProgressBarSimple();
                    // The progress bar runs from 3 to 10 on a scale of 10, marking each save stage
                    // in turn (6 record built, 7 label set, 8 FTP done, 9 Base64 done, 10
                    // inserted).
                    UCahargement.ProgressBar1.Value = 3;
                    UCahargement.ProgressBar1.Maximum = 10;
                    UCahargement.TitreProgressBar = "Enregistrment du fichier, merci de patienter...";
                    UCahargement.Label1.Text = "";
                    UCahargement.Label1.Visible = false;
                    UCahargement.AfficheUniquementBoutonFermer = true;
                    // The Windows Forms container is shown non-modally, centred, with a fixed
                    // dialog border.
                    frmContainer = new UiLibForm.FrmContainer(UCahargement);
                    frmContainer.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
                    frmContainer.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
                    frmContainer.Show();
                    UCahargement.ProgressBar1.Value = 6;
                    System.IO.FileInfo fiLocale = new System.IO.FileInfo(cheminCompletLocal);
                    fichier = new CoreStd.FichierJoint();
                    // Id 0 until InsertFichierJoint returns the stored id below.
                    fichier.IdFichierJoint = 0;
                    fichier.IdItem = m_IdItem;
                    fichier.IdClient = m_IdClient;
                    fichier.IdEvt = m_IdEvt;
                    fichier.IdUserRegister = m_IdUserRegister;
                    // The save modes travel with the record; btnShow_Click later checks them to
                    // choose how to fetch the content.
                    fichier.ListModeStockage.AddRange(m_ListModeStockageAUtiliserForSave);
                    fichier.TypeUtilisation = this.m_TypeUtilisation;
                    // Every location field starts null, so modes not selected leave them null.
                    // OpenFtpFile and btnDelete_Click use these nulls to tell FTP records apart.
                    fichier.Url = null;
                    fichier.FileLocalPath = null;
                    fichier.HttpHost = null;
                    fichier.FTPHost = null;
                    fichier.FTPLogin = null;
                    fichier.FTPPassword = null;
                    fichier.FtpDirectoryPath = null;  
                   
                    if (m_Libelle !=null && m_Libelle != "")
                    {
                        fichier.Libelle = m_Libelle;
                    }else
                    {
                        // With no label set, a file at C:\data\report.pdf gets the label
                        // "report.pdf".
                        fichier.Libelle = System.IO.Path.GetFileName(cheminCompletLocal);
                    }
                    UCahargement.ProgressBar1.Value = 7;
                    // Deposit date uses the local clock.
                    fichier.DateDepot = System.DateTime.Now;

                    // The mode checks are independent, so one record can carry several storage
                    // modes; each selected branch sets FileLocalPath to the chosen path.
                    if (ListModeStockageAUtiliserForSave.Contains((short)CoreStd.FichierJointModeStockageEnum.LocalPath))
                    {
                        fichier.FileLocalPath = cheminCompletLocal;
                    }
                    if (ListModeStockageAUtiliserForSave.Contains((short)CoreStd.FichierJointModeStockageEnum.FTP))
                    {
                        // Replaces a null password with "" so decryptString receives a string.
                        if(m_FtpPassword==null)
                        {
                            m_FtpPassword = "";
                        }
                        fichier.FileLocalPath = cheminCompletLocal;
                        // The FTP fields are stored encrypted on the record and decrypted again
                        // when it is opened or deleted.
                        fichier.FTPHost = m_FtpHost;
                        fichier.FTPLogin = m_FtpLogin;
                        fichier.FTPPassword = m_FtpPassword;
                        fichier.FtpDirectoryPath = m_FtpDirectoryPath;
                        // Unlike the FTP fields, the HTTP host is stored decrypted.
                        fichier.HttpHost = m_crypto.decryptString(m_HttpHost);
                        // Url is the decrypted HTTP host joined directly to the local file name,
                        // with no separator added.
                        fichier.Url = (fichier.HttpHost + System.IO.Path.GetFileName(cheminCompletLocal));
                        // On success SendFileInFTP sets FtpFileName. On an error it shows a
                        // message and returns, and the record is still inserted below without
                        // FtpFileName.
                        SendFileInFTP(fichier);
                    }
                    UCahargement.ProgressBar1.Value = 8;
                    if (ListModeStockageAUtiliserForSave.Contains((short)CoreStd.FichierJointModeStockageEnum.Bdd_Base64))
                    {
                        fichier.FileLocalPath = cheminCompletLocal;
                        // The whole file is read into memory and stored as a Base64 string; a
                        // missing file gives string.Empty.
                        fichier.FileInBase64 = LoadFileToBase64(cheminCompletLocal);
                    }
                    UCahargement.ProgressBar1.Value = 9;
                    if (ListModeStockageAUtiliserForSave.Contains((short)CoreStd.FichierJointModeStockageEnum.Bdd_Blob))
                    {
                        fichier.FileLocalPath = cheminCompletLocal;
                        fichier.FileInBinary = LoadFichierStream(cheminCompletLocal);
                        // The size comes from the FileInfo taken before the save steps began.
                        fichier.FileInBinarySize = fiLocale.Length;
                    }
                    // The returned id is stored because opening and deleting ignore records whose
                    // id is not above zero.
                    fichier.IdFichierJoint = m_SvcFichierJoint.InsertFichierJoint(fichier);
                    UCahargement.ProgressBar1.Value = 10;
                    // The new record is added to the bound collection directly, without reloading
                    // from the service.
                    m_ObservableCollectionFichierJoints.Add(fichier);
                    frmContainer.Hide();
                    frmContainer.Close();
                }
            }
        }
        /// <summary>
        /// The checks run as an else-if chain in a fixed order (user id above 1, user id above 0,
        /// client, event, item), so only the first failing rule is reported. For example, a current
        /// user id of 1 with default flags gets only the test-server message.
        /// </summary>
        private bool IsFileUploadAllowed()
        {
            bool ok = true;
            System.Text.StringBuilder sb = new System.Text.StringBuilder();

            // This dereferences m_AppContext.CurrentUserRegister, so it needs AppContext set
            // whenever this flag is on.
            if (m_OnlyForIdUserRegisterSuperieurAUn && m_AppContext.CurrentUserRegister.IdUserRegister <= 1)
            {
                sb.AppendLine("Cette fonctionnalité est désactivée sur le serveur de test");
                ok = false;
            }else
            if (m_OnlyForIdUserRegisterSuperieurAZero && m_AppContext.CurrentUserRegister.IdUserRegister <= 0)
            {
                sb.AppendLine("Cette fonctionnalité est désactivée pour les utilisateurs non enregistrés");
                ok = false;
            }else
            if (m_OnlyForIdClientSuperieurAZero && m_IdClient <= 0)
            {
                sb.AppendLine("Le client doit être créé avant de pouvoir lui joindre des fichiers");
                ok = false;
            }else 
            if (m_OnlyForIdEvtSuperieurAZero && m_IdEvt <= 0)
            {
                sb.AppendLine("L'évenement doit être créé avant de pouvoir lui joindre des fichiers");
                ok = false;
            }else 
            if (m_OnlyForIdItemSuperieurAZero && m_IdItem <= 0)
            {
                sb.AppendLine("Le matériel / véhicule doit être créé avant de pouvoir lui joindre des fichiers");
                ok = false;
            }
            
            // A message is shown only when a rule failed, in which case ok is already false.
            if (sb.Length > 0)
            {
                System.Windows.MessageBox.Show(sb.ToString());
            }
            return ok;
        }
        /// <summary>
        /// Does nothing unless the record, its local file, host and login are all present; the host
        /// and login checks apply to the encrypted strings.
        /// </summary>
        private void SendFileInFTP(CoreStd.FichierJoint f)
        {
            if(f != null && f.FileLocalPath != "" && System.IO.File.Exists(f.FileLocalPath) && m_FtpHost != null && m_FtpHost != "" && m_FtpLogin != null && m_FtpLogin != "")
            {
                if (m_FtpPassword == null)
                {
                    m_FtpPassword = "";
                }
                string extension = System.IO.Path.GetExtension(f.FileLocalPath);
                // The remote name keeps the full file name, then "_loca", the current file time
                // and the extension again. For example, "report.pdf" becomes
                // "report.pdf_loca<filetime>.pdf".
                string localFtpRemoteFilename = (System.IO.Path.GetFileName(f.FileLocalPath) + "_loca" + System.DateTime.Now.ToFileTime()) + extension;
                // "/" is added around the directory. With the default "/www/fileshost/", which
                // already has both slashes, the path contains "//" on each side of it.
                string pathFTP = m_crypto.decryptString(m_FtpHost) + "/" + m_FtpDirectoryPath + "/" + localFtpRemoteFilename;
                using (System.Net.WebClient request = new System.Net.WebClient())
                {
                    try
                    {
                        request.Credentials = new System.Net.NetworkCredential(m_crypto.decryptString(m_FtpLogin), m_crypto.decryptString(m_FtpPassword));
                        // "STOR" asks WebClient to send the local file as an FTP store command.
                        request.UploadFile(pathFTP, "STOR", f.FileLocalPath);
                        // FtpFileName is set only when the upload returned without an exception;
                        // OpenFtpFile and btnDelete_Click need it.
                        f.FtpFileName = localFtpRemoteFilename;
                        return;
                    }
                    catch (Exception ex)
                    {
                        // The exception is only shown; the caller goes on and inserts the record.
                        System.Windows.MessageBox.Show(ex.ToString());
                        return;
                    }
                }
            }
        }
        /// <summary>
        /// An empty path, or a file that LoadFichierStream cannot find, gives string.Empty.
        /// </summary>
        private string LoadFileToBase64(string _FilePath)
        {
            var contenu = default(byte[]);
            if (_FilePath != "")
            {
                contenu = LoadFichierStream(_FilePath);
                if (contenu != null)
                {
                    return System.Convert.ToBase64String(contenu);
                }
            }

            return string.Empty;
        }
        /// <summary>
        /// An empty string gives null, and the caller then opens nothing. Malformed Base64 makes
        /// Convert.FromBase64String throw a FormatException.
        /// </summary>
        private byte[] ConverteBase64FileToByteArray(string _b64String)
        {
            byte[] result = null;
            if (_b64String != "")
            {
                result = System.Convert.FromBase64String(_b64String);
            }
            return result;
        }
        /// <summary>
        /// Reads the whole file into memory; a missing file gives null instead of an exception.
        /// </summary>
        private byte[] LoadFichierStream(string _path)
        {
            if (System.IO.File.Exists(_path))
            {
                return System.IO.File.ReadAllBytes(_path);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Tries each source in turn: the local file if it still exists, then binary, then Base64,
        /// then FTP. Only the first source that applies is used, and rows with id 0 or less are
        /// ignored.
        /// </summary>
        private void btnShow_Click(object sender, RoutedEventArgs e)
        {
            if (dataGridFichierJoint.SelectedItem != null)
            {
                // The as cast gives null for a row that is not a FichierJoint, which the check
                // below then skips.
                CoreStd.FichierJoint f = dataGridFichierJoint.SelectedItem as CoreStd.FichierJoint;
                if (f != null && f.IdFichierJoint > 0)
                {
                    // File.Exists returns false for a null or empty path, so records without a
                    // local path fall through to the stored content.
                    if (System.IO.File.Exists(f.FileLocalPath))
                    {
                        // Launches the original file path directly through Process.Start.
                        System.Diagnostics.Process.Start(f.FileLocalPath);
                    }
                    else if (f.ListModeStockage.Contains((short)CoreStd.FichierJointModeStockageEnum.Bdd_Blob))
                    {
                        OpenBlobFile(f);
                    }
                    else if (f.ListModeStockage.Contains((short)CoreStd.FichierJointModeStockageEnum.Bdd_Base64))
                    {
                        OpenBase64File(f);
                    }else if(f.ListModeStockage.Contains((short)CoreStd.FichierJointModeStockageEnum.FTP))
                    {
                        OpenFtpFile(f);
                    }

                }
            }
        }
        /// <summary>
        /// Fetches the full record by id because the listed record came without contents. The
        /// temp-file name comes from the listed record and the bytes from the fetched one.
        /// </summary>
        private void OpenBlobFile(CoreStd.FichierJoint f)
        {
            if (f != null && f.IdFichierJoint > 0)
            {
                CoreStd.FichierJoint fichier = m_SvcFichierJoint.GetFichierJointById(f.IdFichierJoint);
                if (fichier != null && fichier.FileInBinary!=null && fichier.FileInBinarySize > 0 && fichier.FileLocalPath != null &&  fichier.FileLocalPath!="")
                {
                    OpenFileFromArray(f.FileLocalPath, fichier.FileInBinary);
                }
            }
        }
        /// <summary>
        /// Needs all five FTP fields non-null. It rebuilds the remote URL from the decrypted host,
        /// the directory and FtpFileName, then downloads the file into memory.
        /// </summary>
        private void OpenFtpFile(CoreStd.FichierJoint f)
        {
            using(System.Net.WebClient request = new System.Net.WebClient())
            {
                try
                {

                    if(f.FTPHost!=null &&
                        f.FTPLogin != null &&
                        f.FtpDirectoryPath != null &&
                        f.FtpFileName != null &&
                        f.FTPPassword != null)
                    {
                        var url = m_crypto.decryptString(f.FTPHost) + "/" + f.FtpDirectoryPath + "/" + f.FtpFileName;
                        request.Credentials = new System.Net.NetworkCredential(m_crypto.decryptString(f.FTPLogin), m_crypto.decryptString(f.FTPPassword));
                        var arraybyte = request.DownloadData(url);
                        // An empty download or a missing original path means nothing is opened.
                        if (arraybyte != null && arraybyte.Length>0 && f.FileLocalPath != null && f.FileLocalPath != "")
                        {
                            OpenFileFromArray(f.FileLocalPath, arraybyte);
                        }
                    }
                    else
                    {
                        return;
                    }

                }
                catch (Exception ex)
                {
                    // Any network or decryption error is only shown in a message box.
                    System.Windows.MessageBox.Show(ex.ToString());
                }
            }
        }
        /// <summary>
        /// Like OpenBlobFile, but decodes the Base64 text of the record fetched by id; the file
        /// name comes from the fetched record.
        /// </summary>
        private void OpenBase64File(CoreStd.FichierJoint f)
        {
            if (f != null && f.IdFichierJoint > 0)
            {
                CoreStd.FichierJoint objfichier = m_SvcFichierJoint.GetFichierJointById(f.IdFichierJoint);
                if (objfichier != null && objfichier.FileInBase64!=null && objfichier.FileInBase64 != "" && objfichier.FileLocalPath !=null && objfichier.FileLocalPath!="")
                {
                    var result = ConverteBase64FileToByteArray(objfichier.FileInBase64);
                    if(result != null)
                    {
                        OpenFileFromArray(objfichier.FileLocalPath, result);
                    }
                }
            }
        }
        /// <summary>
        /// Writes the bytes to a temporary copy named after the original file and opens it. For
        /// example, "report.pdf" becomes "report.pdf_&lt;guid&gt;.pdf" in the system temp folder.
        /// </summary>
        private void OpenFileFromArray(string _localPathOrigine, byte[] _fileArray)
        {
            if (_localPathOrigine != "")
            {
                string localLibelleFile = System.IO.Path.GetFileName(_localPathOrigine);
                string localExtensionFile = System.IO.Path.GetExtension(_localPathOrigine);
                string localTempFolderPathForOpen = System.IO.Path.GetTempPath();
                string localTempFileTempName = localLibelleFile + "_" + System.Guid.NewGuid().ToString() + localExtensionFile;
                string localTempFileNameComplete = System.IO.Path.Combine(localTempFolderPathForOpen, localTempFileTempName);
                
                if (!System.IO.Directory.Exists(localTempFolderPathForOpen))//Répertoire Temp n'existe pas
                {
                    // When the temp folder is missing, a named subfolder of the local
                    // application-data folder is used instead.
                    localTempFolderPathForOpen = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData), "LocaPlanning");
                    localTempFileNameComplete = System.IO.Path.Combine(localTempFolderPathForOpen, localTempFileTempName);
                }
                if (System.IO.File.Exists(localTempFileNameComplete))
                {
                    //Si le nom de fichier existe déjà, je le rentre 10 fois pour attribuer un nom unique par la même occasion
                    for (int i = 10; (System.IO.File.Exists(localTempFileNameComplete) && i > 0); i--)
                    {
                        // Makes up to 10 more attempts with a new GUID while the candidate name
                        // already exists.
                        localTempFileTempName = localLibelleFile + "_" + System.Guid.NewGuid().ToString() + localExtensionFile;
                        localTempFileNameComplete = System.IO.Path.Combine(localTempFolderPathForOpen, localTempFileTempName);
                    }
                }
                // A null array means nothing is written or launched.
                if (_fileArray != null)
                {
                    using (System.IO.FileStream fs = new System.IO.FileStream(localTempFileNameComplete, System.IO.FileMode.Create, System.IO.FileAccess.Write))
                    {
                        // MemoryStream.WriteTo copies the whole array into the file; both streams
                        // are closed before Process.Start, so the launched program sees the
                        // complete file.
                        System.IO.MemoryStream ms = new System.IO.MemoryStream(_fileArray); 
                        ms.WriteTo(fs);
                        ms.Close();
                        fs.Close();
                        System.Diagnostics.Process.Start(localTempFileNameComplete);
                    }
                }
            }
        }

        /// <summary>
        /// Asks for confirmation through a Windows Forms dialog. When all FTP fields are set, it
        /// deletes the remote file before the record. Any exception, including a failed FTP delete,
        /// skips both the record deletion and the grid removal.
        /// </summary>
        private void btnDelete_Click(object sender, RoutedEventArgs e)
        {
            if(dataGridFichierJoint.SelectedItem != null)
            {
                CoreStd.FichierJoint f = (CoreStd.FichierJoint)dataGridFichierJoint.SelectedItem;
                if (f != null && f.IdFichierJoint > 0)
                {
                    try
                    {
                        if (System.Windows.Forms.MessageBox.Show("Etes vous certain de vouloir supprimer le fichier " + f.Libelle + "?", "Suppression Fichier", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) == System.Windows.Forms.DialogResult.Yes)
                        {
                            // Unlike the upload and download paths, this URI joins host, directory
                            // and remote name with no "/" added.
                            if (f.FTPHost != null &&
                           f.FTPLogin != null &&
                           f.FtpDirectoryPath != null &&
                           f.FtpFileName != null &&
                           f.FTPPassword != null)
                            {
                                // Get the object used to communicate with the server.
                                System.Net.FtpWebRequest request = (System.Net.FtpWebRequest)System.Net.WebRequest.Create(m_crypto.decryptString(f.FTPHost) + f.FtpDirectoryPath + f.FtpFileName);
                                // The stored login and password are decrypted here, as in
                                // OpenFtpFile.
                                request.Credentials = new System.Net.NetworkCredential(m_crypto.decryptString(f.FTPLogin), m_crypto.decryptString(f.FTPPassword));
                                request.Method = System.Net.WebRequestMethods.Ftp.DeleteFile;

                                // GetResponse sends the delete command; a server error throws and
                                // goes to the catch below.
                                System.Net.FtpWebResponse response = (System.Net.FtpWebResponse)request.GetResponse();
                                Console.WriteLine("Delete status: {0}", response.StatusDescription);
                                response.Close();
                            }
                            // The service deletes the record first, and only then is it removed
                            // from the bound collection.
                            m_SvcFichierJoint.DeleteFichierJoint(f);
                            m_ObservableCollectionFichierJoints.Remove(f);
                            System.Windows.MessageBox.Show("Fichier supprimé avec succès");
                        }
                    }
                    catch(Exception ex)
                    {
                        // The same message appears for any failure in the block, including a
                        // failed database delete.
                        System.Windows.MessageBox.Show("Erreur lors de la suppression du fichiers sur le stockage distant, code erreur : " + ex.ToString());
                    }
                }
            }
        

        }

        private void dataGridFichierJoint_SelectionChanged(object sender, System.Windows.Controls.SelectionChangedEventArgs e)
        {

        }
        #endregion
    }


    /// <summary>
    /// A WebClient that sets its Timeout property, in milliseconds, on each request it creates.
    /// </summary>
    public class WebClientWithTimeout : System.Net.WebClient
    {
        private int timeout;
        public int Timeout
        {
            get { return timeout; }
            set { timeout = value; }
        }
        public WebClientWithTimeout()
        {
            // The default of 120000 ms is two minutes.
            this.timeout = 120000;
        }
        /// <summary>
        /// Only sets Timeout; it downloads nothing itself.
        /// </summary>
        public void WebDownload(int timeout)
        {
            this.Timeout = timeout;
        }
        protected override System.Net.WebRequest GetWebRequest(Uri address)
        {
            // The base class may return null, so the timeout is applied only when a request
            // exists.
            var objResult = base.GetWebRequest(address);
            if (objResult != null)
            {
                objResult.Timeout = this.Timeout;
            }
            return objResult;
        }
    }


}
