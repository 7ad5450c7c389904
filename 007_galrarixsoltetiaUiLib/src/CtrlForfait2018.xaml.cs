/*
 * Provides the editing form for a single forfait: a label box, a description box and a nested line
 * grid (CtrlForfait2018LigneGrid1). The caller sets AppContext and, for an existing forfait,
 * CurrentForfait2018, then calls PerformLoad and ShowContenuForfait before showing the control in
 * a container. When the user accepts, PerformOK runs CheckValues, which only requires a non-empty
 * label. UpdateContenuForfait then copies the text fields and the grid's totals and lines back
 * into CurrentForfait2018 for the caller to read. ErrorHelper marks the label box when it is
 * invalid and clears that mark as soon as its text changes.
 */
using System;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.ServiceStd;
using System.Windows.Media;

namespace galrarix.soltetia.UiLib {
    public partial class CtrlForfait2018 : UserControl, IContainable {
        private bool isFormLoaded = false;
        public Forfait2018LigneList m_ForfaitLignes;
        private Tarification2018Helper m_helperForfait;
        private ITarification2018Service m_svcForfait2018;
        private IServiceTarification m_svcTarification;

        #region "Constructeur"
        public CtrlForfait2018() {
            InitializeComponent();
            // Creating an empty forfait here means a new-forfait dialog has an object to fill in
            // UpdateContenuForfait even if the caller never assigns one.
            m_CurrentForfait2018 = new Forfait2018();
            m_helperForfait = new Tarification2018Helper();
            m_svcForfait2018 = ServiceFactory.CreateTarification2018Service();
            m_svcTarification = ServiceFactory.CreateServiceTarification();
        }
        #endregion


        #region Propriétés
        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private Forfait2018 m_CurrentForfait2018;
        public Forfait2018 CurrentForfait2018 {
            get { return m_CurrentForfait2018; }
            set { m_CurrentForfait2018 = value; }
        }

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private ParametrageGeneral m_AppContext;
        public ParametrageGeneral AppContext {
            get { return m_AppContext; }
            set { m_AppContext = value; }
        }

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private String m_TitreFormulaire = String.Empty;
        public String TitreFormulaire {
            get { return m_TitreFormulaire; }
            set { m_TitreFormulaire = value; }
        }

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private ErrorHelper m_ErrorHelper = new ErrorHelper();

        public ErrorHelper ErrorHelper {
            get { return m_ErrorHelper; }
            set { m_ErrorHelper = value; }
        }

        #endregion

        #region IContainable
        ContainableProperties IContainable.Properties {
            get {
                return new ContainableProperties() {
                    Title = "Forfait tarification... ",
                    BackColor = System.Drawing.Color.AliceBlue,
                    NoAcceptBouton = true,
                    AffichageBoutonFermer = false
                };
            }
        }

        ContainableEvents IContainable.CustomEvents {
            get {
                return new ContainableEvents();
            }
        }

        bool IContainable.PerformOK() {
            //Vérifier les valeurs
            if (this.CheckValues()) {
                return true;
            }
            return false;
        }

        bool IContainable.PerformClosing() {
            return true;
        }
        #endregion

        /// <summary>
        /// Renvoi si les champs sont valides
        /// </summary>
        public bool CheckValues() {
            bool result = true;
            // The header is shown only when a check fails, followed by the lines that the failing
            // checks append.
            StringBuilder _sb = new StringBuilder("Certains champs contiennent des erreurs :" + Environment.NewLine + Environment.NewLine);

            // Combining with &= lets each check run and append its own message, and result ends
            // false if any check fails.
            result &= CheckLibelle(_sb);

            if (!result) {
                MessageBox.Show(_sb.ToString());
            }

            return result;
        }

        private bool CheckLibelle(StringBuilder _st) {
            // Only an exactly empty string fails, so a label made only of spaces is accepted.
            if (this.txtLibelle.Text != String.Empty) {
                return true;
            }
            //ajouter une bordure rouge à la zone de texte
            _st.AppendLine(" - Le libellé est un champ obligatoire.");
            // The mark stays on the box until txtLibelle_TextChanged removes it on the next edit.
            m_ErrorHelper.SetCrontrolAddErreur(this.txtLibelle);
            return false;
        }

        #region Load
        public void PerformLoad() {
            // AppContext must be set on this control before PerformLoad, because it is passed down
            // to the line grid here.
            CtrlForfait2018LigneGrid1.AppContext = m_AppContext;
            // Only a saved forfait (IdForfait above zero) passes its id to the grid, so a new
            // forfait loads the grid without one.
            if (m_CurrentForfait2018 != null && m_CurrentForfait2018.IdForfait > 0) {
                CtrlForfait2018LigneGrid1.IdForfait = m_CurrentForfait2018.IdForfait;
            }
            CtrlForfait2018LigneGrid1.PerformLoad();
        }

        /// <summary>
        /// Méthode permettant d'afficher les informations de du forfait courant <see cref="CoreStd.Forfait2018"/>
        /// </summary>
        public void ShowContenuForfait() {
            if (m_CurrentForfait2018 == null) {
                throw new NullReferenceException("Aucun forfait assigné au control");
            }
            if (m_CurrentForfait2018 != null) {
                if (m_CurrentForfait2018.LibelleForfait != null) {
                    this.txtLibelle.Text = m_CurrentForfait2018.LibelleForfait;
                }
                if (m_CurrentForfait2018.DescriptifForfait != null) {
                    this.txtDescriptif.Text = m_CurrentForfait2018.DescriptifForfait;
                }
                // The grid gets the forfait id and then the forfait's own LignesForfait list, and
                // it is redrawn after each assignment.
                CtrlForfait2018LigneGrid1.IdForfait = m_CurrentForfait2018.IdForfait;
                CtrlForfait2018LigneGrid1.ShowLigneForfait();
                CtrlForfait2018LigneGrid1.IdForfait = m_CurrentForfait2018.IdForfait;
                CtrlForfait2018LigneGrid1.CurrentForfaitLigneList = m_CurrentForfait2018.LignesForfait;
                CtrlForfait2018LigneGrid1.ShowLigneForfait();
            }
        }
        #endregion

        #region Rempli - Modif objet forfait
        public void UpdateContenuForfait() {
            if (m_CurrentForfait2018 == null) {
                // With no forfait assigned, a fresh one is created so the values typed in the
                // dialog are never lost.
                m_CurrentForfait2018 = new Forfait2018();
            }
            if (m_CurrentForfait2018.LignesForfait == null) {
                m_CurrentForfait2018.LignesForfait = new Forfait2018LigneList();
            }
            
            m_CurrentForfait2018.LibelleForfait = this.txtLibelle.Text;

            m_CurrentForfait2018.DescriptifForfait = this.txtDescriptif.Text;
            // The grid's UpdateLigneForfait is called before the totals and lines are read from
            // it, so the forfait receives the grid's state after that update.
            CtrlForfait2018LigneGrid1.UpdateLigneForfait();
            m_CurrentForfait2018.TotalForfaitHT = CtrlForfait2018LigneGrid1.GetTotal_HT();
            m_CurrentForfait2018.TotalForfaitTTC = CtrlForfait2018LigneGrid1.GetTotal_TTC();
            // This replaces the list created above with the grid's lines, so the forfait ends up
            // holding whatever list the grid returns.
            m_CurrentForfait2018.LignesForfait = CtrlForfait2018LigneGrid1.GetLignesForfait();
        }
        #endregion
        #region Events

        private void txtLibelle_TextChanged(object sender, TextChangedEventArgs e) {
            // Editing the label clears the error mark set by CheckLibelle.
            m_ErrorHelper.SetBorderRemoveErreur(this.txtLibelle);
        }
        #endregion

    }
}
