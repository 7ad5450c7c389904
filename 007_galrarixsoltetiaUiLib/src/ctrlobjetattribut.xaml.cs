/*
 * Edits a single ObjetAttribut: its name, value, description, two display flags and its group,
 * chosen through the embedded CboGroupeObjetAttribut1. Performload fills the group list without an
 * "Aucun" entry and must run before ShowObjetAttribut, because selecting the group by id needs
 * that list to be loaded. ShowObjetAttribut copies CurrentObjetAttribut into the fields. PerformOK
 * runs CheckValues, which requires a name. UpdateObjetAttribut copies the fields back into the
 * record, together with CurrentIdItem.
 */
namespace galrarix.soltetia.UiLib 
{
    using System;
    using System.Text;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Controls.Primitives;

    using galrarix.soltetia.CoreStd;
    using galrarix.soltetia.UiLibForm;
    using galrarix.soltetia.ServiceStd;

    public partial class CtrlObjetAttribut : UserControl, IContainable
    {
        #region Variables Locales
        private ParametrageGeneral m_AppContext;
        private ObjetAttribut m_CurrentObjetAttribut;
        /// <summary>
        /// The group that Performload preselects; a value of zero or less selects the first entry
        /// instead.
        /// </summary>
        private int m_CurrentIdGroupe;
        /// <summary>
        /// UpdateObjetAttribut copies this into IdItem whatever record is being edited.
        /// </summary>
        private int m_CurrentIdItem;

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

        public ObjetAttribut CurrentObjetAttribut 
        {
            get { return m_CurrentObjetAttribut; }
            set { m_CurrentObjetAttribut = value; }
        }

        public Int32 CurrentIdGroupe
        {
            get { return m_CurrentIdGroupe; }
            set { m_CurrentIdGroupe = value; }
        }

        public Int32 CurrentIdItem
        {
            get { return m_CurrentIdItem; }
            set { m_CurrentIdItem = value; }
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
        public CtrlObjetAttribut()
        {
            InitializeComponent();

            // The field is always null at this point, so a new ErrorHelper is always created here;
            // the ErrorHelper setter can replace it later.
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
                return new ContainableProperties {
                    Title ="Gestion Propriété objet... ",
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

        bool IContainable.PerformClosing()
        {
            return true;
        }

        public void Performload()
        {
            // Turned off before loading because the flag is read while the list is built; without
            // this, SelectFirst would pick the "Aucun" entry.
            CboGroupeObjetAttribut1.ShowElementAucun = false;
            CboGroupeObjetAttribut1.ShowObjetAttributGroupes();

            // Example: CurrentIdGroupe 4 selects the group with IdGroupe 4 if it is listed and
            // otherwise leaves the selection unchanged; 0 selects the first loaded group.
            if (m_CurrentIdGroupe > 0)
            {
                CboGroupeObjetAttribut1.SelectObjetAttributGroupeById(m_CurrentIdGroupe);
            }
            else 
            {
                CboGroupeObjetAttribut1.SelectFirst();
            }
        }
        #endregion

        #region methodes de validation
        public bool CheckValues()
        {
            bool valid = true;

            System.Text.StringBuilder sb_Messages = new System.Text.StringBuilder("Certains champs contiennent des erreurs :" + System.Environment.NewLine + System.Environment.NewLine);

            // Each check appends its own message to sb_Messages, and &= keeps a failure once it is
            // recorded; the message box appears only when a check failed.
            valid &= CheckNomAttribut(sb_Messages);

            if (!valid)
            {
                System.Windows.MessageBox.Show(sb_Messages.ToString());
            }

            return valid;
        }

        /// <summary>
        /// The name passes only if it is non-empty and differs from the text held in the box's Tag.
        /// Tag must be set, since Tag.ToString() on null throws. Text made only of spaces passes.
        /// On failure the method appends a line and marks the box's border through ErrorHelper.
        /// </summary>
        private Boolean CheckNomAttribut(System.Text.StringBuilder _st)
        {
            if (TxtNomAttribut.Text != "" && TxtNomAttribut.Text != TxtNomAttribut.Tag.ToString())
                return true;

            _st.AppendLine(" - Le nom de la propriété est manquant. ");
            m_ErrorHelper.SetBorderAddErreur(TxtNomAttribut);

            return false;
        }
        #endregion

        #region Méthodes privées

        /// <summary>
        /// Removes the error border on every edit, so a highlight set by CheckNomAttribut
        /// disappears as soon as the text changes.
        /// </summary>
        private void TxtNomAttribut_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(TxtNomAttribut);
        }

        #endregion

        #region Méthodes publiques
        /// <summary>
        /// Only existing records can be shown: a null attribute, or an IdAttribut of zero or less,
        /// throws NullReferenceException.
        /// </summary>
        public void ShowObjetAttribut() 
        {
            if (m_CurrentObjetAttribut == null || m_CurrentObjetAttribut.IdAttribut <= 0) 
            {
                throw new NullReferenceException("Aucune propriété assigné au control");
            }

            TxtNomAttribut.Text = m_CurrentObjetAttribut.Libelle;
            TxtValeurAttribut.Text = m_CurrentObjetAttribut.Valeur;
            // The group is selected only for a positive id; otherwise the combo keeps the
            // selection Performload made.
            if (m_CurrentObjetAttribut.IdGroupeAttribut > 0)
            {
                CboGroupeObjetAttribut1.SelectObjetAttributGroupeById(m_CurrentObjetAttribut.IdGroupeAttribut);
            }

            TxtDescriptionAttribut.Text = m_CurrentObjetAttribut.Description;
            ChkShowInDescriptionRapide.IsChecked = m_CurrentObjetAttribut.ShowInDescriptionRapide;
            ChkShowInAnnonceInternet.IsChecked = m_CurrentObjetAttribut.ShowInAnnonceInternet;
        }

        /// <summary>
        /// Also handles new records: a missing attribute is created here before the fields are
        /// copied in.
        /// </summary>
        public void UpdateObjetAttribut() 
        {
            if (m_CurrentObjetAttribut == null)
            {
                m_CurrentObjetAttribut = new ObjetAttribut();
            }

            // If there is no selection, or the selected IdGroupe is zero or less, IdGroupeAttribut
            // is left untouched and the record keeps its previous group id.
            if (CboGroupeObjetAttribut1.SelectedObjetAttributGroupe != null && CboGroupeObjetAttribut1.SelectedObjetAttributGroupe.IdGroupe > 0)
            {
                m_CurrentObjetAttribut.IdGroupeAttribut = CboGroupeObjetAttribut1.SelectedObjetAttributGroupe.IdGroupe;
            }

            m_CurrentObjetAttribut.IdItem = m_CurrentIdItem;
            m_CurrentObjetAttribut.Libelle = TxtNomAttribut.Text;
            m_CurrentObjetAttribut.Valeur = TxtValeurAttribut.Text;
            m_CurrentObjetAttribut.Description = TxtDescriptionAttribut.Text;
            // IsChecked.Value throws InvalidOperationException if a checkbox is in its null
            // (indeterminate) state.
            m_CurrentObjetAttribut.ShowInDescriptionRapide = ChkShowInDescriptionRapide.IsChecked.Value;
            m_CurrentObjetAttribut.ShowInAnnonceInternet = ChkShowInAnnonceInternet.IsChecked.Value;
        }
        #endregion
    }
}
