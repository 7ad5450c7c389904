/*
 * Edits one postal and contact address in a WPF user control hosted through IContainable. A caller
 * sets CurrentAdresse, calls PerformLoad to fill the civility, country, region and department
 * combos, then ShowAdresse to copy the address into the text boxes and combos. UpdateAdresse later
 * copies the edited values back into that same Adresse object, creating one if none was set.
 * Region and department are kept only when the chosen country is France. Text and selection change
 * handlers use the shared ErrorHelper to clear any error mark on the field the user just touched.
 */
using galrarix.soltetia.ServiceStd;
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.UiLibForm;
using System;
using System.ComponentModel;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Markup;

namespace galrarix.soltetia.UiLib
{
    public partial class CtrlAdresseWpf : UserControl, IContainable, INotifyPropertyChanged
    {

        #region "Membres"

        /// <summary>
        /// Created with the control. The change handlers below all go through this field, so
        /// swapping it through the ErrorHelper property changes which helper clears their marks.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private ErrorHelper m_ErrorHelper = new ErrorHelper();

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private galrarix.soltetia.CoreStd.ParametrageGeneral m_AppContext;

        /// <summary>
        /// Holds the address being edited. It stays null until a caller sets CurrentAdresse or
        /// UpdateAdresse creates one.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private galrarix.soltetia.CoreStd.Adresse m_CurrentAdresse;

        #endregion

        /// <summary>
        /// InitializeComponent has to run first, because the combos configured next are created by
        /// it. The four combos are then switched to the DropDown style, so they accept typed text
        /// as well as list picks.
        /// </summary>
        public CtrlAdresseWpf()
        {
            //initialisation standard
            InitializeComponent();

            //dropdown ou autocompletion
            CboCiviliteType1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown;
            CboPays1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown;
            CboRegion1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown;
            CboDepartement1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown;

        }

        #region "Proprietes"

        #region "Base"

        /// <summary>
        /// A host can share or replace the helper here. The handlers read the field itself, so a
        /// new value takes effect on the next change event.
        /// </summary>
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

        public galrarix.soltetia.CoreStd.ParametrageGeneral AppContext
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

        #endregion

        #region "Métier"

        /// <summary>
        /// The setter keeps the reference rather than a copy. ShowAdresse reads from it and
        /// UpdateAdresse writes into that same object, so the caller's instance receives the edits.
        /// </summary>
        public galrarix.soltetia.CoreStd.Adresse CurrentAdresse
        {
            get
            {
                return m_CurrentAdresse;
            }
            set
            {
                m_CurrentAdresse = value;
            }
        }


        #endregion

        #endregion

        #region "Event/delegate"

        public event PropertyChangedEventHandler PropertyChanged;

        private void RaisePropertyChanged(string propertyName)
        {
            if (PropertyChanged != null)
            {
                this.PropertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }

        #endregion

        #region "Implements"

        /// <summary>
        /// Builds a new settings object on every read, with a fixed title, NoAcceptBouton set and
        /// AffichageBoutonFermer cleared.
        /// </summary>
        ContainableProperties IContainable.Properties
        {
            get
            {
                ContainableProperties tmpData = new ContainableProperties();
                tmpData.Title = "Adresse élement... ";
                tmpData.NoAcceptBouton = true;
                tmpData.AffichageBoutonFermer = false;
                return tmpData;
            }
        }

        /// <summary>
        /// Returns a new ContainableEvents on each read, with nothing set on it.
        /// </summary>
        ContainableEvents IContainable.CustomEvents
        {
            get
            {
                return new ContainableEvents();
            }
        }

        /// <summary>
        /// The result is exactly the value returned by CheckValues.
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
        /// Always returns true, so this control never refuses to close.
        /// </summary>
        bool IContainable.PerformClosing()
        {
            return true;
        }

        #endregion

        #region "Methodes"


        public bool CheckValues()
        {
            int iError = 1;
            StringBuilder tmpErreur = new StringBuilder("Certains champs contiennent des erreurs :" + Environment.NewLine + Environment.NewLine);

            //-----------Affichage des erreurs------------------
            if (iError == 0)
            {
                System.Windows.MessageBox.Show(tmpErreur.ToString());
            }

            return (iError != 0);
        }

        /// <summary>
        /// Fills each combo from its own list with the ShowElementAucun entry turned off. It must
        /// run before ShowAdresse, whose SelectXById calls choose among these items.
        /// </summary>
        public void PerformLoad()
        {
            //combo civilite
            CboCiviliteType1.ShowElementAucun = false;
            CboCiviliteType1.ShowCiviliteTypes();

            //combo pays
            CboPays1.ShowElementAucun = false;
            CboPays1.ShowPayss();
            // The country defaults to France. ShowAdresse only changes it when the address has an
            // IdPays above 0, so an address with IdPays 0 still displays France.
            CboPays1.SelectFrance();

            //combo region
            CboRegion1.ShowElementAucun = false;
            CboRegion1.ShowRegions();

            //combo département
            CboDepartement1.ShowElementAucun = false;
            CboDepartement1.ShowDepartements();
        }

        /// <summary>
        /// Copies CurrentAdresse into the form. It throws a NullReferenceException with a message
        /// when no address is set, before touching any field.
        /// </summary>
        public void ShowAdresse()
        {
            if (m_CurrentAdresse == null)
            {
                throw new NullReferenceException("Informations adresse nintrouvables.");
            }
            else
            {

                txtLibelle.Text = m_CurrentAdresse.NomLieu;

                // Ids of 0 or below mean unset. In that case the combo is left as it is rather
                // than cleared, so it keeps whatever PerformLoad or an earlier call selected; the
                // same holds for country, region and department below.
                if (m_CurrentAdresse.Civilite > 0)
                {
                    CboCiviliteType1.SelectCiviliteTypeById(m_CurrentAdresse.Civilite);
                }

                txtRaisonSocial.Text = m_CurrentAdresse.RaisonSocial;
                txtNom.Text = m_CurrentAdresse.Nom;
                txtPrenom.Text = m_CurrentAdresse.Prenom;
                txtNumRue.Text = m_CurrentAdresse.Numero;
                txtBatiment.Text = m_CurrentAdresse.Batiment;
                txtEscalier.Text = m_CurrentAdresse.Escalier;
                txtEtage.Text = m_CurrentAdresse.Etage;
                txtPorte.Text = m_CurrentAdresse.Porte;
                txtRue.Text = m_CurrentAdresse.AdresseLigne1;
                txtRue2.Text = m_CurrentAdresse.AdresseLigne2;
                txtCP.Text = m_CurrentAdresse.CodePostal;
                txtVille.Text = m_CurrentAdresse.Ville;
                txtTel1.Text = m_CurrentAdresse.Tel1;
                txtTel2.Text = m_CurrentAdresse.Tel2;
                txtTel3.Text = m_CurrentAdresse.tel3;
                txtFax.Text = m_CurrentAdresse.Fax;
                txtMail1.Text = m_CurrentAdresse.Email1;
                txtMail2.Text = m_CurrentAdresse.Email2;
                txtSite.Text = m_CurrentAdresse.SiteWeb;
                txtRemarque.Text = m_CurrentAdresse.Remarque;

                if (m_CurrentAdresse.IdPays > 0)
                {
                    CboPays1.SelectPaysById(m_CurrentAdresse.IdPays);
                }

                if (m_CurrentAdresse.IdRegion > 0)
                {
                    CboRegion1.SelectRegionById(m_CurrentAdresse.IdRegion);
                }

                if (m_CurrentAdresse.IdDepartement > 0)
                {
                    CboDepartement1.SelectDepartementById(m_CurrentAdresse.IdDepartement);
                }

                // Blank or whitespace coordinates leave the GPS boxes untouched, so values from a
                // previously shown address remain on screen.
                if (!String.IsNullOrWhiteSpace(m_CurrentAdresse.GPS_Coordonnees.Latitude))
                {
                    CtrlInfosGPS1.TxtLatitude.Text = m_CurrentAdresse.GPS_Coordonnees.Latitude;
                }

                if (!String.IsNullOrWhiteSpace(m_CurrentAdresse.GPS_Coordonnees.Longitude))
                {
                    CtrlInfosGPS1.txtLongitude.Text = m_CurrentAdresse.GPS_Coordonnees.Longitude;
                }

            }
        }

        /// <summary>
        /// Writes the form back into CurrentAdresse. It creates a new Adresse when none is set, so
        /// the control can also be used for a blank entry.
        /// </summary>
        public void UpdateAdresse()
        {
            if (m_CurrentAdresse == null) { m_CurrentAdresse = new Adresse(); }

            // Text box names do not always match property names: txtLibelle feeds NomLieu, txtRue
            // feeds AdresseLigne1 and txtCP feeds CodePostal. ShowAdresse uses the same pairs in
            // reverse.
            m_CurrentAdresse.NomLieu = txtLibelle.Text;
            // When no civility is selected, 0 is stored, which is the value ShowAdresse treats as
            // unset.
            if (CboCiviliteType1.SelectedCiviliteType != null)
            {
                m_CurrentAdresse.Civilite = CboCiviliteType1.SelectedCiviliteType.IdCiviliteType;
            }
            else
            {
                m_CurrentAdresse.Civilite = 0;
            }

            // Country, region and department resolve together. No country (null or id 0) zeroes
            // all three. A country other than France keeps its id but zeroes region and
            // department, even if those combos show a choice. With France, region and department
            // are each kept only when a selection with a positive id is present. Example: France,
            // region id 11 and no department give IdRegion 11 and IdDepartement 0.
            if (CboPays1.SelectedPays != null && CboPays1.SelectedPays.IdPays > 0)
            {
                m_CurrentAdresse.IdPays = CboPays1.SelectedPays.IdPays;

                if (CboPays1.SelectedPays.IdPays == (short)PaysEnum.France)
                {
                    if (CboRegion1.SelectedRegion != null && CboRegion1.SelectedRegion.IdRegion > 0)
                    {
                        m_CurrentAdresse.IdRegion = CboRegion1.SelectedRegion.IdRegion;
                    }
                    else
                    {
                        m_CurrentAdresse.IdRegion = 0;
                    }

                    if (CboDepartement1.SelectedDepartement != null && CboDepartement1.SelectedDepartement.IdDepartement > 0)
                    {
                        m_CurrentAdresse.IdDepartement = CboDepartement1.SelectedDepartement.IdDepartement;
                    }
                    else
                    {
                        m_CurrentAdresse.IdDepartement = 0;
                    }
                }
                else
                {
                    m_CurrentAdresse.IdRegion = 0;
                    m_CurrentAdresse.IdDepartement = 0;
                }
            }
            else
            {
                m_CurrentAdresse.IdPays = 0;
                m_CurrentAdresse.IdRegion = 0;
                m_CurrentAdresse.IdDepartement = 0;
            }

            // WPF text boxes return an empty string rather than null, so empty boxes become empty
            // strings on the address. Text is copied untrimmed.
            m_CurrentAdresse.RaisonSocial = txtRaisonSocial.Text;
            m_CurrentAdresse.Batiment = txtBatiment.Text;
            m_CurrentAdresse.Escalier = txtEscalier.Text;
            m_CurrentAdresse.Etage = txtEtage.Text;
            m_CurrentAdresse.Porte = txtPorte.Text;
            m_CurrentAdresse.Nom = txtNom.Text;
            m_CurrentAdresse.Prenom = txtPrenom.Text;
            m_CurrentAdresse.Numero = txtNumRue.Text;
            m_CurrentAdresse.AdresseLigne1 = txtRue.Text;
            m_CurrentAdresse.AdresseLigne2 = txtRue2.Text;
            m_CurrentAdresse.CodePostal = txtCP.Text;
            m_CurrentAdresse.Ville = txtVille.Text;
            m_CurrentAdresse.Tel1 = txtTel1.Text;
            m_CurrentAdresse.Tel2 = txtTel2.Text;
            m_CurrentAdresse.tel3 = txtTel3.Text;
            m_CurrentAdresse.Fax = txtFax.Text;
            m_CurrentAdresse.Email1 = txtMail1.Text;
            m_CurrentAdresse.Email2 = txtMail2.Text;
            m_CurrentAdresse.SiteWeb = txtSite.Text;
            m_CurrentAdresse.Remarque = txtRemarque.Text;

            // The GPS values come from the GPS control's getters, whereas ShowAdresse writes
            // straight into its text boxes.
            m_CurrentAdresse.GPS_Coordonnees.Latitude = CtrlInfosGPS1.GetLatitude();
            m_CurrentAdresse.GPS_Coordonnees.Longitude = CtrlInfosGPS1.GetLongitude();

        }

        #endregion

        #region "Events"

        private void TxtLibelle_TextChanged(object sender, TextChangedEventArgs e)
        {

        }

        /// <summary>
        /// Editing this field clears the error border that ErrorHelper put on the same text box.
        /// Each text handler down to TxtMail2 follows this pattern.
        /// </summary>
        private void TxtRaisonSocial_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtRaisonSocial);
        }

        private void TxtNom_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtNom);
        }

        private void TxtPrenom_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtPrenom);
        }

        private void TxtRue_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtRue);
        }

        private void TxtNumRue_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtNumRue);
        }

        private void TxtCP_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtCP);
        }

        private void TxtVille_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtVille);
        }

        private void TxtTel1_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTel1);
        }

        private void TxtTel2_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTel2);
        }

        private void TxtTel3_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTel3);
        }

        private void TxtFax_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtFax);
        }

        private void TxtMail1_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtMail1);
        }

        private void TxtMail2_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtMail2);
        }

        /// <summary>
        /// A selection clears the error mark on the Border that wraps the combo, not on the combo
        /// itself. The civility, country and region combos and the GPS control follow this same
        /// pattern.
        /// </summary>
        private void CboDepartement1_DepartementSelected(object sender, EventArgs e)
        {
            m_ErrorHelper.SetCrontrolRemoveErreur(BorderCboDepartement);
        }

        private void CboRegion1_RegionSelected(object sender, EventArgs e)
        {
            m_ErrorHelper.SetCrontrolRemoveErreur(BorderCboRegion);
        }

        private void CboPays1_PaysSelected(object sender, EventArgs e)
        {
            m_ErrorHelper.SetCrontrolRemoveErreur(BorderCboPays);
        }


        private void CboCiviliteType1_CiviliteTypeSelected(object sender, EventArgs e)
        {
            m_ErrorHelper.SetCrontrolRemoveErreur(BorderCboCivilite);
        }

        private void CtrlInfosGPS1_InfosGPSChanged(object sender, EventArgs e)
        {
            m_ErrorHelper.SetCrontrolRemoveErreur(BorderInfosGPS);
        }


        private void txtBatiment_TextChanged(object sender, TextChangedEventArgs e)
        {

        }

        private void txtEscalier_TextChanged(object sender, TextChangedEventArgs e)
        {

        }

        private void txtPorte_TextChanged(object sender, TextChangedEventArgs e)
        {

        }

        private void txtEtage_TextChanged(object sender, TextChangedEventArgs e)
        {

        }

        #endregion
    }
}
