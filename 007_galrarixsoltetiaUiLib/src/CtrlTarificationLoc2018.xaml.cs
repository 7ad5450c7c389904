/*
 * WPF user control that edits the pricing of one rental. Pricing is either computed by the
 * software (fixed total, daily fixed total, formula from a base rate, or LLD) or entered freely as
 * lines in an embedded forfait-line grid. The caller sets AppContext and the location, client and
 * tarification objects, then calls PerformLoad to fill the combos and defaults and
 * ShowTarification to copy the tarification into the controls. On OK, the IContainable path runs
 * CheckValues, which validates the auto-mode boxes, marks faulty ones through the shared
 * ErrorHelper and lists the errors in a message box. UpdateTarification copies the controls back
 * into CurrentTarification, resetting fields the chosen mode does not use, or sets both
 * tarification properties to null when pricing is not applied or is handled by a parent
 * tarification.
 */
using System;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.ComponentModel;
using System.Text.RegularExpressions;
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.ServiceStd;
using galrarix.soltetia.UiLibForm;

namespace galrarix.soltetia.UiLib
{
    public partial class CtrlTarificationLoc2018 : UserControl, IContainable, INotifyPropertyChanged
    {
        /// <summary>
        /// Shared error marker. CheckTarifBase, CheckTotalAuto and CheckFormatTarif add marks to
        /// boxes and borders through it, and the TextChanged handlers remove them. Replacing it
        /// through the ErrorHelper property changes the helper both sides use.
        /// </summary>
        private ErrorHelper m_ErrorHelper = new ErrorHelper();

        /// <summary>
        /// Stays false while InitializeComponent runs and becomes true only at the end of the
        /// constructor. The Checked handlers test it, so any Checked events raised while XAML
        /// values are applied leave the other controls untouched.
        /// </summary>
        private bool m_EstCharger;

        public bool DEV_TARIFICATION_LIBRE_EN_COURS = false;

        public int _IdTarificationBeforUpdate;
        /// <summary>
        /// Id of the global tarification of the master rental. Above zero it drives both
        /// ShowTarification, which locks the form for any other tarification, and
        /// UpdateTarification, which decides from it whether this tarification is the master or one
        /// managed by its parent.
        /// </summary>
        public int _IdTarificationGlobaleInMasterLoc;

        public Forfait2018LigneList m_ForfaitLignes;

        /// <summary>
        /// Converts lines in both directions: ShowTarification turns stored tarification lines into
        /// grid lines, and UpdateTarification turns grid lines back into tarification lines.
        /// </summary>
        private galrarix.soltetia.ServiceStd.Tarification2018Helper m_helperTarification2018;
        private ITarification2018Service m_svcForfait2018;
        private IServiceFacture2018 m_svcFact2018;
        /// <summary>
        /// Used only by PerformLoad, to fetch the client to invoice when CurrentClient does not
        /// match the location.
        /// </summary>
        private IServiceClient m_svcClient;
        private IServiceTarification m_svcTarification;

        /// <summary>
        /// Forfait last picked in CboForfait2018_1. The selection handler refreshes it. PerformLoad
        /// and ShowTarification read its IdForfait, when above zero, to point the grid at that
        /// forfait or to reselect it in the combo.
        /// </summary>
        private Forfait2018 m_CurrentForfait2018_Cbo;
        private ParametrageGeneral m_AppContext;
        private Tarification2018 m_CurrentTarification;
        private MasterTarification m_CurrentMasterTarification;
        private Location m_CurrentLocation;
        private Client m_CurrentClient;
        /// <summary>
        /// Copied into the tarification's TypeElementTarifier by ShowTarification, not by
        /// UpdateTarification, so it has to be set before ShowTarification runs.
        /// </summary>
        private short m_TypeElementTarifer;

        public CtrlTarificationLoc2018()
        {
            InitializeComponent();

            // Starts as an empty forfait object rather than null, so CurrentForfait2018_Cbo
            // returns an object before any combo selection. The IdForfait > 0 checks decide
            // whether it is actually used.
            m_CurrentForfait2018_Cbo = new Forfait2018();

            m_helperTarification2018 = new Tarification2018Helper();
            m_svcForfait2018 = galrarix.soltetia.ServiceStd.ServiceFactory.CreateTarification2018Service();
            m_svcFact2018 = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceFacture2018();
            m_svcClient = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceClient();
            m_svcTarification = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceTarification();

            // Clears the warning label that the fixed-total, daily-total and LLD handlers fill in
            // linked-rental mode.
            lblAvertissementForfait.Text = "";

            if (DEV_TARIFICATION_LIBRE_EN_COURS)
            {
                this.RadioTarifCalculerParSoft.IsChecked = true;
                this.RadioTarifLibre.IsEnabled = false;
            }

            // From here on the Checked handlers react. Anything checked earlier leaves enable
            // states as the XAML declared them.
            m_EstCharger = true;
        }

        public Forfait2018 CurrentForfait2018_Cbo
        {
            get { return m_CurrentForfait2018_Cbo; }
            set { m_CurrentForfait2018_Cbo = value; }
        }

        public ParametrageGeneral AppContext
        {
            get
            {
                return m_AppContext;
            }

            // Pushes the same settings object into the line grid, the conversion helper and both
            // combos. PerformLoad and ShowTarification also read m_AppContext directly for decimal
            // precision and linked-rental mode, so it has to be assigned before them.
            set
            {
                m_AppContext = value;
                this.CtrlForfait2018LigneGrid1.AppContext = m_AppContext;
                m_helperTarification2018.AppContext = m_AppContext;
                this.CboTypeTarif1.AppContext = m_AppContext;
                this.CboForfait2018_1.AppContext = m_AppContext;
            }
        }

        /// <summary>
        /// Read and edited in place by ShowTarification and UpdateTarification. UpdateTarification
        /// may replace it with null, and PerformLoad creates one when it is null.
        /// </summary>
        public Tarification2018 CurrentTarification
        {
            get { return m_CurrentTarification; }
            set { m_CurrentTarification = value; }
        }

        /// <summary>
        /// PerformLoad creates one when null, and UpdateTarification sets it to null together with
        /// CurrentTarification when pricing is not applied.
        /// </summary>
        public MasterTarification CurrentMasterTarification
        {
            get { return m_CurrentMasterTarification; }
            set { m_CurrentMasterTarification = value; }
        }

        /// <summary>
        /// Supplies the client to invoice to PerformLoad and the event id to UpdateTarification.
        /// Null is accepted by both.
        /// </summary>
        public Location CurrentLocation
        {
            get { return m_CurrentLocation; }
            set { m_CurrentLocation = value; }
        }

        /// <summary>
        /// PerformLoad may replace it with the client fetched for the location's IdClientAFacturer.
        /// </summary>
        public Client CurrentClient
        {
            get { return m_CurrentClient; }
            set { m_CurrentClient = value; }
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

        public short TypeElementTarifer
        {
            get { return m_TypeElementTarifer; }
            set { m_TypeElementTarifer = value; }
        }

        #region IContainable Membres

        ContainableProperties IContainable.Properties
        {
            get
            {
                // Built anew on each read, so changes a caller makes to the returned object are
                // not kept.
                return new ContainableProperties
                {
                    Title = "Tarification Location",
                    NoAcceptBouton = true
                };
            }
        }

        ContainableEvents IContainable.CustomEvents
        {
            // A fresh, empty event set on each read; the control adds no custom events of its own.
            get { return new ContainableEvents(); }
        }

        /// <summary>
        /// OK succeeds only when CheckValues passes. On failure the user has already seen the error
        /// list and the marked boxes.
        /// </summary>
        bool IContainable.PerformOK()
        {
            if (CheckValues()) return true;
            else return false;
        }

        bool IContainable.PerformClosing()
        {
            // Closing is never blocked, whatever the state of the input.
            return true;
        }

        #endregion

        /// <summary>
        /// Validation only concerns the software-computed mode. With RadioTarifLibre checked it
        /// returns true without looking at any box, since free lines live in the grid. It uses
        /// &amp;= rather than &amp;&amp; so all three checks run and every faulty box is marked in
        /// one pass; for example, a missing forfait amount and a malformed VAT rate both appear in
        /// the same message.
        /// </summary>
        public bool CheckValues()
        {
            bool ret = true;

            // Header of the message. Each check appends its own lines below it, and the text is
            // shown only when at least one check fails.
            StringBuilder st = new StringBuilder("Certains champs contiennent des erreurs :" + Environment.NewLine + Environment.NewLine);

            if (this.RadioTarifCalculerParSoft.IsChecked == true)
            {
                ret &= CheckTarifBase(st);

                ret &= CheckTotalAuto(st);

                ret &= CheckFormatTarif(st);
            }

            if (!ret) MessageBox.Show(st.ToString());

            return ret;
        }


        /// <summary>
        /// Checks the base-rate inputs that the formula total needs: a fixed base needs
        /// TxtTarifBase, and a fiche-article base needs a frequency and a tariff type with ids
        /// above zero. When another total mode is chosen, nothing is required here.
        /// </summary>
        private bool CheckTarifBase(StringBuilder _st)
        {
            bool ret = true;

            if (this.RadioTarifBaseFixe.IsChecked == true)
            {
                // Only an empty string fails here. A box holding a single space passes this test
                // and is then rejected by CheckFormatTarif's pattern.
                if (RadioTotalCalculerFormule.IsChecked == true && TxtTarifBase.Text == string.Empty)
                {
                    _st.AppendLine(" - Le tarif de base est manquant ");

                    m_ErrorHelper.SetBorderAddErreur(TxtTarifBase);

                    ret = false;
                }
            }
            if (this.RadioTarifBaseFicheArticle.IsChecked == true)
            {
                if (RadioTotalCalculerFormule.IsChecked == true)
                {
                    // A null selection, or an id of 0 or below, counts as missing.
                    if (CboFrequenceTarification1.SelectedFrequenceTarification == null || CboFrequenceTarification1.SelectedFrequenceTarification.id <= 0)
                    {
                        _st.AppendLine(" - La base horaire à utiliser est manquante ");

                        // Combos are marked through their surrounding border with
                        // SetCrontrolAddErreur, whereas text boxes use SetBorderAddErreur.
                        m_ErrorHelper.SetCrontrolAddErreur(BorderCboFrequenceTarif);

                        ret = false;
                    }
                    if (CboTypeTarif1.SelectedTypeTarif == null || CboTypeTarif1.SelectedTypeTarif.id <= 0)
                    {
                        _st.AppendLine(" - Le type de tarif à utiliser est manquant ");

                        m_ErrorHelper.SetCrontrolAddErreur(BorderCboTypeTarif);

                        ret = false;
                    }
                }
            }

            return ret;
        }

        /// <summary>
        /// Requires the amount box matching the selected total mode: the fixed total for
        /// RadioTotalCalculerForfait and the daily one for RadioTotalCalculerForfaitJour. Formula
        /// and LLD totals need nothing here.
        /// </summary>
        private bool CheckTotalAuto(StringBuilder _st)
        {
            bool ret = true;

            if (this.RadioTotalCalculerForfait.IsChecked == true)
            {
                if (TxtTarifForfait.Text == "")
                {
                    _st.AppendLine(" - Le tarif fixe à utiliser est manquant ");

                    m_ErrorHelper.SetBorderAddErreur(TxtTarifForfait);

                    ret = false;
                }
            }

            if (this.RadioTotalCalculerForfaitJour.IsChecked == true)
            {
                if (TxtTarifForfaitJournalier.Text == "")
                {
                    _st.AppendLine(" - Le tarif fixe journalier à utiliser est manquant ");

                    m_ErrorHelper.SetBorderAddErreur(TxtTarifForfaitJournalier);

                    ret = false;
                }
            }

            return ret;
        }

        /// <summary>
        /// Checks every non-empty numeric box against CheckRegexDecimal after turning dots into
        /// commas, whichever total mode is active; empty boxes are skipped because the Get methods
        /// read them as 0. It writes the normalised text back into each box, so "12.5" is left as
        /// "12,5" whether or not validation passes.
        /// </summary>
        private bool CheckFormatTarif(StringBuilder _st)
        {
            bool ret = true;

            bool res;

            // Appended once at the end however many boxes fail, so the message has one line for
            // all format errors while each bad box carries its own mark.
            string strMesage = "Le format de certain(s) champ(s) est incorrect";

            if (this.TxtTarifBase.Text != "")
            {
                // The text is rewritten before the mark is set, so a TextChanged handler triggered
                // by this rewrite clears only the old mark, not the one set just after.
                this.TxtTarifBase.Text = this.TxtTarifBase.Text.Replace(".", ",");

                res = CheckRegexDecimal(this.TxtTarifBase.Text);

                if (!res) this.m_ErrorHelper.SetBorderAddErreur(this.TxtTarifBase);

                ret &= res;
            }


            if (this.TxtTarifForfait.Text != "")
            {
                this.TxtTarifForfait.Text = this.TxtTarifForfait.Text.Replace(".", ",");

                res = CheckRegexDecimal(this.TxtTarifForfait.Text);

                if (!res) this.m_ErrorHelper.SetBorderAddErreur(this.TxtTarifForfait);

                ret &= res;
            }

            if (this.TxtTarifForfaitJournalier.Text != "")
            {
                this.TxtTarifForfaitJournalier.Text = this.TxtTarifForfaitJournalier.Text.Replace(".", ",");

                res = CheckRegexDecimal(this.TxtTarifForfaitJournalier.Text);

                if (!res) this.m_ErrorHelper.SetBorderAddErreur(this.TxtTarifForfaitJournalier);

                ret &= res;
            }

            // Percentage, VAT and insurance rates use the same pattern: "12,5" passes, while
            // "12,5%" or "-3" fails because only digits and one comma are allowed.
            if (this.TxtpourcentageReduc.Text != "")
            {
                this.TxtpourcentageReduc.Text = this.TxtpourcentageReduc.Text.Replace(".", ",");

                res = CheckRegexDecimal(this.TxtpourcentageReduc.Text);

                if (!res) this.m_ErrorHelper.SetBorderAddErreur(this.TxtpourcentageReduc);

                ret &= res;
            }

            if (this.TxtTauxTVA.Text != "")
            {
                this.TxtTauxTVA.Text = this.TxtTauxTVA.Text.Replace(".", ",");

                res = CheckRegexDecimal(this.TxtTauxTVA.Text);

                if (!res) this.m_ErrorHelper.SetBorderAddErreur(this.TxtTauxTVA);

                ret &= res;
            }

            if (this.TxtTauxAssurance.Text != "")
            {
                this.TxtTauxAssurance.Text = this.TxtTauxAssurance.Text.Replace(".", ",");

                res = CheckRegexDecimal(this.TxtTauxAssurance.Text);

                if (!res) this.m_ErrorHelper.SetBorderAddErreur(this.TxtTauxAssurance);

                ret &= res;
            }

            if (this.TxtFraisMiseEnService.Text != "")
            {
                this.TxtFraisMiseEnService.Text = this.TxtFraisMiseEnService.Text.Replace(".", ",");

                res = CheckRegexDecimal(this.TxtFraisMiseEnService.Text);

                if (!res) this.m_ErrorHelper.SetBorderAddErreur(this.TxtFraisMiseEnService);

                ret &= res;
            }

            if (this.TxtFraisNettoyage.Text != "")
            {
                this.TxtFraisNettoyage.Text = this.TxtFraisNettoyage.Text.Replace(".", ",");

                res = CheckRegexDecimal(this.TxtFraisNettoyage.Text);

                if (!res) this.m_ErrorHelper.SetBorderAddErreur(this.TxtFraisNettoyage);

                ret &= res;
            }

            if (this.TxtFraisCarburant.Text != "")
            {
                this.TxtFraisCarburant.Text = this.TxtFraisCarburant.Text.Replace(".", ",");

                res = CheckRegexDecimal(this.TxtFraisCarburant.Text);

                if (!res) this.m_ErrorHelper.SetBorderAddErreur(this.TxtFraisCarburant);

                ret &= res;
            }

            if (this.TxtFraisReparation.Text != "")
            {
                this.TxtFraisReparation.Text = this.TxtFraisReparation.Text.Replace(".", ",");

                res = CheckRegexDecimal(this.TxtFraisReparation.Text);

                if (!res) this.m_ErrorHelper.SetBorderAddErreur(this.TxtFraisReparation);

                ret &= res;
            }

            if (this.TxtFraistDivers.Text != "")
            {
                this.TxtFraistDivers.Text = this.TxtFraistDivers.Text.Replace(".", ",");

                res = CheckRegexDecimal(this.TxtFraistDivers.Text);

                if (!res) this.m_ErrorHelper.SetBorderAddErreur(this.TxtFraistDivers);

                ret &= res;
            }

            if (this.TxtMontantLoisir.Text != "")
            {
                this.TxtMontantLoisir.Text = this.TxtMontantLoisir.Text.Replace(".", ",");

                res = CheckRegexDecimal(this.TxtMontantLoisir.Text);

                if (!res) this.m_ErrorHelper.SetBorderAddErreur(this.TxtMontantLoisir);

                ret &= res;
            }

            if (TxtMontantTel.Text != "")
            {
                this.TxtMontantTel.Text = this.TxtMontantTel.Text.Replace(".", ",");

                res = CheckRegexDecimal(this.TxtMontantTel.Text);

                if (!res) this.m_ErrorHelper.SetBorderAddErreur(this.TxtMontantTel);

                ret &= res;
            }

            // Counts go through the same decimal pattern, so "2,5" is accepted here and later
            // truncated to 2 by GetNbTaxeSejour.
            if (this.TxtNbTaxeSejour.Text != "")
            {
                this.TxtNbTaxeSejour.Text = this.TxtNbTaxeSejour.Text.Replace(".", ",");

                res = CheckRegexDecimal(this.TxtNbTaxeSejour.Text);

                if (!res) this.m_ErrorHelper.SetBorderAddErreur(this.TxtNbTaxeSejour);

                ret &= res;
            }

            if (this.TxtNbAnimaux.Text != "")
            {
                this.TxtNbAnimaux.Text = this.TxtNbAnimaux.Text.Replace(".", ",");

                res = CheckRegexDecimal(this.TxtNbAnimaux.Text);

                if (!res) this.m_ErrorHelper.SetBorderAddErreur(this.TxtNbAnimaux);

                ret &= res;
            }

            if (this.TxtNbAdulteSup.Text != "")
            {
                this.TxtNbAdulteSup.Text = this.TxtNbAdulteSup.Text.Replace(".", ",");

                res = CheckRegexDecimal(this.TxtNbAdulteSup.Text);

                if (!res) this.m_ErrorHelper.SetBorderAddErreur(this.TxtNbAdulteSup);

                ret &= res;
            }

            if (this.TxtNbEnfantSup.Text != "")
            {
                this.TxtNbEnfantSup.Text = this.TxtNbEnfantSup.Text.Replace(".", ",");

                res = CheckRegexDecimal(this.TxtNbEnfantSup.Text);

                if (!res) this.m_ErrorHelper.SetBorderAddErreur(this.TxtNbEnfantSup);

                ret &= res;
            }

            if (this.TxtNbPetitDej.Text != "")
            {
                this.TxtNbPetitDej.Text = this.TxtNbPetitDej.Text.Replace(".", ",");

                res = CheckRegexDecimal(this.TxtNbPetitDej.Text);

                if (!res) this.m_ErrorHelper.SetBorderAddErreur(this.TxtNbPetitDej);

                ret &= res;
            }

            if (this.TxtNbDej.Text != "")
            {
                this.TxtNbDej.Text = this.TxtNbDej.Text.Replace(".", ",");

                res = CheckRegexDecimal(this.TxtNbDej.Text);

                if (!res) this.m_ErrorHelper.SetBorderAddErreur(this.TxtNbDej);

                ret &= res;
            }

            if (this.TxtNbDinner.Text != "")
            {
                this.TxtNbDinner.Text = this.TxtNbDinner.Text.Replace(".", ",");

                res = CheckRegexDecimal(this.TxtNbDinner.Text);

                if (!res) this.m_ErrorHelper.SetBorderAddErreur(this.TxtNbDinner);

                ret &= res;
            }

            if (!ret) _st.AppendLine(strMesage);

            return ret;
        }

        /// <summary>
        /// The pattern accepts one or more digits, optionally followed by a comma and one or more
        /// digits: "12", "12,5" and "0,75" match, while "12,", ",5", "-3", "1 000" and "1,2,3" do
        /// not. Dots never reach it from CheckFormatTarif, since they are turned into commas first,
        /// so "12.5" passes as "12,5".
        /// </summary>
        private bool CheckRegexDecimal(string _str)
        {
            // Gestion séparateur
            Regex regex = new Regex("^[0-9]\\d*(\\,\\d+)?$");

            return regex.IsMatch(_str);
        }


        public event PropertyChangedEventHandler PropertyChanged;
        private void RaisePropertyChanged(string propertyName)
        {
            if (PropertyChanged != null)
            {
                PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
            }
        }

        /// <summary>
        /// Prepares the controls before ShowTarification. It makes sure both tarification objects
        /// exist, fills and preselects the three combos, prefills insurance, client discount and
        /// VAT, and then loads the forfait grid. Values written here act as defaults that
        /// ShowTarification overwrites when the tarification carries its own values.
        /// </summary>
        public void PerformLoad()
        {
            if (m_CurrentMasterTarification == null)
            {
                m_CurrentMasterTarification = new MasterTarification();
            }

            if (m_CurrentTarification == null)
            {
                m_CurrentTarification = new Tarification2018();
            }

            // The frequency list has no empty element and is preset to the daily frequency, and
            // the tariff-type list starts on its first entry, so the fiche-article inputs begin
            // with a selection that CheckTarifBase accepts.
            CboFrequenceTarification1.ShowElementAucun = false;
            CboFrequenceTarification1.ShowFrequenceTarifications();
            CboFrequenceTarification1.SelectFrequenceTarificationById((short)FrequenceTarificationEnum.Jour);

            CboTypeTarif1.ShowElementAucun = false;
            CboTypeTarif1.ShowTypeTarifs();
            CboTypeTarif1.SelectFirst();

            // Unlike the two combos above, the forfait list keeps its empty element, so a free
            // tarification can have no forfait. UpdateTarification stores 0 when the selection has
            // no IdForfait above zero.
            CboForfait2018_1.ShowElementAucun = true;
            CboForfait2018_1.ShowForfait2018s();
            CboForfait2018_1.SelectFirst();

            // The application-wide insurance rate only gates this block; the value shown comes
            // from the tarification's own TauxAssurance. When the tarification says to use the
            // rate from the item sheet, only the checkbox is set, and its Checked handler empties
            // and disables the rate box.
            if (m_AppContext != null && m_AppContext.TauxAssuranceLoc > 0 && m_CurrentTarification.TarificationLocationAuto != null)
            {
                if (!m_CurrentTarification.TarificationLocationAuto.UseAssuranceDefinieInFicheItem)
                {
                    // LimiteA2Decimal picks two or four decimals for the amounts this control
                    // displays; for example, 1.5 shows as "1.50" or "1.5000", written in the
                    // current culture's notation.
                    if (m_AppContext.LimiteA2Decimal)
                        TxtTauxAssurance.Text = m_CurrentTarification.TarificationLocationAuto.TauxAssurance.ToString("0.00");
                    else
                        TxtTauxAssurance.Text = m_CurrentTarification.TarificationLocationAuto.TauxAssurance.ToString("0.0000");
                }
                else
                {
                    ChkUseAssuranceFicheItem.IsChecked = true;
                }

            }

            // The client to invoice is fetched again only when none is loaded or a different one
            // is; for example, IdClientAFacturer 42 with a loaded client 17 triggers a fetch. The
            // discount is prefilled only if the fetched client really has that id and a discount
            // above zero. m_AppContext is read here without a null check, so it must be set first.
            if (m_CurrentLocation != null && m_CurrentLocation.IdClientAFacturer > 0)
            {
                if (m_CurrentClient == null || m_CurrentClient.idClient != m_CurrentLocation.IdClientAFacturer)
                {
                    m_CurrentClient = m_svcClient.GetClientById(m_CurrentLocation.IdClientAFacturer);
                }

                if (m_CurrentClient != null && m_CurrentClient.idClient == m_CurrentLocation.IdClientAFacturer && m_CurrentClient.PourcentageReductionLocation > 0)
                {
                    if (m_AppContext.LimiteA2Decimal)
                        TxtpourcentageReduc.Text = m_CurrentClient.PourcentageReductionLocation.ToString("0.00");
                    else
                        TxtpourcentageReduc.Text = m_CurrentClient.PourcentageReductionLocation.ToString("0.0000");
                }

            }
            // VAT starts at "20.00" on every load. ShowTarification replaces it with the stored
            // rate, or empties the box when that rate is not above zero.
            TxtTauxTVA.Text = "20.00";

            
            // The grid gets the settings again and, when a forfait is already chosen, its id,
            // before it loads. With no forfait id above zero, the grid loads with whatever
            // IdForfait it already had.
            CtrlForfait2018LigneGrid1.AppContext = m_AppContext;

            if (m_CurrentForfait2018_Cbo != null && m_CurrentForfait2018_Cbo.IdForfait > 0)
            {
                CtrlForfait2018LigneGrid1.IdForfait = m_CurrentForfait2018_Cbo.IdForfait;
            }

            CtrlForfait2018LigneGrid1.PerformLoad();


        }

        /// <summary>
        /// Copies CurrentTarification into the controls, doing nothing when it or the master
        /// tarification is null. It first decides whether this tarification may be edited here, and
        /// fills the remaining controls only when ChkAppliquerTarification ends up checked.
        /// </summary>
        public void ShowTarification()
        {
            if (m_CurrentTarification != null && m_CurrentMasterTarification != null)
            {
                // When a global tarification exists or this one is managed by a parent, only the
                // global one itself or a master stays editable. Any other is shown as handled by
                // the global forfait: its checkboxes are locked and ChkAppliquerTarification is
                // unchecked, which disables the tab control and mode radios, and the rest of this
                // method is skipped. For example, global id 12 with this id 15, not master, ends
                // locked.
                if (_IdTarificationGlobaleInMasterLoc > 0 || m_CurrentTarification.EstGererParTarificationParent == true)
                {
                    if (m_CurrentTarification.IdTarification2018 == _IdTarificationGlobaleInMasterLoc || m_CurrentTarification.EstTarificationMaitre)
                    {
                        ChkTarifGererParForfaitGlobal.IsEnabled = true;

                        this.ChkAppliquerTarification.IsChecked = true;
                        this.ChkAppliquerTarification.IsEnabled = true;
                    }
                    else
                    {
                        ChkTarifGererParForfaitGlobal.IsEnabled = false;
                        this.ChkTarifGererParForfaitGlobal.IsChecked = true;

                        this.ChkAppliquerTarification.IsChecked = false;
                        this.ChkAppliquerTarification.IsEnabled = false;
                    }
                }
                else
                {
                    // Without a global tarification or a parent, pricing is applied and editable
                    // by default.
                    this.ChkAppliquerTarification.IsChecked = true;
                    this.ChkAppliquerTarification.IsEnabled = true;
                }
                

                if (this.ChkAppliquerTarification.IsChecked == true)
                {
                    // Writes the element type into the tarification during display, so it is
                    // already in place when UpdateTarification later fills the rest.
                    this.m_CurrentTarification.TypeElementTarifier = this.m_TypeElementTarifer;

                    this.ChkTarifGererParForfaitGlobal.IsChecked = this.m_CurrentTarification.EstGererParTarificationParent;

                    // Any scope value other than the two known ones falls back to the
                    // current-rental scope.
                    switch (this.m_CurrentTarification.PorteeTarification)
                    {
                        case (short)Tarificatrion2018PorteeEnum.UniquementLocationEnCours:
                            this.RadioAppliqTarificationUniquementACurrentLocation.IsChecked = true;
                            break;
                        case (short)Tarificatrion2018PorteeEnum.ForfaitGlobal:
                            this.RadioAppliqTarificationGlobal.IsChecked = true;
                            break;
                        default:
                            this.RadioAppliqTarificationUniquementACurrentLocation.IsChecked = true;
                            break;
                    }

                    // In free mode, the stored forfait is reselected in the combo, then a fresh
                    // line list is built from the tarification's lines and handed to the grid; a
                    // null or empty list gives an empty grid. The list is assigned after the combo
                    // selection, so the grid ends up showing the tarification's own lines.
                    if (this.m_CurrentTarification.ModeTarification == (short)Tarification2018ModeEnum.TarificationLibre)
                    {
                        this.RadioTarifLibre.IsChecked = true;

                        if (m_CurrentForfait2018_Cbo != null && m_CurrentForfait2018_Cbo.IdForfait > 0)
                        {
                            this.CboForfait2018_1.SelectForfait2018ById(m_CurrentForfait2018_Cbo.IdForfait);
                        }

                        galrarix.soltetia.CoreStd.Forfait2018LigneList lignes = new Forfait2018LigneList();

                        if (m_CurrentTarification.TarificationLignes != null && m_CurrentTarification.TarificationLignes.Count > 0)
                        {
                            galrarix.soltetia.CoreStd.Forfait2018Ligne ligneF;

                            foreach (galrarix.soltetia.CoreStd.Tarification2018Ligne ligneT in m_CurrentTarification.TarificationLignes)
                            {
                                ligneF = m_helperTarification2018.ConvertiTarificationLigneToForfaitLigne(ligneT);

                                lignes.Add(ligneF);
                            }
                        }

                        this.CtrlForfait2018LigneGrid1.CurrentForfaitLigneList = lignes;
                        this.CtrlForfait2018LigneGrid1.ShowLigneForfait();
                    }
                    else
                    {
                        // The mode radios are checked before any amount is written, because their
                        // Checked handlers empty boxes: the formula handler empties both forfait
                        // boxes, and the daily handler empties its own. Writing the amounts first
                        // would see them wiped. A mode with no matching case, such as
                        // TarificationAutoParFormule, falls to the formula total by default.
                        switch (m_CurrentTarification.ModeTarification)
                        {
                            case (short)Tarification2018ModeEnum.TarificationAutoForfait:
                                this.RadioTarifCalculerParSoft.IsChecked = true;
                                this.RadioTotalCalculerForfait.IsChecked = true;
                                break;
                            case (short)Tarification2018ModeEnum.TarificationAutoForfaitJournalier:
                                this.RadioTarifCalculerParSoft.IsChecked = true;
                                this.RadioTotalCalculerForfaitJour.IsChecked = true;
                                break;
                            case (short)Tarification2018ModeEnum.TarificationAutoLLD:
                                this.RadioTarifCalculerParSoft.IsChecked = true;
                                this.RadioTotalCalculerLLD.IsChecked = true;
                                break;
                            case (short)Tarification2018ModeEnum.TarificationLibre:
                                // Déja traiter un dessus
                                break;
                            default:
                                this.RadioTarifCalculerParSoft.IsChecked = true;
                                this.RadioTotalCalculerFormule.IsChecked = true;
                                break;
                        }

                        // The amount fields below follow one rule. A value above zero is shown
                        // with the precision chosen by LimiteA2Decimal; anything else leaves the
                        // box empty, which the matching Get method reads back as 0, so a stored 0
                        // round-trips as 0.
                        if (this.m_CurrentTarification.TarificationLocationAuto != null)
                        {
                            if (this.m_CurrentTarification.TarificationLocationAuto.FrequenceTarifBase > 0)
                            {
                                this.CboFrequenceTarification1.SelectFrequenceTarificationById(this.m_CurrentTarification.TarificationLocationAuto.FrequenceTarifBase);
                            }

                            // A fixed base shows its HT rate and checks RadioTarifBaseFixe. A
                            // fiche-article base empties the rate box and reselects the stored
                            // frequency and tariff type, each only when above zero, so otherwise
                            // the PerformLoad defaults remain.
                            if (this.m_CurrentTarification.TarificationLocationAuto.TypeTarifBase == (short)EnumTypeTarifBase.TarifUniqueFixeParItem) // Fixe
                            {

                                if (m_AppContext.LimiteA2Decimal)
                                    this.TxtTarifBase.Text = this.m_CurrentTarification.TarificationLocationAuto.TarifBaseHT.ToString("0.00");
                                else
                                    this.TxtTarifBase.Text = this.m_CurrentTarification.TarificationLocationAuto.TarifBaseHT.ToString("0.0000");

                                this.RadioTarifBaseFixe.IsChecked = true;

                            }
                            else if (this.m_CurrentTarification.TarificationLocationAuto.TypeTarifBase == (short)EnumTypeTarifBase.TarifRenseignerDansFicheItem)// Fiche Article
                            {

                                this.TxtTarifBase.Text = "";

                                // Checking this radio runs its handler, which enables both combos
                                // and empties the rate box that was already emptied just above.
                                this.RadioTarifBaseFicheArticle.IsChecked = true;

                                if (this.m_CurrentTarification.TarificationLocationAuto.FrequenceTarifBase > 0)
                                {
                                    this.CboFrequenceTarification1.SelectFrequenceTarificationById(this.m_CurrentTarification.TarificationLocationAuto.FrequenceTarifBase);
                                }

                                if (this.m_CurrentTarification.TarificationLocationAuto.NumTarifABC > 0)
                                {
                                    this.CboTypeTarif1.SelectTypeTarifById(this.m_CurrentTarification.TarificationLocationAuto.NumTarifABC);
                                }
                            }

                            if (this.m_CurrentTarification.TarificationLocationAuto.TotalFixeHT > 0)
                            {
                                if (m_AppContext.LimiteA2Decimal)
                                    this.TxtTarifForfait.Text = this.m_CurrentTarification.TarificationLocationAuto.TotalFixeHT.ToString("0.00");
                                else
                                    this.TxtTarifForfait.Text = this.m_CurrentTarification.TarificationLocationAuto.TotalFixeHT.ToString("0.0000");
                            }
                            else
                            {
                                this.TxtTarifForfait.Text = "";
                            }

                            if (this.m_CurrentTarification.TarificationLocationAuto.TotalFixeJournalierHT > 0)
                            {
                                if (m_AppContext.LimiteA2Decimal)
                                    this.TxtTarifForfaitJournalier.Text = this.m_CurrentTarification.TarificationLocationAuto.TotalFixeJournalierHT.ToString("0.00");
                                else
                                    this.TxtTarifForfaitJournalier.Text = this.m_CurrentTarification.TarificationLocationAuto.TotalFixeJournalierHT.ToString("0.0000");
                            }
                            else
                            {
                                this.TxtTarifForfaitJournalier.Text = "";
                            }

                            if (this.m_CurrentTarification.TarificationLocationAuto.PourcentageReduction > 0)
                            {
                                if (m_AppContext.LimiteA2Decimal)
                                    this.TxtpourcentageReduc.Text = this.m_CurrentTarification.TarificationLocationAuto.PourcentageReduction.ToString("0.00");
                                else
                                    this.TxtpourcentageReduc.Text = this.m_CurrentTarification.TarificationLocationAuto.PourcentageReduction.ToString("0.0000");
                            }
                            else
                            {
                                this.TxtpourcentageReduc.Text = "";
                            }

                            // VAT is always shown with two decimals, whatever LimiteA2Decimal
                            // says.
                            if (this.m_CurrentTarification.TarificationLocationAuto.TauxTVA > 0)
                            {
                                this.TxtTauxTVA.Text = this.m_CurrentTarification.TarificationLocationAuto.TauxTVA.ToString("0.00");
                            }
                            else
                            {
                                this.TxtTauxTVA.Text = "";
                            }
                            // Set before the rate box is filled. When true, its Checked handler
                            // empties and disables TxtTauxAssurance, and the next block also
                            // leaves the box empty.
                            ChkUseAssuranceFicheItem.IsChecked = m_CurrentTarification.TarificationLocationAuto.UseAssuranceDefinieInFicheItem;

                            this.TxtRemarque.Text = this.m_CurrentTarification.TarificationLocationAuto.Remarque;

                            // The insurance rate is shown only when it is above zero and is not
                            // taken from the item sheet.
                            if (this.m_CurrentTarification.TarificationLocationAuto.TauxAssurance > 0 && !m_CurrentTarification.TarificationLocationAuto.UseAssuranceDefinieInFicheItem)
                            {
                                if (m_AppContext.LimiteA2Decimal)
                                    this.TxtTauxAssurance.Text = this.m_CurrentTarification.TarificationLocationAuto.TauxAssurance.ToString("0.00");
                                else
                                    this.TxtTauxAssurance.Text = this.m_CurrentTarification.TarificationLocationAuto.TauxAssurance.ToString("0.0000");
                            }
                            else
                            {
                                this.TxtTauxAssurance.Text = "";
                            }


                            // The TarificationMatTP and TarificationImmo blocks are filled only
                            // when their objects exist. When one is null, its boxes and checkboxes
                            // keep whatever they held before this call.
                            if (this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique != null)
                            {
                                if (this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationMatTP != null)
                                {
                                    if (this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationMatTP.FraisMiseEnService > 0)
                                    {
                                        if (m_AppContext.LimiteA2Decimal)
                                            this.TxtFraisMiseEnService.Text = this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationMatTP.FraisMiseEnService.ToString("0.00");
                                        else
                                            this.TxtFraisMiseEnService.Text = this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationMatTP.FraisMiseEnService.ToString("0.0000");
                                    }
                                    else
                                    {
                                        this.TxtFraisMiseEnService.Text = "";
                                    }

                                    if (this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationMatTP.FraisNettoyage > 0)
                                    {
                                        if (m_AppContext.LimiteA2Decimal)
                                            this.TxtFraisNettoyage.Text = this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationMatTP.FraisNettoyage.ToString("0.00");
                                        else
                                            this.TxtFraisNettoyage.Text = this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationMatTP.FraisNettoyage.ToString("0.0000");
                                    }
                                    else
                                    {
                                        this.TxtFraisNettoyage.Text = "";
                                    }

                                    if (this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationMatTP.FraisCarburant > 0)
                                    {
                                        if (m_AppContext.LimiteA2Decimal)
                                            this.TxtFraisCarburant.Text = this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationMatTP.FraisCarburant.ToString("0.00");
                                        else
                                            this.TxtFraisCarburant.Text = this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationMatTP.FraisCarburant.ToString("0.0000");
                                    }
                                    else
                                    {
                                        this.TxtFraisCarburant.Text = "";
                                    }

                                    if (this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationMatTP.FraisReparation > 0)
                                    {
                                        if (m_AppContext.LimiteA2Decimal)
                                            this.TxtFraisReparation.Text = this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationMatTP.FraisReparation.ToString("0.00");
                                        else
                                            this.TxtFraisReparation.Text = this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationMatTP.FraisReparation.ToString("0.0000");
                                    }
                                    else
                                    {
                                        this.TxtFraisReparation.Text = "";
                                    }

                                    if (this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationMatTP.FraisDivers > 0)
                                    {
                                        if (m_AppContext.LimiteA2Decimal)
                                            this.TxtFraistDivers.Text = this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationMatTP.FraisDivers.ToString("0.00");
                                        else
                                            this.TxtFraistDivers.Text = this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationMatTP.FraisDivers.ToString("0.0000");
                                    }
                                    else
                                    {
                                        this.TxtFraistDivers.Text = "";
                                    }
                                }

                                if (this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo != null)
                                {
                                    if (this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.MontantLoisir > 0)
                                    {
                                        if (m_AppContext.LimiteA2Decimal)
                                            this.TxtMontantLoisir.Text = this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.MontantLoisir.ToString("0.00");
                                        else
                                            this.TxtMontantLoisir.Text = this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.MontantLoisir.ToString("0.0000");
                                    }
                                    else
                                    {
                                        this.TxtMontantLoisir.Text = "";
                                    }


                                    if (this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.MontantTel > 0)
                                    {

                                        if (m_AppContext.LimiteA2Decimal)
                                            this.TxtMontantTel.Text = this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.MontantTel.ToString("0.00");
                                        else
                                            this.TxtMontantTel.Text = this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.MontantTel.ToString("0.0000");
                                    }
                                    else
                                    {
                                        this.TxtMontantTel.Text = "";
                                    }


                                    // Counts are shown as whole numbers without decimals, unlike
                                    // the amounts above.
                                    if (this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.NombrePersTaxeSejour > 0)
                                    {
                                        this.TxtNbTaxeSejour.Text = this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.NombrePersTaxeSejour.ToString("0");
                                    }
                                    else
                                    {
                                        this.TxtNbTaxeSejour.Text = "";
                                    }

                                    if (this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.NombreAnimaux > 0)
                                    {
                                        this.TxtNbAnimaux.Text = Convert.ToString(this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.NombreAnimaux);
                                    }
                                    else
                                    {
                                        this.TxtNbAnimaux.Text = "";
                                    }


                                    if (this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.NombreAdultSupp > 0)
                                    {
                                        this.TxtNbAdulteSup.Text = Convert.ToString(this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.NombreAdultSupp);
                                    }
                                    else
                                    {
                                        this.TxtNbAdulteSup.Text = "";
                                    }


                                    if (this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.NombreEnfantSupp > 0)
                                    {
                                        this.TxtNbEnfantSup.Text = Convert.ToString(this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.NombreEnfantSupp);
                                    }
                                    else
                                    {
                                        this.TxtNbEnfantSup.Text = "";
                                    }


                                    if (this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.NombreRepasMatin > 0)
                                    {
                                        this.TxtNbPetitDej.Text = Convert.ToString(this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.NombreRepasMatin);
                                    }
                                    else
                                    {
                                        this.TxtNbPetitDej.Text = "";
                                    }


                                    if (this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.NombreRepasMidi > 0)
                                    {
                                        this.TxtNbDej.Text = Convert.ToString(this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.NombreRepasMidi);
                                    }
                                    else
                                    {
                                        this.TxtNbDej.Text = "";
                                    }

                                    if (this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.NombreRepasSoir > 0)
                                    {
                                        this.TxtNbDinner.Text = Convert.ToString(this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.NombreRepasSoir);
                                    }
                                    else
                                    {
                                        this.TxtNbDinner.Text = "";
                                    }


                                    // The checkboxes take their flags directly, true or false, so
                                    // each display fully resets them.
                                    this.ChkHonoraireAgence.IsChecked = this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.AppliquerHonoraireAgence;

                                    this.ChkMenageJournalier.IsChecked = this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.AppliquerMenageJournalier;
                                    this.ChkNettoyageFinSejour.IsChecked = this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.AppliquerNettoyageFinSejour;
                                    this.ChkLinge.IsChecked = this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.AppliquerFournitureLinge;
                                    this.ChkDraps.IsChecked = this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.AppliquerFournitureDrap;
                                    this.ChkVaisselle.IsChecked = this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.AppliquerFournitureVaisselle;

                                    this.ChkElectricite.IsChecked = this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.AppliquerElec;
                                    this.ChkChauffage.IsChecked = this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.AppliquerChauffage;
                                    this.ChkEau.IsChecked = this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.AppliquerEau;
                                    this.ChkGaz.IsChecked = this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.AppliquerGaz;

                                    this.ChkOrdinateur.IsChecked = this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.AppliquerFournitureOrdi;
                                    this.ChkWifi.IsChecked = this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.AppliquerWifi;
                                    this.ChkInternet.IsChecked = this.m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.AppliquerInternet;
                                }
                            }
                        }
                    }

                }
            }
        }

        /// <summary>
        /// Copies the controls back into CurrentTarification. It should follow a successful
        /// CheckValues, because the Get methods parse the boxes. Afterwards both
        /// CurrentTarification and CurrentMasterTarification are null when ChkAppliquerTarification
        /// is unchecked or the tarification is managed by its parent; otherwise they hold the
        /// edited objects.
        /// </summary>
        public void UpdateTarification()
        {
            if (this.ChkAppliquerTarification.IsChecked == true)
            {
                if (m_CurrentTarification == null)
                {
                    m_CurrentTarification = new Tarification2018();
                    
                }

                if (m_CurrentMasterTarification == null)
                {
                    m_CurrentMasterTarification = new MasterTarification();
                    
                }

                // IdEvt follows the location's event, or is 0 when there is no location or its
                // event id is not above zero.
                if (m_CurrentLocation != null && m_CurrentLocation.IdEvenement > 0)
                    m_CurrentTarification.IdEvt = m_CurrentLocation.IdEvenement;
                else
                    m_CurrentTarification.IdEvt = 0;

                // With a global tarification, this one is either that global master (scope
                // ForfaitGlobal, not parent-managed) or a child managed by it. For example, global
                // id 12 with this id 15 sets EstGererParTarificationParent to true, so the branch
                // below is skipped and both objects become null. With global id 0, the flags keep
                // whatever the tarification already held.
                if (this._IdTarificationGlobaleInMasterLoc > 0)
                {
                    if (m_CurrentTarification.IdTarification2018 == _IdTarificationGlobaleInMasterLoc)
                    {
                        m_CurrentTarification.EstGererParTarificationParent = false;
                        m_CurrentTarification.PorteeTarification = (short)Tarificatrion2018PorteeEnum.ForfaitGlobal;
                        m_CurrentTarification.EstTarificationMaitre = true;
                    }
                    else
                    {
                        m_CurrentTarification.EstGererParTarificationParent = true;
                        m_CurrentTarification.PorteeTarification = (short)Tarificatrion2018PorteeEnum.UniquementLocationEnCours;
                        m_CurrentTarification.EstTarificationMaitre = false;
                    }
                }


                if (m_CurrentTarification.EstGererParTarificationParent != true)
                {
                    // Software-computed mode. The scope is set to the current rental even when the
                    // block above chose ForfaitGlobal for the global tarification;
                    // EstTarificationMaitre stays as set above.
                    if (this.RadioTarifCalculerParSoft.IsChecked == true)
                    {
                        m_CurrentTarification.PorteeTarification = (short)Tarificatrion2018PorteeEnum.UniquementLocationEnCours;

                        m_CurrentTarification.EstGererParTarificationParent = false;
                        
                        // Creates the auto-pricing objects on demand, so the assignments below
                        // always have a target.
                        if (m_CurrentTarification.TarificationLocationAuto == null)
                        {
                            m_CurrentTarification.TarificationLocationAuto = new galrarix.soltetia.CoreStd.Tarification();
                        }

                        if (m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique == null)
                        {
                            m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique = new galrarix.soltetia.CoreStd.TarificationSpecifique();
                        }


                        // Each total mode stores its own amount and resets the others, so
                        // afterwards only the chosen mode's figures are non-zero. For example,
                        // with the fixed total, TotalFixeHT takes the value read from
                        // TxtTarifForfait, while the daily total, formula total, base rate,
                        // frequency and NumTarifABC are all 0. If no total radio is checked,
                        // ModeTarification and TypeTotal keep their previous values.
                        if (this.RadioTotalCalculerForfait.IsChecked == true)
                        {
                            m_CurrentTarification.ModeTarification = (short)Tarification2018ModeEnum.TarificationAutoForfait;

                            m_CurrentTarification.TarificationLocationAuto.TypeTotal = (short)EnumTypeTotalTarification.TotalFixe;
                            m_CurrentTarification.TarificationLocationAuto.TotalFixeHT = GetTarif_Forfait();

                            m_CurrentTarification.TarificationLocationAuto.TotalFixeJournalierHT = 0;

                            m_CurrentTarification.TarificationLocationAuto.TotalCalculerParFormule = 0;
                            m_CurrentTarification.TarificationLocationAuto.Formule = string.Empty;

                            m_CurrentTarification.TarificationLocationAuto.TarifBaseHT = 0;
                            m_CurrentTarification.TarificationLocationAuto.FrequenceTarifBase = 0;
                            m_CurrentTarification.TarificationLocationAuto.NumTarifABC = 0;
                        }
                        else if (this.RadioTotalCalculerForfaitJour.IsChecked == true)
                        {
                            m_CurrentTarification.ModeTarification = (short)Tarification2018ModeEnum.TarificationAutoForfaitJournalier;

                            m_CurrentTarification.TarificationLocationAuto.TypeTotal = (short)EnumTypeTotalTarification.TotalFixeJournalier;
                            m_CurrentTarification.TarificationLocationAuto.TotalFixeHT = 0;
                            m_CurrentTarification.TarificationLocationAuto.TotalFixeJournalierHT = GetTarif_ForfaitJournalier();

                            m_CurrentTarification.TarificationLocationAuto.TotalCalculerParFormule = 0;
                            m_CurrentTarification.TarificationLocationAuto.Formule = string.Empty;

                            m_CurrentTarification.TarificationLocationAuto.TarifBaseHT = 0;
                            m_CurrentTarification.TarificationLocationAuto.FrequenceTarifBase = 0;
                            m_CurrentTarification.TarificationLocationAuto.NumTarifABC = 0;
                        }
                        else if (this.RadioTotalCalculerFormule.IsChecked == true)
                        {
                            m_CurrentTarification.ModeTarification = (short)Tarification2018ModeEnum.TarificationAutoParFormule;

                            m_CurrentTarification.TarificationLocationAuto.TypeTotal = (short)EnumTypeTotalTarification.TotalCalculerParFormule;
                            m_CurrentTarification.TarificationLocationAuto.TotalFixeHT = 0;
                            m_CurrentTarification.TarificationLocationAuto.TotalFixeJournalierHT = 0;
                            m_CurrentTarification.TarificationLocationAuto.TotalCalculerParFormule = 0;
                            m_CurrentTarification.TarificationLocationAuto.Formule = string.Empty;

                            // A fixed base is stored as a daily rate with no tariff type. A
                            // fiche-article base stores no rate, only the frequency and tariff
                            // type from the combos, and keeps the previous value of either when
                            // its combo has no selection.
                            if (this.RadioTarifBaseFixe.IsChecked == true)
                            {
                                m_CurrentTarification.TarificationLocationAuto.TypeTarifBase = (short)EnumTypeTarifBase.TarifUniqueFixeParItem;

                                m_CurrentTarification.TarificationLocationAuto.FrequenceTarifBase = (short)FrequenceTarificationEnum.Jour;
                                m_CurrentTarification.TarificationLocationAuto.NumTarifABC = 0;

                                m_CurrentTarification.TarificationLocationAuto.TarifBaseHT = GetTarif_TarifBase();
                            }
                            else
                            {
                                m_CurrentTarification.TarificationLocationAuto.TypeTarifBase = (short)EnumTypeTarifBase.TarifRenseignerDansFicheItem;
                                m_CurrentTarification.TarificationLocationAuto.TarifBaseHT = 0;

                                if (this.CboFrequenceTarification1.SelectedFrequenceTarification != null)
                                {
                                    // The combo's id is stored as is; when CheckValues has passed,
                                    // CheckTarifBase has already required it to be above zero in
                                    // this mode.
                                    m_CurrentTarification.TarificationLocationAuto.FrequenceTarifBase = this.CboFrequenceTarification1.SelectedFrequenceTarification.id;
                                }

                                if (this.CboTypeTarif1.SelectedTypeTarif != null)
                                {
                                    m_CurrentTarification.TarificationLocationAuto.NumTarifABC = this.CboTypeTarif1.SelectedTypeTarif.id;
                                }
                            }

                        }
                        else if (RadioTotalCalculerLLD.IsChecked == true)
                        {
                            m_CurrentTarification.ModeTarification = (short)Tarification2018ModeEnum.TarificationAutoLLD;

                            m_CurrentTarification.TarificationLocationAuto.TypeTotal = (short)EnumTypeTotalTarification.Total_LLD;
                            m_CurrentTarification.TarificationLocationAuto.TotalFixeHT = 0;
                            m_CurrentTarification.TarificationLocationAuto.TotalFixeJournalierHT = 0;
                            m_CurrentTarification.TarificationLocationAuto.TotalCalculerParFormule = 0;
                            m_CurrentTarification.TarificationLocationAuto.Formule = string.Empty;

                            m_CurrentTarification.TarificationLocationAuto.TarifBaseHT = 0;
                            m_CurrentTarification.TarificationLocationAuto.FrequenceTarifBase = 0;
                            m_CurrentTarification.TarificationLocationAuto.NumTarifABC = 0;
                        }

                        // These shared settings are stored whatever total mode is chosen, and
                        // boxes left empty save as 0.
                        m_CurrentTarification.TarificationLocationAuto.PourcentageReduction = GetPourcentageReduc();
                        m_CurrentTarification.TarificationLocationAuto.TauxAssurance = GetTauxAssurance();
                        m_CurrentTarification.TarificationLocationAuto.TauxTVA = GetTauxTVA();
                        m_CurrentTarification.TarificationLocationAuto.UseAssuranceDefinieInFicheItem = ChkUseAssuranceFicheItem.IsChecked.Value;

                        m_CurrentTarification.TarificationLocationAuto.Remarque = this.TxtRemarque.Text;

                        m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationMatTP.FraisCarburant = this.GetTarif_FraisCarburant();
                        m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationMatTP.FraisDivers = this.GetTarif_FraistDivers();
                        m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationMatTP.FraisMiseEnService = this.GetTarif_FraisMiseEnService();
                        m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationMatTP.FraisNettoyage = this.GetTarif_FraisNettoyage();
                        m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationMatTP.FraisReparation = this.GetTarif_FraisReparation();

                        m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.AppliquerChauffage = ChkChauffage.IsChecked.Value;
                        m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.AppliquerEau = ChkEau.IsChecked.Value;
                        m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.AppliquerElec = ChkElectricite.IsChecked.Value;
                        m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.AppliquerFournitureDrap = ChkDraps.IsChecked.Value;
                        m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.AppliquerFournitureLinge = ChkLinge.IsChecked.Value;
                        m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.AppliquerFournitureOrdi = ChkOrdinateur.IsChecked.Value;
                        m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.AppliquerFournitureVaisselle = ChkVaisselle.IsChecked.Value;
                        m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.AppliquerGaz = ChkGaz.IsChecked.Value;

                        m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.AppliquerHonoraireAgence = ChkHonoraireAgence.IsChecked.Value;
                        m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.AppliquerInternet = ChkInternet.IsChecked.Value;
                        m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.AppliquerMenageJournalier = ChkMenageJournalier.IsChecked.Value;
                        m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.AppliquerNettoyageFinSejour = ChkNettoyageFinSejour.IsChecked.Value;
                        m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.AppliquerWifi = ChkWifi.IsChecked.Value;

                        m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.MontantLoisir = this.GetTarif_MontantLoisir();
                        m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.MontantTel = this.GetTarif_MontantTel();
                        
                        // The count getters return Int32, narrowed to short here; a count entered
                        // as "3,8" is stored as 3 because the getter truncates the decimal it
                        // reads.
                        m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.NombrePersTaxeSejour = (short)this.GetNbTaxeSejour();
                        m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.NombreAdultSupp = (short)this.GetNbAdulteSup();
                        m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.NombreEnfantSupp = (short)this.GetNbEnfantSup();
                        m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.NombreAnimaux = (short)this.GetNbAnimaux();
                        m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.NombreRepasMatin = (short)this.GetNbPetitDejeuner();
                        m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.NombreRepasMidi = (short)this.GetNbDejeuner();
                        m_CurrentTarification.TarificationLocationAuto.TarificationSpecifique.TarificationImmo.NombreRepasSoir = (short)this.GetNbDinner();

                        // Auto pricing carries no forfait: the forfait id is reset, and any free
                        // lines left from an earlier free-mode save are removed.
                        m_CurrentTarification.IdForfait2018_Cbo = 0;

                        m_CurrentTarification.TarificationLignes.Clear();
                    }
                    else
                    {
                        // Tarif Libre

                        m_CurrentTarification.ModeTarification = (short)Tarification2018ModeEnum.TarificationLibre;

                        // Without linked rentals, free pricing always applies to the current
                        // rental only, and the radio is forced to match. With linked rentals,
                        // parent management comes from the checkbox and the scope from the two
                        // radios; if neither radio is checked, the scope and master flag keep
                        // their earlier values.
                        if (m_AppContext.UseLocationLiee == false)
                        {
                            RadioAppliqTarificationUniquementACurrentLocation.IsChecked = true;

                            m_CurrentTarification.EstTarificationMaitre = false;
                            m_CurrentTarification.PorteeTarification = (short)Tarificatrion2018PorteeEnum.UniquementLocationEnCours;
                            m_CurrentTarification.EstGererParTarificationParent = false;
                        }
                        else
                        {
                            m_CurrentTarification.EstGererParTarificationParent = (bool)this.ChkTarifGererParForfaitGlobal.IsChecked;

                            if (this.RadioAppliqTarificationUniquementACurrentLocation.IsChecked == true)
                            {
                                m_CurrentTarification.PorteeTarification = (short)Tarificatrion2018PorteeEnum.UniquementLocationEnCours;
                                m_CurrentTarification.EstTarificationMaitre = false;
                            }
                            else if (this.RadioAppliqTarificationGlobal.IsChecked == true)
                            {

                                m_CurrentTarification.PorteeTarification = (short)Tarificatrion2018PorteeEnum.ForfaitGlobal;
                                m_CurrentTarification.EstTarificationMaitre = true;
                            }
                        }



                        // Free mode drops the auto-pricing object entirely, so switching from auto
                        // to free discards its stored rates and extras.
                        m_CurrentTarification.TarificationLocationAuto = null;

                        // Only a selection with an IdForfait above zero is kept; the empty element
                        // of the combo stores 0.
                        if (this.CboForfait2018_1.SelectedForfait2018 != null && this.CboForfait2018_1.SelectedForfait2018.IdForfait > 0)
                        {
                            m_CurrentTarification.IdForfait2018_Cbo = this.CboForfait2018_1.SelectedForfait2018.IdForfait;
                        }
                        else
                        {
                            m_CurrentTarification.IdForfait2018_Cbo = 0;
                        }


                        // The line list is created if missing and cleared before the refill, so
                        // lines are replaced rather than appended: three stored lines and two grid
                        // lines leave two.
                        if (m_CurrentTarification.TarificationLignes == null)
                        {
                            m_CurrentTarification.TarificationLignes = new Tarification2018LigneList();
                        }
                        m_CurrentTarification.TarificationLignes.Clear();
                        

                        // The grid is told to update its lines before they are read; each forfait
                        // line is then converted into a tarification line in grid order.
                        this.CtrlForfait2018LigneGrid1.UpdateLigneForfait();

                        galrarix.soltetia.CoreStd.Forfait2018LigneList lignes = this.CtrlForfait2018LigneGrid1.GetLignesForfait();

                        if (lignes != null && lignes.Count > 0)
                        {
                            galrarix.soltetia.CoreStd.Tarification2018Ligne ligneT;

                            foreach (galrarix.soltetia.CoreStd.Forfait2018Ligne ligneF in lignes)
                            {
                                ligneT = this.m_helperTarification2018.ConvertiForfaitLigneToTarificationLigne(ligneF);

                                this.m_CurrentTarification.TarificationLignes.Add(ligneT);
                            }
                        }

                        // Totals are taken from the grid rather than summed from the converted
                        // lines.
                        m_CurrentTarification.TotalHT = this.CtrlForfait2018LigneGrid1.GetTotal_HT();
                        m_CurrentTarification.TotalTTC = this.CtrlForfait2018LigneGrid1.GetTotal_TTC();
                    }
                }
                else
                {
                    // Managed by its parent: nothing is kept for this rental's own tarification.
                    m_CurrentTarification = null;
                    m_CurrentMasterTarification = null;
                }
            }
            else
            {
                m_CurrentTarification = null;
                m_CurrentMasterTarification = null;
            }
        }


        /// <summary>
        /// Like every Get method below, this rewrites the box's dot to a comma and parses it with
        /// the comma as the decimal separator whatever the culture. Empty text reads as 0. Text
        /// that would fail CheckFormatTarif makes the parse throw FormatException, so these methods
        /// must only run after CheckValues has returned true.
        /// </summary>
        public decimal GetTarif_TarifBase()
        {
            // UpdateTarification calls this only for the formula total with a fixed base; a
            // fiche-article base stores 0 without reading the box.
            if (this.TxtTarifBase.Text != "")
            {
                this.TxtTarifBase.Text = this.TxtTarifBase.Text.Replace(".", ",");

                return CustomFonctionHelper.GetDecimalValue_FromString(this.TxtTarifBase.Text);
            }

            return 0;
        }

        public decimal GetTarif_Forfait()
        {
            // UpdateTarification calls this only in the fixed-total mode; the other modes store 0
            // without reading the box.
            if (this.TxtTarifForfait.Text != "")
            {
                this.TxtTarifForfait.Text = this.TxtTarifForfait.Text.Replace(".", ",");

                return CustomFonctionHelper.GetDecimalValue_FromString(this.TxtTarifForfait.Text);
            }

            return 0;
        }

        public decimal GetTarif_ForfaitJournalier()
        {
            // Read only in the daily fixed-total mode; that mode's Checked handler empties the
            // box, so it reads 0 until an amount is typed or ShowTarification writes one.
            if (this.TxtTarifForfaitJournalier.Text != "")
            {
                this.TxtTarifForfaitJournalier.Text = this.TxtTarifForfaitJournalier.Text.Replace(".", ",");

                return CustomFonctionHelper.GetDecimalValue_FromString(this.TxtTarifForfaitJournalier.Text);
            }

            return 0;
        }

        public decimal GetPourcentageReduc()
        {
            if (this.TxtpourcentageReduc.Text != "")
            {
                this.TxtpourcentageReduc.Text = this.TxtpourcentageReduc.Text.Replace(".", ",");

                return CustomFonctionHelper.GetDecimalValue_FromString(this.TxtpourcentageReduc.Text);
            }

            return 0;
        }

        public decimal GetTauxTVA()
        {
            // With the PerformLoad default, "20.00" is rewritten as "20,00" in the box before
            // being read.
            if (this.TxtTauxTVA.Text != "")
            {
                this.TxtTauxTVA.Text = this.TxtTauxTVA.Text.Replace(".", ",");

                return CustomFonctionHelper.GetDecimalValue_FromString(this.TxtTauxTVA.Text);
            }

            return 0;
        }

        public decimal GetTauxAssurance()
        {
            // Returns 0 when ChkUseAssuranceFicheItem is checked, because its handler has emptied
            // this box.
            if (this.TxtTauxAssurance.Text != "")
            {
                this.TxtTauxAssurance.Text = this.TxtTauxAssurance.Text.Replace(".", ",");

                return CustomFonctionHelper.GetDecimalValue_FromString(this.TxtTauxAssurance.Text);
            }

            return 0;
        }

        public decimal GetTarif_FraisMiseEnService()
        {
            if (this.TxtFraisMiseEnService.Text != "")
            {
                this.TxtFraisMiseEnService.Text = this.TxtFraisMiseEnService.Text.Replace(".", ",");

                return CustomFonctionHelper.GetDecimalValue_FromString(this.TxtFraisMiseEnService.Text);
            }

            return 0;
        }

        public decimal GetTarif_FraisNettoyage()
        {
            if (this.TxtFraisNettoyage.Text != "")
            {
                this.TxtFraisNettoyage.Text = this.TxtFraisNettoyage.Text.Replace(".", ",");

                return CustomFonctionHelper.GetDecimalValue_FromString(this.TxtFraisNettoyage.Text);
            }

            return 0;
        }

        public decimal GetTarif_FraisCarburant()
        {
            if (this.TxtFraisCarburant.Text != "")
            {
                this.TxtFraisCarburant.Text = this.TxtFraisCarburant.Text.Replace(".", ",");

                return CustomFonctionHelper.GetDecimalValue_FromString(this.TxtFraisCarburant.Text);
            }

            return 0;
        }

        public decimal GetTarif_FraisReparation()
        {
            if (this.TxtFraisReparation.Text != "")
            {
                this.TxtFraisReparation.Text = this.TxtFraisReparation.Text.Replace(".", ",");

                return CustomFonctionHelper.GetDecimalValue_FromString(this.TxtFraisReparation.Text);
            }

            return 0;
        }

        public decimal GetTarif_FraistDivers()
        {
            if (this.TxtFraistDivers.Text != "")
            {
                this.TxtFraistDivers.Text = this.TxtFraistDivers.Text.Replace(".", ",");

                return CustomFonctionHelper.GetDecimalValue_FromString(this.TxtFraistDivers.Text);
            }

            return 0;
        }

        public decimal GetTarif_MontantLoisir()
        {
            if (this.TxtMontantLoisir.Text != "")
            {
                this.TxtMontantLoisir.Text = this.TxtMontantLoisir.Text.Replace(".", ",");

                return CustomFonctionHelper.GetDecimalValue_FromString(this.TxtMontantLoisir.Text);
            }

            return 0;
        }

        public decimal GetTarif_MontantTel()
        {
            if (this.TxtMontantTel.Text != "")
            {
                this.TxtMontantTel.Text = this.TxtMontantTel.Text.Replace(".", ",");

                return CustomFonctionHelper.GetDecimalValue_FromString(this.TxtMontantTel.Text);
            }

            return 0;
        }

        /// <summary>
        /// The decimal read is cast to Int32, which truncates toward zero: "2,7" gives 2. The other
        /// count getters below behave the same way.
        /// </summary>
        public Int32 GetNbTaxeSejour()
        {
            if (this.TxtNbTaxeSejour.Text != "")
            {
                this.TxtNbTaxeSejour.Text = this.TxtNbTaxeSejour.Text.Replace(".", ",");

                return (Int32)CustomFonctionHelper.GetDecimalValue_FromString(this.TxtNbTaxeSejour.Text);
            }

            return 0;
        }

        public Int32 GetNbAnimaux()
        {
            if (this.TxtNbAnimaux.Text != "")
            {
                this.TxtNbAnimaux.Text = this.TxtNbAnimaux.Text.Replace(".", ",");

                return (Int32)CustomFonctionHelper.GetDecimalValue_FromString(this.TxtNbAnimaux.Text);
            }

            return 0;
        }

        public Int32 GetNbAdulteSup()
        {
            if (this.TxtNbAdulteSup.Text != "")
            {
                this.TxtNbAdulteSup.Text = this.TxtNbAdulteSup.Text.Replace(".", ",");

                return (Int32)CustomFonctionHelper.GetDecimalValue_FromString(this.TxtNbAdulteSup.Text);
            }

            return 0;
        }

        public Int32 GetNbEnfantSup()
        {
            if (this.TxtNbEnfantSup.Text != "")
            {
                this.TxtNbEnfantSup.Text = this.TxtNbEnfantSup.Text.Replace(".", ",");

                return (Int32)CustomFonctionHelper.GetDecimalValue_FromString(this.TxtNbEnfantSup.Text);
            }

            return 0;
        }

        public Int32 GetNbPetitDejeuner()
        {
            if (this.TxtNbPetitDej.Text != "")
            {
                this.TxtNbPetitDej.Text = this.TxtNbPetitDej.Text.Replace(".", ",");

                return (Int32)CustomFonctionHelper.GetDecimalValue_FromString(this.TxtNbPetitDej.Text);
            }

            return 0;
        }

        public Int32 GetNbDejeuner()
        {
            if (this.TxtNbDej.Text != "")
            {
                this.TxtNbDej.Text = this.TxtNbDej.Text.Replace(".", ",");

                return (Int32)CustomFonctionHelper.GetDecimalValue_FromString(this.TxtNbDej.Text);
            }

            return 0;
        }

        public Int32 GetNbDinner()
        {
            if (this.TxtNbDinner.Text != "")
            {
                this.TxtNbDinner.Text = this.TxtNbDinner.Text.Replace(".", ",");

                return (Int32)CustomFonctionHelper.GetDecimalValue_FromString(this.TxtNbDinner.Text);
            }

            return 0;
        }

        /// <summary>
        /// Keeps m_CurrentForfait2018_Cbo in step with the combo. When the new forfait has an id
        /// above zero, the grid switches to it and reloads its lines, replacing what it showed;
        /// choosing an entry without such an id updates the field but leaves the grid as it was.
        /// </summary>
        private void CtrlCboForfait2018_1_Forfait2018Selected(object sender, EventArgs e)
        {
            m_CurrentForfait2018_Cbo = this.CboForfait2018_1.SelectedForfait2018;

            if (this.m_CurrentForfait2018_Cbo != null && m_CurrentForfait2018_Cbo.IdForfait > 0)
            {
                this.CtrlForfait2018LigneGrid1.IdForfait = m_CurrentForfait2018_Cbo.IdForfait;

                this.CtrlForfait2018LigneGrid1.ShowLigneForfait();
            }
        }
        private void ChkTarifGererParForfaitGlobal_Checked(object sender, RoutedEventArgs e)
        {
        }

        private void ChkTarifGererParForfaitGlobal_Unchecked(object sender, RoutedEventArgs e)
        {
        }

        /// <summary>
        /// Clicking a tab header checks the matching mode radio, and that radio's Checked handler
        /// selects the tab, so tab and radio stay in agreement whichever one the user clicks. The
        /// type test ignores events raised with any other sender.
        /// </summary>
        private void TabItem_TarifLibre_MouseLeftButtonUp(object sender, MouseButtonEventArgs e)
        {
            if (sender is TabItem)
            {
                this.RadioTarifLibre.IsChecked = true;
            }
        }

        private void TabItem_TarifAuto_MouseLeftButtonUp(object sender, MouseButtonEventArgs e)
        {
            if (sender is TabItem)
            {
                this.RadioTarifCalculerParSoft.IsChecked = true;
            }
        }

        /// <summary>
        /// Selects the tab only once construction is over; checking the radio from ShowTarification
        /// therefore also brings the auto tab forward.
        /// </summary>
        private void radioTarifCalculerParSoft_Checked(object sender, RoutedEventArgs e)
        {
            if (this.RadioTarifCalculerParSoft.IsChecked == true)
            {
                if (m_EstCharger == true)
                {
                    this.TabItem_TarifAuto.IsSelected = true;
                }
            }
        }

        /// <summary>
        /// Mirror of the auto-mode handler: checking the free-mode radio after construction brings
        /// the free-pricing tab forward.
        /// </summary>
        private void radioTarifManuelle_Checked(object sender, RoutedEventArgs e)
        {
            if (this.RadioTarifLibre.IsChecked == true)
            {
                if (m_EstCharger == true)
                {
                    this.TabItem_TarifLibre.IsSelected = true;
                }
            }
        }

        private void CboFrequenceTarification1_FrequenceTarificationSelected(object sender, EventArgs e)
        {

        }

        private void CboTypeTarif1_TypeTarifSelected(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// Editing a box removes its error mark straight away; CheckValues puts it back on the next
        /// OK if the text still fails.
        /// </summary>
        private void TxtMontantBase_TextChanged(object sender, TextChangedEventArgs e)
        {
            this.m_ErrorHelper.SetBorderRemoveErreur(this.TxtTarifBase);
        }

        private void TxtTarifForfait_TextChanged(object sender, TextChangedEventArgs e)
        {
            this.m_ErrorHelper.SetBorderRemoveErreur(this.TxtTarifForfait);
        }

        private void TxtTarifForfaitJournalier_TextChanged(object sender, TextChangedEventArgs e)
        {
            this.m_ErrorHelper.SetBorderRemoveErreur(this.TxtTarifForfaitJournalier);
        }

        private void TxtpourcentageReduc_TextChanged(object sender, TextChangedEventArgs e)
        {
            this.m_ErrorHelper.SetBorderRemoveErreur(this.TxtpourcentageReduc);
        }

        private void TxtTauxTVA_TextChanged(object sender, TextChangedEventArgs e)
        {
            this.m_ErrorHelper.SetBorderRemoveErreur(this.TxtTauxTVA);
        }

        private void TxtTauxAssurance_TextChanged(object sender, TextChangedEventArgs e)
        {
            this.m_ErrorHelper.SetBorderRemoveErreur(this.TxtTauxAssurance);
        }

        private void TxtFraisMiseEnService_TextChanged(object sender, TextChangedEventArgs e)
        {
            this.m_ErrorHelper.SetBorderRemoveErreur(this.TxtFraisMiseEnService);
        }

        private void TxtFraisNettoyage_TextChanged(object sender, TextChangedEventArgs e)
        {
            this.m_ErrorHelper.SetBorderRemoveErreur(this.TxtFraisNettoyage);
        }

        private void TxtFraisCarburant_TextChanged(object sender, TextChangedEventArgs e)
        {
            this.m_ErrorHelper.SetBorderRemoveErreur(this.TxtFraisCarburant);
        }

        private void TxtFraisReparation_TextChanged(object sender, TextChangedEventArgs e)
        {
            this.m_ErrorHelper.SetBorderRemoveErreur(this.TxtFraisReparation);
        }

        private void TxtFraistDivers_TextChanged(object sender, TextChangedEventArgs e)
        {
            this.m_ErrorHelper.SetBorderRemoveErreur(this.TxtFraistDivers);
        }

        private void TxtMontantLoisir_TextChanged(object sender, TextChangedEventArgs e)
        {
            this.m_ErrorHelper.SetBorderRemoveErreur(this.TxtMontantLoisir);
        }

        private void TxtMontantTel_TextChanged(object sender, TextChangedEventArgs e)
        {
            this.m_ErrorHelper.SetBorderRemoveErreur(this.TxtMontantTel);
        }

        private void TxtNbTaxeSejour_TextChanged(object sender, TextChangedEventArgs e)
        {
            this.m_ErrorHelper.SetBorderRemoveErreur(this.TxtNbTaxeSejour);
        }

        private void TxtNbAnimaux_TextChanged(object sender, TextChangedEventArgs e)
        {
            this.m_ErrorHelper.SetBorderRemoveErreur(this.TxtNbAnimaux);
        }

        private void TxtNbAdulteSup_TextChanged(object sender, TextChangedEventArgs e)
        {
            this.m_ErrorHelper.SetBorderRemoveErreur(this.TxtNbAdulteSup);
        }

        private void TxtNbEnfantSup_TextChanged(object sender, TextChangedEventArgs e)
        {
            this.m_ErrorHelper.SetBorderRemoveErreur(this.TxtNbEnfantSup);
        }

        private void TxtNbPetitDej_TextChanged(object sender, TextChangedEventArgs e)
        {
            this.m_ErrorHelper.SetBorderRemoveErreur(this.TxtNbPetitDej);
        }

        private void TxtNbDej_TextChanged(object sender, TextChangedEventArgs e)
        {
            this.m_ErrorHelper.SetBorderRemoveErreur(this.TxtNbDej);
        }

        private void TxtNbDinner_TextChanged(object sender, TextChangedEventArgs e)
        {
            this.m_ErrorHelper.SetBorderRemoveErreur(this.TxtNbDinner);
        }

        /// <summary>
        /// Enables the tab control and both mode radios. The Unchecked handler below disables them,
        /// which is how ShowTarification locks a tarification managed by the global forfait.
        /// </summary>
        private void ChkAppliquerTarification_Checked(object sender, RoutedEventArgs e)
        {
            if (this.m_EstCharger == true)
            {
                this.TabControl1.IsEnabled = true;
                this.RadioTarifCalculerParSoft.IsEnabled = true;
                this.RadioTarifLibre.IsEnabled = true;
            }
        }

        private void ChkAppliquerTarification_Unchecked(object sender, RoutedEventArgs e)
        {
            if (this.m_EstCharger == true)
            {
                this.TabControl1.IsEnabled = false;
                this.RadioTarifCalculerParSoft.IsEnabled = false;
                this.RadioTarifLibre.IsEnabled = false;
            }
        }

        /// <summary>
        /// Fixed base: the rate box is editable and the frequency and type combos are not, matching
        /// what CheckTarifBase requires for this choice.
        /// </summary>
        private void RadioTarifBaseFixe_Checked(object sender, RoutedEventArgs e)
        {
            if (this.m_EstCharger == true)
            {
                this.CboFrequenceTarification1.Enabled = false;
                this.CboTypeTarif1.Enabled = false;

                this.TxtTarifBase.IsEnabled = true;
            }
        }

        /// <summary>
        /// Fiche-article base: the combos become editable and the rate box is emptied and disabled,
        /// so CheckFormatTarif skips it and GetTarif_TarifBase returns 0.
        /// </summary>
        private void RadioTarifBaseFicheArticle_Checked(object sender, RoutedEventArgs e)
        {
            if (this.m_EstCharger == true)
            {
                this.CboFrequenceTarification1.Enabled = true;
                this.CboTypeTarif1.Enabled = true;
                this.TxtTarifBase.Text = string.Empty;
                this.TxtTarifBase.IsEnabled = false;
            }
        }


        /// <summary>
        /// Formula total: both forfait boxes are emptied and disabled, the base radios are
        /// re-enabled, and the base controls are set from whichever base radio is currently
        /// checked, the same way the two base handlers above set them.
        /// </summary>
        private void RadioTotalCalculerFormule_Checked(object sender, RoutedEventArgs e)
        {
            if (this.m_EstCharger == true)
            {
                lblAvertissementForfait.Text = "";
                this.RadioTarifBaseFicheArticle.IsEnabled = true;
                this.RadioTarifBaseFixe.IsEnabled = true;
                this.TxtTarifForfaitJournalier.IsEnabled = false;
                this.TxtTarifForfaitJournalier.Text = string.Empty;
                this.TxtTarifForfait.IsEnabled = false;
                this.TxtTarifForfait.Text = string.Empty;


                if (this.RadioTarifBaseFicheArticle.IsChecked == true)
                {
                    this.CboFrequenceTarification1.Enabled = true;
                    this.CboTypeTarif1.Enabled = true;
                    this.TxtTarifBase.IsEnabled = false;
                    this.TxtTarifBase.Text = string.Empty;
                }
                else
                {
                    this.CboFrequenceTarification1.Enabled = false;
                    this.CboTypeTarif1.Enabled = false;
                    this.TxtTarifBase.IsEnabled = true;
                }
            }
        }

        /// <summary>
        /// Fixed total: in linked-rental mode a warning explains that the forfait is copied onto
        /// every sub-rental. The base controls are disabled and the base rate emptied, leaving only
        /// TxtTarifForfait editable; its current amount is kept.
        /// </summary>
        private void RadioTotalCalculerForfait_Checked(object sender, RoutedEventArgs e)
        {
            if (this.m_EstCharger == true)
            {
                if(this.m_AppContext != null && m_AppContext.UseLocationLiee == true)
                {
                    lblAvertissementForfait.Text = "En mode location liée, le logiciel décompose la location principale en x sous-location (une sous-location par article différent). Le forfait défini ici sera dupliqué sur chaque sous-location (pensez à adapter le montant pour obtenir le total final souhaité sur le contrat)";
                }
                else
                {
                    lblAvertissementForfait.Text = "";
                }

                this.CboFrequenceTarification1.Enabled = false;
                this.CboTypeTarif1.Enabled = false;

                this.TxtTarifBase.Text = string.Empty;
                this.TxtTarifBase.IsEnabled = false;

                this.TxtTarifForfaitJournalier.IsEnabled = false;
                this.TxtTarifForfait.IsEnabled = true;

                this.RadioTarifBaseFicheArticle.IsEnabled = false;
                this.RadioTarifBaseFixe.IsEnabled = false;
            }
        }

        /// <summary>
        /// Daily fixed total: the same layout, but only the daily box is editable, and it is
        /// emptied each time this radio is checked, so ShowTarification checks the radio before
        /// writing the stored daily amount.
        /// </summary>
        private void RadioTotalCalculerForfaitJour_Checked(object sender, RoutedEventArgs e)
        {
            if (this.m_EstCharger == true)
            {
                if(this.m_AppContext != null && this.m_AppContext.UseLocationLiee == true)
                {
                    lblAvertissementForfait.Text = "En mode location liée, le logiciel décompose la location principale en x sous-location (une sous-location par article différent). Le forfait défini ici sera dupliqué sur chaque sous-location (pensez à adapter le montant pour obtenir le total final souhaité sur le contrat)";
                }
                else
                {
                    lblAvertissementForfait.Text = "";
                }

                this.CboFrequenceTarification1.Enabled = false;
                this.CboTypeTarif1.Enabled = false;

                this.TxtTarifBase.Text = string.Empty;
                this.TxtTarifBase.IsEnabled = false;

                this.TxtTarifForfaitJournalier.IsEnabled = true;
                this.TxtTarifForfaitJournalier.Text = string.Empty;
                this.TxtTarifForfait.IsEnabled = false;

                this.RadioTarifBaseFicheArticle.IsEnabled = false;
                this.RadioTarifBaseFixe.IsEnabled = false;
            }
        }

        /// <summary>
        /// LLD: the warning is updated even before construction completes, since it sits outside
        /// the m_EstCharger test. All base and forfait inputs are emptied and disabled, leaving
        /// only the shared settings to enter for this mode.
        /// </summary>
        private void RadioTotalCalculerLLD_Checked(object sender, RoutedEventArgs e)
        {
            if(m_AppContext != null && m_AppContext.UseLocationLiee == true)
            {
                lblAvertissementForfait.Text = "En mode location liée, le logiciel décompose la location principale en x sous-location (une sous-location par article différent). La tarification LLD définie ici sera dupliquée sur chaque sous-location (pensez à adapter le montant pour obtenir le total final souhaité sur le contrat)";
            }
            else
            {
                lblAvertissementForfait.Text = "";
            }
            
            if (this.m_EstCharger == true)
            {
                this.CboFrequenceTarification1.Enabled = false;
                this.CboTypeTarif1.Enabled = false;

                this.TxtTarifBase.Text = string.Empty;
                this.TxtTarifBase.IsEnabled = false;

                this.TxtTarifForfaitJournalier.IsEnabled = false;
                this.TxtTarifForfaitJournalier.Text = string.Empty;
                this.TxtTarifForfait.IsEnabled = false;
                this.TxtTarifForfait.Text = string.Empty;

                this.RadioTarifBaseFicheArticle.IsEnabled = false;
                this.RadioTarifBaseFixe.IsEnabled = false;
            }
        }

        /// <summary>
        /// Acts on the box's current state. When checked, the rate box is emptied and disabled, so
        /// the item sheet's rate applies and GetTauxAssurance reads 0; otherwise it becomes
        /// editable.
        /// </summary>
        private void ChkUseAssuranceFicheItem_Checked(object sender, RoutedEventArgs e)
        {
            if (ChkUseAssuranceFicheItem.IsChecked == true)
            {
                TxtTauxAssurance.Text = string.Empty;
                TxtTauxAssurance.IsEnabled = false;
            }
            else
            {
                TxtTauxAssurance.IsEnabled = true;
            }
        }

        /// <summary>
        /// Unchecking makes the rate box editable again, but the rate that was emptied when the box
        /// was checked is not restored.
        /// </summary>
        private void ChkUseAssuranceFicheItem_Unchecked(object sender, RoutedEventArgs e)
        {
            if (ChkUseAssuranceFicheItem.IsChecked == true)
            {
                TxtTauxAssurance.Text = string.Empty;
                TxtTauxAssurance.IsEnabled = false;
            }
            else
            {
                TxtTauxAssurance.IsEnabled = true;
            }
        }
    }
}
