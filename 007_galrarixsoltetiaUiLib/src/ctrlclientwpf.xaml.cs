/*
 * Shows one Client in a WPF form and copies the form back into it. PerformLoad fills the client
 * type, civility, country, region and department combos and sets up the attached-files control.
 * ShowClient copies the Client's fields into the text boxes and combos, and UpdateClient writes
 * them back, creating a Client if none is set. CheckValues requires a label and checks both
 * reduction percentages, marking failing controls through the shared ErrorHelper and showing one
 * message box; the IContainable host reaches it through PerformOK. The text-changed and selection
 * handlers clear those error markers as the user edits.
 */
using System.Windows;
using System.Windows.Controls;
using System.ComponentModel;
using System;
using System.Text;
using System.Text.RegularExpressions;
using System.Diagnostics;

using galrarix.soltetia.CoreStd;
using galrarix.soltetia.ServiceStd;

using galrarix.soltetia.UiLibForm;

namespace galrarix.soltetia.UiLib
{
    /// <summary>
    /// Logique d'interaction pour CtrlClientWpf.xaml
    /// </summary>
    public partial class CtrlClientWpf : UserControl, IContainable, INotifyPropertyChanged
    {
        /// <summary>
        /// The client being shown and edited. ShowClient reads it and throws if it is null;
        /// UpdateClient writes into it, creating a new Client when it is null.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Client m_CurrentClient;
        /// <summary>
        /// Each control starts with its own helper. The ErrorHelper property can replace it, and
        /// every marking and clearing call uses whichever helper is set at that moment.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private ErrorHelper m_ErrorHelper = new ErrorHelper();
        /// <summary>
        /// May stay null. PerformLoad then skips the user register id, but still hands the null to
        /// the attachments control.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private ParametrageGeneral m_AppContext;
        /// <summary>
        /// No control on the form edits this flag. ShowClient copies it from the client and
        /// UpdateClient writes it back, so it passes through an edit unchanged unless it is set
        /// through EstUserLogiciel.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Boolean m_estUserLogiciel;

        public CtrlClientWpf()
        {
            InitializeComponent();

            // Each combo is given the DropDown value of the Windows Forms ComboBoxStyle enum.
            CboClientType1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown;
            CboCiviliteType1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown;
            CboPays1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown;
            CboRegion1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown;
            CboDepartement1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown;
        }

        #region PropertyGetSet

        public Client CurrentClient
        {
            get { return this.m_CurrentClient; }
            set { this.m_CurrentClient = value; }
        }

        public ErrorHelper ErrorHelper
        {
            get { return this.m_ErrorHelper; }
            set { this.m_ErrorHelper = value; }
        }

        public ParametrageGeneral AppContext
        {
            get { return this.m_AppContext; }
            set { this.m_AppContext = value; }
        }

        public Boolean EstUserLogiciel
        {
            get { return this.m_estUserLogiciel; }
            set { this.m_estUserLogiciel = value; }
        }
        #endregion

        #region loadForm

        /// <summary>
        /// Fills the combos and sets up the attachments control. For the attachments to be tied to
        /// the client, AppContext and CurrentClient must be set before this call.
        /// </summary>
        public void PerformLoad()
        {
            CtrlFichierJoints1.AppContext = this.m_AppContext;

            CboClientType1.ShowElementAucun = false;
            CboClientType1.ShowClientTypes();
            // Selecting the first type guarantees a selection, which UpdateClient reads without a
            // null check.
            CboClientType1.SelectFirst();

            CboCiviliteType1.ShowElementAucun = false;
            CboCiviliteType1.ShowCiviliteTypes();

            CboPays1.ShowElementAucun = false;
            CboPays1.ShowPayss();
            // France is preselected. ShowClient changes the country only when the client's IdPays
            // is above 0, so a client without a country still shows France.
            CboPays1.SelectFrance();

            CboRegion1.ShowElementAucun = false;
            CboRegion1.ShowRegions();

            CboDepartement1.ShowElementAucun = false;
            CboDepartement1.ShowDepartements();

            //Pour les ControlesFoichiersJoints
            if (this.m_AppContext != null)
            {
                CtrlFichierJoints1.IdUserRegister = this.m_AppContext.CurrentUserRegister.IdUserRegister;
            }
            // Without a client, IdClient is not assigned here and keeps whatever value the
            // attachments control already held.
            if (this.m_CurrentClient != null)
            {
                CtrlFichierJoints1.IdClient = this.m_CurrentClient.idClient;
            }
            CtrlFichierJoints1.IdItem = 0;
            CtrlFichierJoints1.IdEvt = 0;
            CtrlFichierJoints1.TypeUtilisation = (short)FichierJointTypeUtilisationEnum.PieceJointeClient;

            // Four storage modes are displayed, but only three are offered for saving: Bdd_Base64
            // appears in the display list and not in the save list. Both lists are appended to, so
            // a second PerformLoad call adds every mode again.
            CtrlFichierJoints1.ListModeStockageAAfficher.Add((Int16)FichierJointModeStockageEnum.LocalPath);
            CtrlFichierJoints1.ListModeStockageAAfficher.Add((Int16)FichierJointModeStockageEnum.Bdd_Base64);
            CtrlFichierJoints1.ListModeStockageAAfficher.Add((Int16)FichierJointModeStockageEnum.Bdd_Blob);
            CtrlFichierJoints1.ListModeStockageAAfficher.Add((Int16)FichierJointModeStockageEnum.FTP);

            CtrlFichierJoints1.ListModeStockageAUtiliserForSave.Add((Int16)FichierJointModeStockageEnum.LocalPath);
            CtrlFichierJoints1.ListModeStockageAUtiliserForSave.Add((Int16)FichierJointModeStockageEnum.Bdd_Blob);
            CtrlFichierJoints1.ListModeStockageAUtiliserForSave.Add((Int16)FichierJointModeStockageEnum.FTP);

            CtrlFichierJoints1.OnlyForIdClientSuperieurAZero = true;
            CtrlFichierJoints1.OnlyForIdItemSuperieurAZero = false;
            CtrlFichierJoints1.OnlyForIdEvtSuperieurAZero = false;
            CtrlFichierJoints1.OnlyForIdUserRegisterSuperieurAZero = true;
            CtrlFichierJoints1.OnlyForIdUserRegisterSuperieurAUn = true;

            // All the settings above are assigned before the attachments control loads and shows
            // its files.
            CtrlFichierJoints1.PerformLoad();
            CtrlFichierJoints1.ShowFichierJoint();
        }
        #endregion

        #region IContainable

        /// <summary>
        /// Builds a new instance on every read. It supplies the host's title and turns off its
        /// accept and close buttons.
        /// </summary>
        ContainableProperties IContainable.Properties
        {
            get
            {
                return new ContainableProperties
                {
                    Title = "Clients... ",
                    NoAcceptBouton = true,
                    AffichageBoutonFermer = false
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
        /// Returns exactly what CheckValues returns. On failure the message box has already been
        /// shown inside CheckValues.
        /// </summary>
        Boolean IContainable.PerformOK()
        {
            if (CheckValues() == true) return (true);

            return (false);
        }

        /// <summary>
        /// Closing is never refused.
        /// </summary>
        Boolean IContainable.PerformClosing()
        {
            return (true);
        }

        #endregion IContainable

        #region CheckValues

        /// <summary>
        /// The single &amp; is evaluated without short-circuit, so both checks always run and every
        /// faulty field gets marked in one pass. Example: an empty label with "1.5" in a percentage
        /// box makes CheckLibelle fail, while the box is rewritten to "1,5" and passes. The result
        /// is false, and the message holds the header plus the label line.
        /// </summary>
        public Boolean CheckValues()
        {
            Boolean _bRetour = true;
            StringBuilder _sb = new StringBuilder("Certains champs contiennent des erreurs :" + System.Environment.NewLine + System.Environment.NewLine);

            _bRetour &= CheckLibelle(_sb) & CheckDecimalValue(_sb);

            if (_bRetour == false)
            {
                MessageBox.Show(_sb.ToString());
            }

            return (_bRetour);
        }

        Boolean CheckLibelle(StringBuilder _st)
        {
            // Only the exact empty string fails. A label made of spaces passes.
            if (this.txtLibelleClient.Text != "") return (true);

            _st.AppendLine(" - Le libellé est un champ obligatoire.");
            this.m_ErrorHelper.SetCrontrolAddErreur(txtLibelleClient);

            return (false);
        }

        /// <summary>
        /// Empty boxes are skipped here; UpdateClient stores 0 for them. A dot is replaced by a
        /// comma in the text box itself, so the user sees the rewritten value. However many fields
        /// fail, only one generic line is appended.
        /// </summary>
        Boolean CheckDecimalValue(StringBuilder _st)
        {
            Boolean _bRetour = true;
            Boolean _b;

            if (this.txtpourcentageReducLoc.Text != "")
            {
                this.txtpourcentageReducLoc.Text = this.txtpourcentageReducLoc.Text.Replace(".", ",");
                _b = CheckRegexDecimal(this.txtpourcentageReducLoc.Text);
                if (!_b) this.m_ErrorHelper.SetCrontrolAddErreur(txtpourcentageReducLoc);
                _bRetour &= _b;
            }
            if (this.txtpourcentageReducLivr.Text != "")
            {
                this.txtpourcentageReducLivr.Text = this.txtpourcentageReducLivr.Text.Replace(".", ",");
                _b = CheckRegexDecimal(this.txtpourcentageReducLivr.Text);
                if (!_b) this.m_ErrorHelper.SetCrontrolAddErreur(txtpourcentageReducLivr);
                _bRetour &= _b;
            }

            if (_bRetour == false)
            {
                _st.AppendLine(" - Le format de certain(s) champ(s) est incorrect.");
            }

            return (_bRetour);
        }

        Boolean CheckRegexDecimal(String _str)
        {
            // Accepts digits with an optional comma followed by at least one digit. "15" and
            // "12,5" pass; "12,", ",5", "-3", "1 000" and "1,2,3" fail. Without
            // RegexOptions.ECMAScript, .NET's \d also matches non-ASCII Unicode digits after the
            // first character.
            Regex _re = new System.Text.RegularExpressions.Regex(@"^[0-9]\d*(\,\d+)?$");

            return (_re.IsMatch(_str));
        }

        #endregion

        #region ShowClient
        public void ShowClient()
        {
            // Requires CurrentClient to be set first.
            if (this.m_CurrentClient == null) throw new NullReferenceException("Informations client nintrouvables.");

            // Kept so that UpdateClient can write the flag back unchanged.
            m_estUserLogiciel = this.m_CurrentClient.EstUtilisatriceDuLogiciel;
            this.txtIdClient.Text = this.m_CurrentClient.idClient.ToString();
            this.txtLibelleClient.Text = this.m_CurrentClient.Libelle;

            this.txtpourcentageReducLivr.Text = this.m_CurrentClient.PourcentageReductionLivraison.ToString();
            this.txtpourcentageReducLoc.Text = this.m_CurrentClient.PourcentageReductionLocation.ToString();

            // The client type is selected unconditionally, unlike the civility and address combos
            // below, which are guarded by an id above 0.
            this.CboClientType1.SelectClientTypeById(this.m_CurrentClient.TypeClient);

            // A civility of 0 leaves the combo's current selection unchanged.
            if (this.m_CurrentClient.Adresse.Civilite > 0) this.CboCiviliteType1.SelectCiviliteTypeById(this.m_CurrentClient.Adresse.Civilite);

            this.txtRaisonSocial.Text = this.m_CurrentClient.Adresse.RaisonSocial;
            this.txtSiret.Text = this.m_CurrentClient.SIRET;
            this.txtSiren.Text = this.m_CurrentClient.SIREN;
            this.txtNom.Text = this.m_CurrentClient.Adresse.Nom;
            this.txtPrenom.Text = this.m_CurrentClient.Adresse.Prenom;
            this.txtNumRue.Text = this.m_CurrentClient.Adresse.Numero;
            this.txtRue.Text = this.m_CurrentClient.Adresse.AdresseLigne1;
            this.txtCP.Text = this.m_CurrentClient.Adresse.CodePostal;
            this.txtVille.Text = this.m_CurrentClient.Adresse.Ville;
            this.txtTel1.Text = this.m_CurrentClient.Adresse.Tel1;
            this.txtTel2.Text = this.m_CurrentClient.Adresse.Tel2;
            this.txtTel3.Text = this.m_CurrentClient.Adresse.tel3;
            this.txtFax.Text = this.m_CurrentClient.Adresse.Fax;
            this.txtMail1.Text = this.m_CurrentClient.Adresse.Email1;
            this.txtMail2.Text = this.m_CurrentClient.Adresse.Email2;
            this.txtSite.Text = this.m_CurrentClient.SiteWeb;
            this.txtRemarque.Text = this.m_CurrentClient.Remarque;

            // An id of 0 leaves that combo as PerformLoad or an earlier ShowClient left it, so
            // France stays selected for a client with no country.
            if (this.m_CurrentClient.Adresse.IdPays > 0) this.CboPays1.SelectPaysById(this.m_CurrentClient.Adresse.IdPays);
            if (this.m_CurrentClient.Adresse.IdRegion > 0) this.CboRegion1.SelectRegionById(this.m_CurrentClient.Adresse.IdRegion);
            if (this.m_CurrentClient.Adresse.IdDepartement > 0) this.CboDepartement1.SelectDepartementById(this.m_CurrentClient.Adresse.IdDepartement);

            // A null or blank coordinate leaves the GPS text box as it was. Only non-blank values
            // overwrite it.
            if ((this.m_CurrentClient.Adresse.GPS_Coordonnees.Latitude != null) && (this.m_CurrentClient.Adresse.GPS_Coordonnees.Latitude.Trim() != ""))
            {
                CtrlInfosGPS1.TxtLatitude.Text = this.m_CurrentClient.Adresse.GPS_Coordonnees.Latitude;
            }
            if ((this.m_CurrentClient.Adresse.GPS_Coordonnees.Longitude != null) && (this.m_CurrentClient.Adresse.GPS_Coordonnees.Longitude.Trim() != ""))
            {
                CtrlInfosGPS1.txtLongitude.Text = this.m_CurrentClient.Adresse.GPS_Coordonnees.Longitude;
            }
        }
        #endregion

        #region UpdateClient
        /// <summary>
        /// Copies the whole form into CurrentClient, using a new Client if none is set. The caller
        /// keeps the object through the CurrentClient property.
        /// </summary>
        public void UpdateClient()
        {
            if (this.m_CurrentClient == null) this.m_CurrentClient = new Client();

            // An empty id becomes 0. Other text goes through Convert.ToInt32, which throws
            // FormatException on non-numeric input.
            if (this.txtIdClient.Text != "")
                this.m_CurrentClient.idClient = Convert.ToInt32(this.txtIdClient.Text);
            else
                this.m_CurrentClient.idClient = 0;

            this.m_CurrentClient.Libelle = this.txtLibelleClient.Text;

            // Assumes a client type is selected; PerformLoad's SelectFirst ensures one.
            this.m_CurrentClient.TypeClient = this.CboClientType1.SelectedClientType.IdClientType;
            this.m_CurrentClient.EstUtilisatriceDuLogiciel = this.m_estUserLogiciel;

            // The comma CheckValues leaves is read as the decimal separator whatever the culture;
            // text CheckValues would reject throws FormatException. Call UpdateClient only after
            // CheckValues has returned true.
            if (this.txtpourcentageReducLivr.Text != "")
                this.m_CurrentClient.PourcentageReductionLivraison = CustomFonctionHelper.GetDecimalValue_FromString(this.txtpourcentageReducLivr.Text);
            else
                this.m_CurrentClient.PourcentageReductionLivraison = 0;

            if (this.txtpourcentageReducLoc.Text != "")
                this.m_CurrentClient.PourcentageReductionLocation = CustomFonctionHelper.GetDecimalValue_FromString(this.txtpourcentageReducLoc.Text);
            else
                this.m_CurrentClient.PourcentageReductionLocation = 0;

            // No civility selected is stored as 0, the same value ShowClient treats as "nothing to
            // select".
            if (this.CboCiviliteType1.SelectedCiviliteType != null)
                this.m_CurrentClient.Adresse.Civilite = this.CboCiviliteType1.SelectedCiviliteType.IdCiviliteType;
            else
                this.m_CurrentClient.Adresse.Civilite = 0;

            // Region and department are kept only for France. With France and region id 5 selected
            // but no department, the result is IdRegion 5 and IdDepartement 0. Any other country
            // sets both to 0, and no country or an id of 0 sets all three to 0.
            if ((this.CboPays1.SelectedPays != null) && (this.CboPays1.SelectedPays.IdPays > 0))
            {
                // France
                this.m_CurrentClient.Adresse.IdPays = this.CboPays1.SelectedPays.IdPays;
                // A region or department of 0 or none is stored as 0, never as a stale value.
                if (this.CboPays1.SelectedPays.IdPays == (short)PaysEnum.France)
                {
                    if ((this.CboRegion1.SelectedRegion != null) && (this.CboRegion1.SelectedRegion.IdRegion > 0))
                    {
                        this.m_CurrentClient.Adresse.IdRegion = this.CboRegion1.SelectedRegion.IdRegion;
                    }
                    else
                    {
                        this.m_CurrentClient.Adresse.IdRegion = 0;
                    }
                    if ((this.CboDepartement1.SelectedDepartement != null) && (this.CboDepartement1.SelectedDepartement.IdDepartement > 0))
                    {
                        this.m_CurrentClient.Adresse.IdDepartement = this.CboDepartement1.SelectedDepartement.IdDepartement;
                    }
                    else
                    {
                        this.m_CurrentClient.Adresse.IdDepartement = 0;
                    }
                }
                else
                {
                    // Non France
                    this.m_CurrentClient.Adresse.IdRegion = 0;
                    this.m_CurrentClient.Adresse.IdDepartement = 0;
                }
            }
            else
            {
                this.m_CurrentClient.Adresse.IdPays = 0;
                this.m_CurrentClient.Adresse.IdRegion = 0;
                this.m_CurrentClient.Adresse.IdDepartement = 0;
            }

            // Free-text fields are copied as they are, empty strings included, with no trimming.
            this.m_CurrentClient.Adresse.RaisonSocial = this.txtRaisonSocial.Text;
            this.m_CurrentClient.SIRET = this.txtSiret.Text;
            this.m_CurrentClient.SIREN = this.txtSiren.Text;
            this.m_CurrentClient.Adresse.Nom = this.txtNom.Text;
            this.m_CurrentClient.Adresse.Prenom = this.txtPrenom.Text;
            this.m_CurrentClient.Adresse.Numero = this.txtNumRue.Text;
            this.m_CurrentClient.Adresse.AdresseLigne1 = this.txtRue.Text;
            this.m_CurrentClient.Adresse.CodePostal = this.txtCP.Text;
            this.m_CurrentClient.Adresse.Ville = this.txtVille.Text;
            this.m_CurrentClient.Adresse.Tel1 = this.txtTel1.Text;
            this.m_CurrentClient.Adresse.Tel2 = this.txtTel2.Text;
            this.m_CurrentClient.Adresse.tel3 = this.txtTel3.Text;
            this.m_CurrentClient.Adresse.Fax = this.txtFax.Text;
            this.m_CurrentClient.Adresse.Email1 = this.txtMail1.Text;
            this.m_CurrentClient.Adresse.Email2 = this.txtMail2.Text;

            this.m_CurrentClient.SiteWeb = this.txtSite.Text;
            this.m_CurrentClient.Remarque = this.txtRemarque.Text;

            // The coordinates come from the GPS control's getter methods, not from the text boxes
            // that ShowClient fills.
            this.m_CurrentClient.Adresse.GPS_Coordonnees.Latitude = CtrlInfosGPS1.GetLatitude();
            this.m_CurrentClient.Adresse.GPS_Coordonnees.Longitude = CtrlInfosGPS1.GetLongitude();
        }
        #endregion

        #region CustomEvents
        public event PropertyChangedEventHandler PropertyChanged;
        /// <summary>
        /// Raises PropertyChanged for the given name when at least one handler is attached.
        /// </summary>
        void RaisePropertyChanged(string propertyName)
        {
            if (PropertyChanged != null)
            {
                PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
            }
        }
        #endregion

        private void txtLibelleClient_TextChanged(object sender, TextChangedEventArgs e)
        {
        }

        /// <summary>
        /// Each text box handler removes that box's error marker through m_ErrorHelper as soon as
        /// its text changes.
        /// </summary>
        private void txtSiret_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtSiret);
        }

        private void txtSiren_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtSiren);
        }

        private void txtRaisonSocial_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtRaisonSocial);
        }

        private void txtNom_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtNom);
        }

        private void txtPrenom_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtPrenom);
        }

        private void txtRue_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtRue);
        }

        private void txtNumRue_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtNumRue);
        }

        private void txtCP_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtCP);
        }

        private void txtVille_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtVille);
        }

        private void txtTel1_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTel1);
        }

        private void txtTel2_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTel2);
        }

        private void txtTel3_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTel3);
        }

        private void txtFax_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtFax);
        }

        private void txtMail1_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtMail1);
        }

        private void txtMail2_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtMail2);
        }

        /// <summary>
        /// The combo handlers clear the marker on the Border element wrapping each combo, not on
        /// the combo itself, through SetCrontrolRemoveErreur.
        /// </summary>
        private void CboDepartement1_DepartementSelected(Object sender, EventArgs e)
        {
            m_ErrorHelper.SetCrontrolRemoveErreur(BorderCboDepartement);
        }

        private void CboRegion1_RegionSelected(Object sender, EventArgs e)
        {
            m_ErrorHelper.SetCrontrolRemoveErreur(BorderCboRegion);
        }

        private void CboPays1_PaysSelected(Object sender, EventArgs e)
        {
            m_ErrorHelper.SetCrontrolRemoveErreur(BorderCboPays);
        }
        private void CboCiviliteType1_CiviliteTypeSelected(object sender, EventArgs e)
        {
            m_ErrorHelper.SetCrontrolRemoveErreur(BorderCboCivilite);
        }
        private void CboClientType1_ClientTypeSelected(object sender, EventArgs e)
        {
            m_ErrorHelper.SetCrontrolRemoveErreur(BorderCboClientType);
        }
        /// <summary>
        /// Any change reported by the GPS control clears the marker on its wrapping Border.
        /// </summary>
        private void CtrlInfosGPS1_InfosGPSChanged(object sender, EventArgs e)
        {
            m_ErrorHelper.SetCrontrolRemoveErreur(BorderInfosGPS);
        }
    }
}
