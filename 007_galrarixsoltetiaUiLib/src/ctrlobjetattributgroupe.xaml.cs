/*
 * Edits the name and description of a single attribute group (ObjetAttributGroupe) inside an
 * IContainable host. ShowGroupeObjetAttribut copies an existing group into the two text boxes.
 * CheckValues, run by PerformOK, requires a name and highlights the box through ErrorHelper.
 * UpdateObjetAttributGroupe writes the boxes back into the current group, creating one when none
 * is set. Performload loads nothing, so ShowGroupeObjetAttribut can be called as soon as
 * CurrentObjetAttributGroupe is set.
 */
namespace galrarix.soltetia.UiLib 
{
    using System;
    using System.Collections.ObjectModel;
    using System.Text;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Controls.Primitives;

    using galrarix.soltetia.CoreStd;
    using galrarix.soltetia.UiLibForm;
    using galrarix.soltetia.ServiceStd;

    public partial class CtrlObjetAttributGroupe : UserControl, IContainable
    {
        #region Variables Locales
        private ObservableCollection<ObjetAttributGroupe> m_ObservableCollectionGroupes;
        private UtilisateurDroitHelper m_UserDroitHelper;

        private ParametrageGeneral m_AppContext;
        private ObjetAttributGroupe m_CurrentObjetAttributGroupe;
        private ErrorHelper m_ErrorHelper; //erreurHelper uniquement pour surligner!
        #endregion

        #region Propriétés
        public ParametrageGeneral AppContext
        {
            get
            {
                return m_AppContext;
            }
            set
            {
                m_AppContext = value;
                
            }
        }

        public ObjetAttributGroupe CurrentObjetAttributGroupe
        {
            get { return m_CurrentObjetAttributGroupe; }
            set { m_CurrentObjetAttributGroupe = value; }
        }

        public ErrorHelper ErrorHelper
        {
            get 
            { 
                return m_ErrorHelper; 
            }
            set 
            { 
                m_ErrorHelper = value; 
            }
        }
        #endregion
   

        #region Constructeur
        public CtrlObjetAttributGroupe()
        {
            InitializeComponent();

            // Always runs, since the field starts out null; a helper assigned later through the
            // ErrorHelper property replaces this one.
            if (m_ErrorHelper == null)
            {
                m_ErrorHelper = new ErrorHelper();
            }
        }
        #endregion

        #region Méthodes iContainable
        ContainableProperties IContainable.Properties
        {
            get
            {
                // Creates a new instance on every read, giving the host the title and colour, with
                // NoAcceptBouton set to true.
                return new ContainableProperties {
                    Title ="Groupes de caractéristiques... ",
                    BackColor = System.Drawing.Color.AliceBlue,
                    NoAcceptBouton = true
                };
            }
        }

        ContainableEvents IContainable.CustomEvents
        {
            get
            {
                return new ContainableEvents();
            }
        }

        /// <summary>
        /// The host may proceed only when CheckValues passes; on failure the message box has
        /// already been shown.
        /// </summary>
        bool IContainable.PerformOK()
        {
            if (CheckValues())
            {
                return true;
            }
            else
            {
                return false;
            }
        }

        /// <summary>
        /// Closing is never blocked.
        /// </summary>
        bool IContainable.PerformClosing()
        {
            return true;
        }

        public void Performload()
        {
        }
        #endregion

        #region methodes de validation
        public bool CheckValues()
        {
            bool valid = true;

            System.Text.StringBuilder sb_Messages = new System.Text.StringBuilder("Certains champs contiennent des erreurs :" + System.Environment.NewLine + System.Environment.NewLine);

            // The name is the only field checked; any further check would append to sb_Messages
            // and be combined through &=.
            valid &= CheckNomGroupeAttribut(sb_Messages);

            if (!valid)
            {
                System.Windows.MessageBox.Show(sb_Messages.ToString());
            }

            return valid;
        }

        /// <summary>
        /// The label must be non-empty and differ from the text in the box's Tag, which must not be
        /// null. On failure the method appends one message line and marks the border.
        /// </summary>
        private Boolean CheckNomGroupeAttribut(System.Text.StringBuilder _st)
        {
            if (TxtLibelleGroupe.Text != "" && TxtLibelleGroupe.Text != TxtLibelleGroupe.Tag.ToString())
                return true;

            _st.AppendLine(" - Le nom de la propriété est manquant. ");
            m_ErrorHelper.SetBorderAddErreur(TxtLibelleGroupe);

            return false;
        }
        #endregion

        #region Méthodes privées

        /// <summary>
        /// Clears the highlight on every text change, including text set by
        /// ShowGroupeObjetAttribut.
        /// </summary>
        private void TxtLibelleGroupe_TextChanged(object sender, TextChangedEventArgs e) 
        {
            m_ErrorHelper.SetBorderRemoveErreur(TxtLibelleGroupe);
        }

        #endregion

        #region Méthodes publiques
        public void ShowGroupeObjetAttribut() 
        {
            // Only a group with a positive IdGroupe can be displayed; otherwise
            // NullReferenceException is thrown.
            if (m_CurrentObjetAttributGroupe == null || m_CurrentObjetAttributGroupe.IdGroupe <= 0) 
            {
                throw new NullReferenceException("Aucun groupe de propriété assigné au control");
            }

            TxtLibelleGroupe.Text = m_CurrentObjetAttributGroupe.Libelle;
            TxtDescriptionGroupe.Text = m_CurrentObjetAttributGroupe.Description;
            
        }

        /// <summary>
        /// Copies only Libelle and Description. IdGroupe is never set here, so a group created by
        /// this method keeps whatever IdGroupe its constructor gives.
        /// </summary>
        public void UpdateObjetAttributGroupe() 
        {
            if (m_CurrentObjetAttributGroupe == null)
            {
                m_CurrentObjetAttributGroupe = new ObjetAttributGroupe();
            }

            m_CurrentObjetAttributGroupe.Libelle = TxtLibelleGroupe.Text;
            m_CurrentObjetAttributGroupe.Description = TxtDescriptionGroupe.Text;
            
        }
        #endregion
    }
}
