/*
 * Edits a base tariff item through many text boxes: three price grids labelled A, B and C,
 * long-term rental and insurance amounts, and a list of extra charges. Performload takes the grid
 * captions from AppContext and asks the installer service whether grids B and C may be edited,
 * then AppliqueRestrictionPro unlocks them or greys them out. ShowTarifBase copies positive values
 * from CurrentTarifBase into the boxes. CheckValues, also reached through IContainable.PerformOK,
 * matches each non-empty box against a decimal pattern and flags faulty ones. Each box's
 * TextChanged handler clears its flag. UpdateTarif reads the boxes back into CurrentTarifBase
 * through the Get methods but does not validate, so CheckValues should pass first.
 */
using System;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Text.RegularExpressions;
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.ServiceStd;


namespace galrarix.soltetia.UiLib
{

    /// <summary>
    /// gestion des tarifs de base d'une villa
    /// </summary>
    public partial class CtrlItemTarifWpf : UserControl, IContainable
    {

        /// <summary>
        /// Created once in the constructor from ServiceFactory. Only Performload uses it, to ask
        /// whether the current registration unlocks grids B and C.
        /// </summary>
        private IServiceInstaller svcInstaller;

        #region "function"
        /// <summary>
        /// Read only by Performload. While this is null, Performload skips its whole body, so the
        /// captions keep their defaults and the B/C restriction is never applied. Set it before
        /// calling Performload.
        /// </summary>
        private ParametrageGeneral m_AppContext;
        /// <summary>
        /// Définition du contexte parent
        /// </summary>
        public ParametrageGeneral AppContext
        {
            get { return m_AppContext; }
            set { m_AppContext = value; }
        }


        private bool m_VPro;
        /// <summary>
        /// Activation ou de l'onglet PRO (onglet B)
        /// </summary>
        public bool VPro
        {
            get { return m_VPro; }
            set { m_VPro = value; }
        }


        /// <summary>
        /// Shared by the validation code and the event handlers. CheckFormatTarif passes each
        /// faulty box to SetBorderAddErreur, and each TextChanged handler passes its box to
        /// SetBorderRemoveErreur. The constructor creates one. The setter can replace it, and later
        /// calls then go to the new instance.
        /// </summary>
        private ErrorHelper m_ErrorHelper;
        /// <summary>
        /// Error Tooltip
        /// </summary>
        public ErrorHelper ErrorHelper
        {
            get { return m_ErrorHelper; }
            set { m_ErrorHelper = value; }
        }


        /// <summary>
        /// Source for ShowTarifBase and target of UpdateTarif. UpdateTarif writes into the object
        /// already held here, so a caller that set it sees the edited values through its own
        /// reference. A new item is created only when this is null.
        /// </summary>
        private TarifsBaseItem m_CurrentTarifBase;
        /// <summary>
        /// Variable qui contient le tarif de base d'une villa
        /// </summary>
        public TarifsBaseItem CurrentTarifBase
        {
            get { return m_CurrentTarifBase; }
            set { m_CurrentTarifBase = value; }
        }

        #endregion


        /// <summary>
        /// Default captions for the three grids. Each is kept when the matching context label is
        /// the empty string. m_libelleTatif4 holds the third caption: Performload fills it from
        /// LibelleTarif3, and AppliqueRestrictionPro shows it on lblTarifC.
        /// </summary>
        string m_libelleTatif1 = "Tarif A";
        string m_libelleTatif2 = "Tarif B";
        string m_libelleTatif4 = "Tarif C";

        #region "constructor"
        /// <summary>
        /// Constructeur du controle CtrlItemTarifWpf
        /// </summary>
        public CtrlItemTarifWpf()
        {
            // InitializeComponent must run first, because it creates the named boxes and labels
            // that every other member of this class reads or writes.
            this.InitializeComponent();
            // The installer service is fetched once here and reused by each later Performload
            // call. The call to the service happens later, not here.
            svcInstaller = ServiceFactory.CreateServiceInstaller();
            // A default helper exists from construction on, so the handlers and CheckFormatTarif
            // can use it even if the ErrorHelper property is never set.
            m_ErrorHelper = new ErrorHelper();

        }


        #endregion


        #region "IContainable"
        /// <summary>
        /// A new object is built on every read, so changes a caller makes to the returned
        /// properties are not kept for the next read. It sets a fixed title, an AliceBlue
        /// background and NoAcceptBouton to true.
        /// </summary>
        ContainableProperties IContainable.Properties
        {
            get
            {
                ContainableProperties _obj = new ContainableProperties()
                {
                    Title = "Tarifs de location... ",
                    BackColor = System.Drawing.Color.AliceBlue,
                    NoAcceptBouton = true

                };

                return _obj;
            }
        }

        ContainableEvents IContainable.CustomEvents
        {
            get
            {
                // Each read returns a fresh ContainableEvents with nothing assigned.
                return new ContainableEvents();
            }
        }


        /// <summary>
        /// Validation des valeurs du forumulaire
        /// </summary>
        /// <returns>Retourne true si tous les critères sont ok</returns>
        bool IContainable.PerformOK()
        {
            // The container's OK path runs the full format check. When it fails, CheckValues has
            // already shown its message box and flagged the faulty boxes before false comes back.
            // Passing copies nothing into CurrentTarifBase; UpdateTarif does that.
            if (CheckValues())
                return true;
            else
                return false;
        }


        bool IContainable.PerformClosing()
        {
            // Closing is never refused by this control, whatever the boxes contain and whether or
            // not CheckValues has passed.
            return true;
        }

        #endregion


        /// <summary>
        /// Call this after AppContext is set. A caption replaces its default only when it differs
        /// from the empty string. The test compares with "" only, so a null label also replaces the
        /// default. Calling it again re-reads the captions and asks the service again.
        /// </summary>
        public void Performload()
        {
            if (m_AppContext != null)
            {

                if (m_AppContext.LibelleTarif1 != "")
                {
                    m_libelleTatif1 = m_AppContext.LibelleTarif1;
                }

                if (m_AppContext.LibelleTarif2 != "")
                {
                    m_libelleTatif2 = m_AppContext.LibelleTarif2;
                }

                if (m_AppContext.LibelleTarif3 != "")
                {
                    m_libelleTatif4 = m_AppContext.LibelleTarif3;
                }

                // The captions must be stored before this call, because AppliqueRestrictionPro
                // writes them into the labels. The service answer for CurrentUserRegister alone
                // decides which branch runs.
                AppliqueRestrictionPro(svcInstaller.GetAutaurisationPro(m_AppContext.CurrentUserRegister));
            }
        }



        /// <summary>
        /// Both branches write all three captions and leave lblTarifB and lblTarifC enabled. They
        /// differ in the ProOnly labels' visibility, a trailing asterisk on the B and C captions,
        /// the label colours, and the IsEnabled state of thirteen B/C box pairs. txtTarif_TTC_J_B
        /// and txtTarif_TTC_J_C are in neither list, so they keep whatever state they already have.
        /// </summary>
        private void AppliqueRestrictionPro(bool _bAutorise)
        {

            if (_bAutorise)
            {
                //masque le libellé PRO (pour afficher sur l'onglet B)
                lblTarifB_ProOnly.Visibility = Visibility.Hidden;
                // Hidden, not Collapsed, keeps the space these labels take in the layout, so the
                // grid does not shift between the two states.
                lblTarifC_ProOnly.Visibility = Visibility.Hidden;


                // actvie les texbox et l'onglet B
                lblTarifB.IsEnabled = true;
                lblTarifC.IsEnabled = true;

                // Grid A's caption never gets an asterisk; only B and C depend on the
                // authorisation.
                lblTarifA.Text = m_libelleTatif1;
                lblTarifB.Text = m_libelleTatif2;
                lblTarifC.Text = m_libelleTatif4;

                // Only Foreground is set in this branch. The LightGray Background from the other
                // branch is not changed here, so switching from restricted to allowed on the same
                // control leaves that background in place.
                lblTarifB.Foreground = Brushes.Black;
                lblTarifC.Foreground = Brushes.Black;


                // Unlocked boxes accept typing. CheckFormatTarif and the Get methods read these
                // boxes whether they are enabled or not, so the enabled state changes only what
                // the user can edit.
                txtTarifDemiH_B.IsEnabled = true;
                txtTarifDemiH_C.IsEnabled = true;

                txtTarifH_B.IsEnabled = true;
                txtTarifH_C.IsEnabled = true;

                txtTarifDemiJ_B.IsEnabled = true;
                txtTarifDemiJ_C.IsEnabled = true;

                txtTarifJ_B.IsEnabled = true;
                txtTarifJ_C.IsEnabled = true;

                txtTarif2J_B.IsEnabled = true;
                txtTarif2J_C.IsEnabled = true;

                txtTarif3J_B.IsEnabled = true;
                txtTarif3J_C.IsEnabled = true;

                txtTarif4J_B.IsEnabled = true;
                txtTarif4J_C.IsEnabled = true;

                txtTarif5J_B.IsEnabled = true;
                txtTarif5J_C.IsEnabled = true;

                txtTarifWeekend_B.IsEnabled = true;
                txtTarifWeekend_C.IsEnabled = true;

                txtTarifSemaine_B.IsEnabled = true;
                txtTarifSemaine_C.IsEnabled = true;

                txtTarifMois_B.IsEnabled = true;
                txtTarifMois_C.IsEnabled = true;

                txtTarifTrimestre_B.IsEnabled = true;
                txtTarifTrimestre_C.IsEnabled = true;

                txtTarifAnnee_B.IsEnabled = true;
                txtTarifAnnee_C.IsEnabled = true;


            }
            else
            {
                //affiche le libellé PRO (pour afficher sur l'onglet B)
                lblTarifB_ProOnly.Visibility = Visibility.Visible;
                // Visible ProOnly labels, the asterisk, LightGray and DarkSalmon together mark
                // grids B and C as restricted.
                lblTarifC_ProOnly.Visibility = Visibility.Visible;

                // actvie les texbox et l'onglet B
                lblTarifB.IsEnabled = true;
                lblTarifC.IsEnabled = true;

                lblTarifA.Text = m_libelleTatif1;
                // With the default captions, the labels read "Tarif B*" and "Tarif C*". With a
                // context caption, the asterisk is appended to that text instead.
                lblTarifB.Text = m_libelleTatif2 + "*";
                lblTarifC.Text = m_libelleTatif4 + "*";

                lblTarifB.Background = Brushes.LightGray;
                lblTarifC.Background = Brushes.LightGray;

                lblTarifB.Foreground = Brushes.DarkSalmon;
                lblTarifC.Foreground = Brushes.DarkSalmon;

                // Disabling stops editing but keeps the text. Prices loaded by ShowTarifBase stay
                // visible, are still checked by CheckFormatTarif, and are still read back by
                // UpdateTarif. An item updated by a restricted user therefore keeps its B and C
                // values.
                txtTarifDemiH_B.IsEnabled = false;
                txtTarifDemiH_C.IsEnabled = false;

                txtTarifH_B.IsEnabled = false;
                txtTarifH_C.IsEnabled = false;

                txtTarifDemiJ_B.IsEnabled = false;
                txtTarifDemiJ_C.IsEnabled = false;

                txtTarifJ_B.IsEnabled = false;
                txtTarifJ_C.IsEnabled = false;

                txtTarif2J_B.IsEnabled = false;
                txtTarif2J_C.IsEnabled = false;

                txtTarif3J_B.IsEnabled = false;
                txtTarif3J_C.IsEnabled = false;

                txtTarif4J_B.IsEnabled = false;
                txtTarif4J_C.IsEnabled = false;

                txtTarif5J_B.IsEnabled = false;
                txtTarif5J_C.IsEnabled = false;

                txtTarifWeekend_B.IsEnabled = false;
                txtTarifWeekend_C.IsEnabled = false;

                txtTarifSemaine_B.IsEnabled = false;
                txtTarifSemaine_C.IsEnabled = false;

                txtTarifMois_B.IsEnabled = false;
                txtTarifMois_C.IsEnabled = false;

                txtTarifTrimestre_B.IsEnabled = false;
                txtTarifTrimestre_C.IsEnabled = false;

                txtTarifAnnee_B.IsEnabled = false;
                txtTarifAnnee_C.IsEnabled = false;
            }
        }

        /// <summary>
        /// Validation des valeurs saisies pour les tarifs
        /// </summary>
        /// <returns></returns>
        public bool CheckValues()
        {
            // vOK starts true and is and-ed with each check's result. Any further check can join
            // the same way and append its own line to sb before the message is shown.
            Boolean vOK = true;
            // The header is always built but shown only on failure, followed by the lines the
            // checks appended. With one bad box, the message is the header line, a blank line,
            // then the single format line from CheckFormatTarif.
            StringBuilder sb = new StringBuilder("Certains champs contiennent des erreurs :" + Environment.NewLine + Environment.NewLine);

            //besoin de savoir si le tarif est OK avant de continuer
            bool bTarifsOK = CheckFormatTarif(sb);

            // CheckFormatTarif has already run by this point, so the faulty boxes carry their
            // flags when the user sees the message.
            vOK = vOK && bTarifsOK;
            
            // MessageBox.Show is modal. It returns only after the user closes the box, and only
            // then does false reach PerformOK.
            if (!vOK) MessageBox.Show(sb.ToString());
            return vOK;
        }


        /// <summary>
        /// Controle du format des tarifs
        /// </summary>
        /// <param name="_st"></param>
        /// <returns></returns>
        private Boolean CheckFormatTarif(StringBuilder _st)
        {
            // Each block below follows four steps: skip an empty box, rewrite dots as commas in
            // the box itself, test the pattern, and on failure pass the box to SetBorderAddErreur.
            // For example, "45.50" becomes "45,50" and passes; "1 200" fails on the space; "-5"
            // fails on the sign; "12," fails because the comma needs digits after it. An empty box
            // always passes.
            Boolean _bOK = true;
            Boolean formatOk = false;

            // Only this one line reaches the message, once, however many boxes failed. The user
            // learns which boxes failed only from their flags.
            var libelleChampUnvalide = "Le format de certain(s) champ(s) est incorrect";


            #region "Valide tous les formats"
            if (txtTarifDemiH_A.Text != "")
            {
                // The rewritten text is written back before the flag is set. If the box's
                // TextChanged handler is attached, the rewrite raises it and clears any old flag
                // first, so the flag set just after stays. When the text has no dot, the
                // assignment leaves it unchanged and raises no event.
                txtTarifDemiH_A.Text = txtTarifDemiH_A.Text.Replace(".", ",");
                // formatOk is reused for every field and holds only the result of the field just
                // tested.
                formatOk = CheckRegexDecimal(txtTarifDemiH_A.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifDemiH_A);
                // formatOk is computed before this line, so every non-empty field is still tested and
                // bordered after an earlier failure. The user sees all faulty fields at once, not
                // only the first.
                _bOK = _bOK && formatOk;
            }

            if (txtTarifH_A.Text != "")
            {
                txtTarifH_A.Text = txtTarifH_A.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifH_A.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifH_A);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifDemiJ_A.Text != "")
            {
                txtTarifDemiJ_A.Text = txtTarifDemiJ_A.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifDemiJ_A.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifDemiJ_A);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifJ_A.Text != "")
            {
                txtTarifJ_A.Text = txtTarifJ_A.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifJ_A.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifJ_A);
                _bOK = _bOK && formatOk;
            }

            // The TTC day price goes through the same pattern. Nothing here compares it with the
            // plain day price, so any two valid amounts are accepted together.
            if (txtTarif_TTC_J_A.Text != "")
            {
                txtTarif_TTC_J_A.Text = txtTarif_TTC_J_A.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarif_TTC_J_A.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarif_TTC_J_A);
                _bOK = _bOK && formatOk;
            }

            if (txtTarif2J_A.Text != "")
            {
                txtTarif2J_A.Text = txtTarif2J_A.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarif2J_A.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarif2J_A);
                _bOK = _bOK && formatOk;
            }

            if (txtTarif3J_A.Text != "")
            {
                txtTarif3J_A.Text = txtTarif3J_A.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarif3J_A.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarif3J_A);
                _bOK = _bOK && formatOk;
            }

            if (txtTarif4J_A.Text != "")
            {
                txtTarif4J_A.Text = txtTarif4J_A.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarif4J_A.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarif4J_A);
                _bOK = _bOK && formatOk;
            }

            if (txtTarif5J_A.Text != "")
            {
                txtTarif5J_A.Text = txtTarif5J_A.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarif5J_A.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarif5J_A);
                _bOK = _bOK && formatOk;
            }


            // Weekend, week, month, quarter and year boxes close grid A. Their order does not
            // change the result, since every block runs whatever came before.
            if (txtTarifWeekend_A.Text != "")
            {
                txtTarifWeekend_A.Text = txtTarifWeekend_A.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifWeekend_A.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifWeekend_A);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifSemaine_A.Text != "")
            {
                txtTarifSemaine_A.Text = txtTarifSemaine_A.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifSemaine_A.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifSemaine_A);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifMois_A.Text != "")
            {
                txtTarifMois_A.Text = txtTarifMois_A.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifMois_A.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifMois_A);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifTrimestre_A.Text != "")
            {
                txtTarifTrimestre_A.Text = txtTarifTrimestre_A.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifTrimestre_A.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifTrimestre_A);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifAnnee_A.Text != "")
            {
                txtTarifAnnee_A.Text = txtTarifAnnee_A.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifAnnee_A.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifAnnee_A);
                _bOK = _bOK && formatOk;
            }

            // The B blocks mirror A box for box. A box disabled by AppliqueRestrictionPro is
            // checked the same way, so its text can still make the check fail even though the user
            // cannot edit it.
            if (txtTarifDemiH_B.Text != "")
            {
                txtTarifDemiH_B.Text = txtTarifDemiH_B.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifDemiH_B.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifDemiH_B);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifH_B.Text != "")
            {
                txtTarifH_B.Text = txtTarifH_B.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifH_B.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifH_B);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifDemiJ_B.Text != "")
            {
                txtTarifDemiJ_B.Text = txtTarifDemiJ_B.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifDemiJ_B.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifDemiJ_B);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifJ_B.Text != "")
            {
                txtTarifJ_B.Text = txtTarifJ_B.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifJ_B.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifJ_B);
                _bOK = _bOK && formatOk;
            }


            if (txtTarif_TTC_J_B.Text != "")
            {
                txtTarif_TTC_J_B.Text = txtTarif_TTC_J_B.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarif_TTC_J_B.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarif_TTC_J_B);
                _bOK = _bOK && formatOk;
            }

            if (txtTarif2J_B.Text != "")
            {
                txtTarif2J_B.Text = txtTarif2J_B.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarif2J_B.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarif2J_B);
                _bOK = _bOK && formatOk;
            }

            if (txtTarif3J_B.Text != "")
            {
                txtTarif3J_B.Text = txtTarif3J_B.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarif3J_B.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarif3J_B);
                _bOK = _bOK && formatOk;
            }

            if (txtTarif4J_B.Text != "")
            {
                txtTarif4J_B.Text = txtTarif4J_B.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarif4J_B.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarif4J_B);
                _bOK = _bOK && formatOk;
            }

            if (txtTarif5J_B.Text != "")
            {
                txtTarif5J_B.Text = txtTarif5J_B.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarif5J_B.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarif5J_B);
                _bOK = _bOK && formatOk;
            }


            if (txtTarifWeekend_B.Text != "")
            {
                txtTarifWeekend_B.Text = txtTarifWeekend_B.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifWeekend_B.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifWeekend_B);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifSemaine_B.Text != "")
            {
                txtTarifSemaine_B.Text = txtTarifSemaine_B.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifSemaine_B.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifSemaine_B);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifMois_B.Text != "")
            {
                txtTarifMois_B.Text = txtTarifMois_B.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifMois_B.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifMois_B);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifTrimestre_B.Text != "")
            {
                txtTarifTrimestre_B.Text = txtTarifTrimestre_B.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifTrimestre_B.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifTrimestre_B);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifAnnee_B.Text != "")
            {
                txtTarifAnnee_B.Text = txtTarifAnnee_B.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifAnnee_B.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifAnnee_B);
                _bOK = _bOK && formatOk;
            }

            // Grid C repeats the same list in the same order. A new grid entry needs a block here
            // for each of A, B and C, plus a handler, a getter, a ShowTarifBase branch and an
            // UpdateTarif line.
            if (txtTarifDemiH_C.Text != "")
            {
                txtTarifDemiH_C.Text = txtTarifDemiH_C.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifDemiH_C.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifDemiH_C);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifH_C.Text != "")
            {
                txtTarifH_C.Text = txtTarifH_C.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifH_C.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifH_C);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifDemiJ_C.Text != "")
            {
                txtTarifDemiJ_C.Text = txtTarifDemiJ_C.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifDemiJ_C.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifDemiJ_C);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifJ_C.Text != "")
            {
                txtTarifJ_C.Text = txtTarifJ_C.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifJ_C.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifJ_C);
                _bOK = _bOK && formatOk;
            }

            if (txtTarif_TTC_J_C.Text != "")
            {
                txtTarif_TTC_J_C.Text = txtTarif_TTC_J_C.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarif_TTC_J_C.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarif_TTC_J_C);
                _bOK = _bOK && formatOk;
            }

            if (txtTarif2J_C.Text != "")
            {
                txtTarif2J_C.Text = txtTarif2J_C.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarif2J_C.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarif2J_C);
                _bOK = _bOK && formatOk;
            }

            if (txtTarif3J_C.Text != "")
            {
                txtTarif3J_C.Text = txtTarif3J_C.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarif3J_C.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarif3J_C);
                _bOK = _bOK && formatOk;
            }

            if (txtTarif4J_C.Text != "")
            {
                txtTarif4J_C.Text = txtTarif4J_C.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarif4J_C.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarif4J_C);
                _bOK = _bOK && formatOk;
            }

            if (txtTarif5J_C.Text != "")
            {
                txtTarif5J_C.Text = txtTarif5J_C.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarif5J_C.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarif5J_C);
                _bOK = _bOK && formatOk;
            }


            if (txtTarifWeekend_C.Text != "")
            {
                txtTarifWeekend_C.Text = txtTarifWeekend_C.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifWeekend_C.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifWeekend_C);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifSemaine_C.Text != "")
            {
                txtTarifSemaine_C.Text = txtTarifSemaine_C.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifSemaine_C.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifSemaine_C);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifMois_C.Text != "")
            {
                txtTarifMois_C.Text = txtTarifMois_C.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifMois_C.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifMois_C);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifTrimestre_C.Text != "")
            {
                txtTarifTrimestre_C.Text = txtTarifTrimestre_C.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifTrimestre_C.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifTrimestre_C);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifAnnee_C.Text != "")
            {
                txtTarifAnnee_C.Text = txtTarifAnnee_C.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifAnnee_C.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifAnnee_C);
                _bOK = _bOK && formatOk;
            }

            // The four insurance boxes, plain and TTC, use the same decimal pattern. No check
            // links a plain amount to its TTC amount.
            if (txtAssur1erJour.Text != "")
            {
                txtAssur1erJour.Text = txtAssur1erJour.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtAssur1erJour.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtAssur1erJour);
                _bOK = _bOK && formatOk;
            }


            if (txtAssurJourSuivant.Text != "")
            {
                txtAssurJourSuivant.Text = txtAssurJourSuivant.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtAssurJourSuivant.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtAssurJourSuivant);
                _bOK = _bOK && formatOk;
            }

            if (txtAssur1erJour_TTC.Text != "")
            {
                txtAssur1erJour_TTC.Text = txtAssur1erJour_TTC.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtAssur1erJour_TTC.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtAssur1erJour_TTC);
                _bOK = _bOK && formatOk;
            }

            if (txtAssurJourSuivant_TTC.Text != "")
            {
                txtAssurJourSuivant_TTC.Text = txtAssurJourSuivant_TTC.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtAssurJourSuivant_TTC.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtAssurJourSuivant_TTC);
                _bOK = _bOK && formatOk;
            }

            // The count is the one box not matched against the decimal pattern. TryParse on the
            // trimmed text accepts any Int32, so " 12 " and "-3" pass while "12,5" fails. Dots are
            // not rewritten here, so "12.0" also fails.
            int nbLoyerLLD = 0;
            //controle que le nombre de loyer mensuel soit numérique
            if ((txtNbLoyer.Text != "") && (!Int32.TryParse(txtNbLoyer.Text.Trim(), out nbLoyerLLD)))
            {
                // This block sets _bOK directly instead of going through formatOk. It gives the
                // same flag and the same single message line as the decimal boxes.
                m_ErrorHelper.SetBorderAddErreur(txtNbLoyer);
                _bOK = false;
            }

            #region "Tarif extra"

            // The extra charges use the same pattern. txtTarifAssurance, which UpdateTarif stores
            // as PourcentageAssurance, is held to the same non-negative decimal format as a price.
            if (txtRepasMatin.Text != "")
            {
                txtRepasMatin.Text = txtRepasMatin.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtRepasMatin.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtRepasMatin);
                _bOK = _bOK && formatOk;
            }

            if (txtRepasMidi.Text != "")
            {
                txtRepasMidi.Text = txtRepasMidi.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtRepasMidi.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtRepasMidi);
                _bOK = _bOK && formatOk;
            }

            if (txtRepasSoir.Text != "")
            {
                txtRepasSoir.Text = txtRepasSoir.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtRepasSoir.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtRepasSoir);
                _bOK = _bOK && formatOk;
            }


            if (txtTarifHonorairesAgence.Text != "")
            {
                txtTarifHonorairesAgence.Text = txtTarifHonorairesAgence.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifHonorairesAgence.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifHonorairesAgence);
                _bOK = _bOK && formatOk;
            }

            // The long-term rental amounts are checked here, apart from the count box above. Only
            // the number and contents of the blocks matter, not their order.
            if (txt1erLoyer.Text != "")
            {
                txt1erLoyer.Text = txt1erLoyer.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txt1erLoyer.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txt1erLoyer);
                _bOK = _bOK && formatOk;
            }

            if (txtLoyerSuivant.Text != "")
            {
                txtLoyerSuivant.Text = txtLoyerSuivant.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtLoyerSuivant.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtLoyerSuivant);
                _bOK = _bOK && formatOk;
            }

            if (txtOptionAchat.Text != "")
            {
                txtOptionAchat.Text = txtOptionAchat.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtOptionAchat.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtOptionAchat);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifAssurance.Text != "")
            {
                txtTarifAssurance.Text = txtTarifAssurance.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifAssurance.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifAssurance);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifNettoyage.Text != "")
            {
                txtTarifNettoyage.Text = txtTarifNettoyage.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifNettoyage.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifNettoyage);
                _bOK = _bOK && formatOk;
            }
            if (txtTarifTaxeSejour.Text != "")
            {
                txtTarifTaxeSejour.Text = txtTarifTaxeSejour.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifTaxeSejour.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifTaxeSejour);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifSuppAdulte.Text != "")
            {
                txtTarifSuppAdulte.Text = txtTarifSuppAdulte.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifSuppAdulte.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifSuppAdulte);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifSuppEnfant.Text != "")
            {
                txtTarifSuppEnfant.Text = txtTarifSuppEnfant.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifSuppEnfant.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifSuppEnfant);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifAnimaux.Text != "")
            {
                txtTarifAnimaux.Text = txtTarifAnimaux.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifAnimaux.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifAnimaux);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifMenage.Text != "")
            {
                txtTarifMenage.Text = txtTarifMenage.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifMenage.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifMenage);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifDraps.Text != "")
            {
                txtTarifDraps.Text = txtTarifDraps.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifDraps.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifDraps);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifLinge.Text != "")
            {
                txtTarifLinge.Text = txtTarifLinge.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifLinge.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifLinge);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifVaisselle.Text != "")
            {
                txtTarifVaisselle.Text = txtTarifVaisselle.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifVaisselle.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifVaisselle);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifChauffage.Text != "")
            {
                txtTarifChauffage.Text = txtTarifChauffage.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifChauffage.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifChauffage);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifElec.Text != "")
            {
                txtTarifElec.Text = txtTarifElec.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifElec.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifElec);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifGaz.Text != "")
            {
                txtTarifGaz.Text = txtTarifGaz.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifGaz.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifGaz);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifEau.Text != "")
            {
                txtTarifEau.Text = txtTarifEau.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifEau.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifEau);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifInternet.Text != "")
            {
                txtTarifInternet.Text = txtTarifInternet.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifInternet.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifInternet);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifOrdi.Text != "")
            {
                txtTarifOrdi.Text = txtTarifOrdi.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifOrdi.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifOrdi);
                _bOK = _bOK && formatOk;
            }

            if (txtTarifWifi.Text != "")
            {
                txtTarifWifi.Text = txtTarifWifi.Text.Replace(".", ",");
                formatOk = CheckRegexDecimal(txtTarifWifi.Text);
                if (!formatOk) m_ErrorHelper.SetBorderAddErreur(txtTarifWifi);
                _bOK = _bOK && formatOk;
            }

            #endregion

            #endregion

            // The line is appended once, after every block has run, and only when at least one box
            // failed. A passing check leaves _st untouched.
            if (!_bOK)
                _st.AppendLine(libelleChampUnvalide);//Format des champs incorrect.
            return _bOK;
        }

        /// <summary>
        /// Validation des champs
        /// </summary>
        /// <param name="_str"></param>
        /// <returns></returns>
        bool CheckRegexDecimal(string _str)
        {
            // The pattern takes one ASCII digit, then any further digits, then optionally a comma
            // followed by at least one digit. "0", "007" and "19,99" match; "", ",5", "5," and
            // "+5" do not. Callers rewrite dots as commas before calling, so "5.0" arrives as
            // "5,0" and matches. No sign is allowed, so negative amounts never pass.
            Regex regex = new Regex(@"^[0-9]\d*(\,\d+)?$");
            return regex.IsMatch(_str);
        }


        #region "Event"
        /// <summary>
        /// Each handler passes its own box, named directly rather than taken from sender, to
        /// SetBorderRemoveErreur. Any text change clears that box's flag, including the
        /// dot-to-comma rewrite done by validation and by the getters.
        /// </summary>
        private void txtTarifDemiH_A_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifDemiH_A);
        }

        private void txtTarifH_A_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifH_A);
        }

        private void txtTarifDemiJ_A_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifDemiJ_A);
        }

        private void TxtTarifJ_A_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifJ_A);
        }

        private void txtTarif_TTC_J_A_TextChanged(object sender, TextChangedEventArgs e)
        {
            // The TTC day box has its own handler, so its flag clears independently of the plain
            // day box.
            m_ErrorHelper.SetBorderRemoveErreur(txtTarif_TTC_J_A);
        }

        private void TxtTarif2J_A_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarif2J_A);
        }

        private void txtTarif3J_A_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarif3J_A);
        }

        private void TxtTarif4J_A_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarif4J_A);
        }

        private void TxtTarif5J_A_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarif5J_A);
        }


        private void TxtTarifWekend_A_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifWeekend_A);
        }

        private void txtTarifSemaine_A_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifSemaine_A);
        }

        private void txtTarifMois_A_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifMois_A);
        }

        private void txtTarifTrimestre_A_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifTrimestre_A);
        }

        private void txtTarifAnnee_A_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifAnnee_A);
        }







        /// <summary>
        /// Grid B handlers mirror grid A. A disabled box takes no typing, but a text change made by
        /// code, such as ShowTarifBase or a getter's rewrite, still raises them.
        /// </summary>
        private void txtTarifDemiH_B_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifDemiH_B);
        }

        private void txtTarifH_B_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifH_B);
        }

        private void txtTarifDemiJ_B_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifDemiJ_B);
        }

        private void TxtTarifJ_B_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifJ_B);
        }

        private void txtTarif_TTC_J_B_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarif_TTC_J_B);
        }

        private void TxtTarif2J_B_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarif2J_B);
        }

        private void txtTarif3J_B_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarif3J_B);
        }

        private void TxtTarif4J_B_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarif4J_B);
        }

        private void TxtTarif5J_B_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarif5J_B);
        }


        private void TxtTarifWeekend_B_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifWeekend_B);
        }

        private void txtTarifSemaine_B_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifSemaine_B);
        }

        private void txtTarifMois_B_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifMois_B);
        }

        private void txtTarifTrimestre_B_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifTrimestre_B);
        }

        private void txtTarifAnnee_B_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifAnnee_B);
        }





        /// <summary>
        /// Grid C handlers work the same way. Filling these boxes in ShowTarifBase also raises
        /// them, which clears any flag left from an earlier check.
        /// </summary>
        private void txtTarifDemiH_C_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifDemiH_C);
        }

        private void txtTarifH_C_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifH_C);
        }

        private void txtTarifDemiJ_C_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifDemiJ_C);
        }

        private void TxtTarifJ_C_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifJ_C);
        }

        private void txtTarif_TTC_J_C_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarif_TTC_J_C);
        }

        private void TxtTarif2J_C_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarif2J_C);
        }

        private void txtTarif3J_C_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarif3J_C);
        }

        private void TxtTarif4J_C_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarif4J_C);
        }

        private void TxtTarif5J_C_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarif5J_C);
        }


        private void TxtTarifWeekend_C_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifWeekend_C);
        }

        private void txtTarifSemaine_C_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifSemaine_C);
        }

        private void txtTarifMois_C_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifMois_C);
        }

        private void txtTarifTrimestre_C_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifTrimestre_C);
        }

        private void txtTarifAnnee_C_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifAnnee_C);
        }

        private void Txt1erLoyer_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txt1erLoyer);
        }

        /// <summary>
        /// Any change clears the count box's flag, even a change to another non-number. The flag
        /// comes back only at the next CheckValues.
        /// </summary>
        private void TxtNbLoyer_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtNbLoyer);
        }

        private void TxtLoyerSuivant_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtLoyerSuivant);
        }

        private void TxtOptionAchat_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtOptionAchat);
        }

        private void txtAssur1erJour_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtAssur1erJour);
        }

        private void txtAssurJourSuivant_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtAssurJourSuivant);
        }

        #region "Idem mais TTC"

        /// <summary>
        /// The TTC insurance boxes get separate handlers, so each of the four insurance boxes
        /// clears only its own flag.
        /// </summary>
        private void txtAssur1erJour_TTC_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtAssur1erJour_TTC);
        }

        private void txtAssurJourSuivant_TTC_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtAssurJourSuivant_TTC);
        }
        #endregion

        /// <summary>
        /// The extra-charge handlers follow. Together with those above, they cover each box that
        /// CheckFormatTarif can flag.
        /// </summary>
        private void txtRepasMatin_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtRepasMatin);
        }

        private void txtRepasSoir_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtRepasSoir);
        }

        private void txtRepasMidi_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtRepasMidi);
        }

        private void txtTarifHonorairesAgence_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifHonorairesAgence);
        }

        private void txtTarifAssurance_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifAssurance);
        }

        private void txtTarifNettoyage_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifNettoyage);
        }

        private void txtTarifTaxeSejour_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifTaxeSejour);
        }

        private void txtTarifSuppAdulte_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifSuppAdulte);
        }

        private void txtTarifSuppEnfant_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifSuppEnfant);
        }

        private void txtTarifAnimaux_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifAnimaux);
        }

        private void txtTarifMenage_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifMenage);
        }

        private void txtTarifDraps_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifDraps);
        }

        private void txtTarifLinge_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifLinge);
        }

        private void txtTarifVaisselle_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifVaisselle);
        }

        private void txtTarifChauffage_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifChauffage);
        }

        private void txtTarifElec_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifElec);
        }

        private void txtTarifGaz_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifGaz);
        }

        private void txtTarifEau_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifEau);
        }

        private void txtTarifInternet_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifInternet);
        }

        private void txtTarifOrdi_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifOrdi);
        }

        private void txtTarifWifi_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtTarifWifi);
        }

        #endregion


        #region "Getteur champs"

        /// <summary>
        /// Each getter returns 0 for an empty box without touching it. Otherwise it rewrites dots
        /// as commas in the box itself before converting, so reading a value can change what the
        /// user sees, from "8.5" to "8,5", and raise the box's TextChanged handler.
        /// </summary>
        public decimal GetTarifDemiH_A()
        {
            if (txtTarifDemiH_A.Text != "")
            {
                txtTarifDemiH_A.Text = txtTarifDemiH_A.Text.Replace(".", ",");
                // The comma is read as the decimal separator whatever the culture. For example,
                // "12,5" gives 12.5. Text that does not parse throws, so CheckValues should
                // succeed before any getter is used.
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifDemiH_A.Text);
            }

            // Zero stands for an empty box, so the item cannot tell an empty box from a typed 0.
            // ShowTarifBase later leaves both empty.
            return 0;
        }


        public decimal GetTarifH_A()
        {
            if (txtTarifH_A.Text != "")
            {
                txtTarifH_A.Text = txtTarifH_A.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifH_A.Text);
            }

            return 0;
        }

        public decimal GetTarifDemiJ_A()
        {
            if (txtTarifDemiJ_A.Text != "")
            {
                txtTarifDemiJ_A.Text = txtTarifDemiJ_A.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifDemiJ_A.Text);
            }

            return 0;
        }


        public decimal GetTarifJ_A()
        {
            if (txtTarifJ_A.Text != "")
            {
                txtTarifJ_A.Text = txtTarifJ_A.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifJ_A.Text);
            }

            return 0;
        }

        /// <summary>
        /// Reads txtTarif_TTC_J_A. UpdateTarif stores the result in Tarif_TTC_1J_A.
        /// </summary>
        public decimal GetTarifJ_TTC_A()
        {
            if (txtTarif_TTC_J_A.Text != "")
            {
                txtTarif_TTC_J_A.Text = txtTarif_TTC_J_A.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarif_TTC_J_A.Text);
            }

            return 0;
        }


        public decimal GetTarif2J_A()
        {
            if (txtTarif2J_A.Text != "")
            {
                txtTarif2J_A.Text = txtTarif2J_A.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarif2J_A.Text);
            }
            return 0;
        }

        public decimal GetTarif3J_A()
        {
            if (txtTarif3J_A.Text != "")
            {
                txtTarif3J_A.Text = txtTarif3J_A.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarif3J_A.Text);
            }
            return 0;
        }

        public decimal GetTarif4J_A()
        {
            if (txtTarif4J_A.Text != "")
            {
                txtTarif4J_A.Text = txtTarif4J_A.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarif4J_A.Text);
            }
            return 0;
        }

        public decimal GetTarif5J_A()
        {
            if (txtTarif5J_A.Text != "")
            {
                txtTarif5J_A.Text = txtTarif5J_A.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarif5J_A.Text);
            }
            return 0;
        }


        /// <summary>
        /// Reads txtTarifWeekend_A, the box whose handler is TxtTarifWekend_A_TextChanged.
        /// </summary>
        public decimal GetTarifWeekend_A()
        {
            if (txtTarifWeekend_A.Text != "")
            {
                txtTarifWeekend_A.Text = txtTarifWeekend_A.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifWeekend_A.Text);
            }
            return 0;
        }

        public decimal GetTarifSemaine_A()
        {
            if (txtTarifSemaine_A.Text != "")
            {
                txtTarifSemaine_A.Text = txtTarifSemaine_A.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifSemaine_A.Text);
            }
            return 0;
        }

        public decimal GetTarifMois_A()
        {
            if (txtTarifMois_A.Text != "")
            {
                txtTarifMois_A.Text = txtTarifMois_A.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifMois_A.Text);
            }
            return 0;
        }

        public decimal GetTarifTrimestre_A()
        {
            if (txtTarifTrimestre_A.Text != "")
            {
                txtTarifTrimestre_A.Text = txtTarifTrimestre_A.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifTrimestre_A.Text);
            }
            return 0;
        }

        public decimal GetTarifAnnee_A()
        {
            if (txtTarifAnnee_A.Text != "")
            {
                txtTarifAnnee_A.Text = txtTarifAnnee_A.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifAnnee_A.Text);
            }
            return 0;
        }





        /// <summary>
        /// B getters read the box whether or not it is enabled. When the user could not edit grid
        /// B, UpdateTarif writes back what ShowTarifBase loaded.
        /// </summary>
        public decimal GetTarifDemiH_B()
        {
            if (txtTarifDemiH_B.Text != "")
            {
                txtTarifDemiH_B.Text = txtTarifDemiH_B.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifDemiH_B.Text);
            }

            return 0;
        }


        public decimal GetTarifH_B()
        {
            if (txtTarifH_B.Text != "")
            {
                txtTarifH_B.Text = txtTarifH_B.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifH_B.Text);
            }

            return 0;
        }

        public decimal GetTarifDemiJ_B()
        {
            if (txtTarifDemiJ_B.Text != "")
            {
                txtTarifDemiJ_B.Text = txtTarifDemiJ_B.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifDemiJ_B.Text);
            }

            return 0;
        }


        public decimal GetTarifJ_B()
        {
            if (txtTarifJ_B.Text != "")
            {
                txtTarifJ_B.Text = txtTarifJ_B.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifJ_B.Text);
            }

            return 0;
        }

        /// <summary>
        /// Reads txtTarif_TTC_J_B, a box that AppliqueRestrictionPro neither enables nor disables.
        /// </summary>
        public decimal GetTarifJ_TTC_B()
        {
            if (txtTarif_TTC_J_B.Text != "")
            {
                txtTarif_TTC_J_B.Text = txtTarif_TTC_J_B.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarif_TTC_J_B.Text);
            }

            return 0;
        }
        public decimal GetTarif2J_B()
        {
            if (txtTarif2J_B.Text != "")
            {
                txtTarif2J_B.Text = txtTarif2J_B.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarif2J_B.Text);
            }
            return 0;
        }

        public decimal GetTarif3J_B()
        {
            if (txtTarif3J_B.Text != "")
            {
                txtTarif3J_B.Text = txtTarif3J_B.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarif3J_B.Text);
            }
            return 0;
        }

        public decimal GetTarif4J_B()
        {
            if (txtTarif4J_B.Text != "")
            {
                txtTarif4J_B.Text = txtTarif4J_B.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarif4J_B.Text);
            }
            return 0;
        }

        public decimal GetTarif5J_B()
        {
            if (txtTarif5J_B.Text != "")
            {
                txtTarif5J_B.Text = txtTarif5J_B.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarif5J_B.Text);
            }
            return 0;
        }


        public decimal GetTarifWeekend_B()
        {
            if (txtTarifWeekend_B.Text != "")
            {
                txtTarifWeekend_B.Text = txtTarifWeekend_B.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifWeekend_B.Text);
            }
            return 0;
        }

        public decimal GetTarifSemaine_B()
        {
            if (txtTarifSemaine_B.Text != "")
            {
                txtTarifSemaine_B.Text = txtTarifSemaine_B.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifSemaine_B.Text);
            }
            return 0;
        }

        public decimal GetTarifMois_B()
        {
            if (txtTarifMois_B.Text != "")
            {
                txtTarifMois_B.Text = txtTarifMois_B.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifMois_B.Text);
            }
            return 0;
        }

        public decimal GetTarifTrimestre_B()
        {
            if (txtTarifTrimestre_B.Text != "")
            {
                txtTarifTrimestre_B.Text = txtTarifTrimestre_B.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifTrimestre_B.Text);
            }
            return 0;
        }

        public decimal GetTarifAnnee_B()
        {
            if (txtTarifAnnee_B.Text != "")
            {
                txtTarifAnnee_B.Text = txtTarifAnnee_B.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifAnnee_B.Text);
            }
            return 0;
        }





        /// <summary>
        /// C getters follow the same rule as A and B: empty gives 0, other text is rewritten and
        /// converted.
        /// </summary>
        public decimal GetTarifDemiH_C()
        {
            if (txtTarifDemiH_C.Text != "")
            {
                txtTarifDemiH_C.Text = txtTarifDemiH_C.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifDemiH_C.Text);
            }

            return 0;
        }


        public decimal GetTarifH_C()
        {
            if (txtTarifH_C.Text != "")
            {
                txtTarifH_C.Text = txtTarifH_C.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifH_C.Text);
            }

            return 0;
        }

        public decimal GetTarifDemiJ_C()
        {
            if (txtTarifDemiJ_C.Text != "")
            {
                txtTarifDemiJ_C.Text = txtTarifDemiJ_C.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifDemiJ_C.Text);
            }

            return 0;
        }


        public decimal GetTarifJ_C()
        {
            if (txtTarifJ_C.Text != "")
            {
                txtTarifJ_C.Text = txtTarifJ_C.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifJ_C.Text);
            }

            return 0;
        }

        public decimal GetTarifJ_TTC_C()
        {
            if (txtTarif_TTC_J_C.Text != "")
            {
                txtTarif_TTC_J_C.Text = txtTarif_TTC_J_C.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarif_TTC_J_C.Text);
            }

            return 0;
        }

        public decimal GetTarif2J_C()
        {
            if (txtTarif2J_C.Text != "")
            {
                txtTarif2J_C.Text = txtTarif2J_C.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarif2J_C.Text);
            }
            return 0;
        }

        public decimal GetTarif3J_C()
        {
            if (txtTarif3J_C.Text != "")
            {
                txtTarif3J_C.Text = txtTarif3J_C.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarif3J_C.Text);
            }
            return 0;
        }

        public decimal GetTarif4J_C()
        {
            if (txtTarif4J_C.Text != "")
            {
                txtTarif4J_C.Text = txtTarif4J_C.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarif4J_C.Text);
            }
            return 0;
        }

        public decimal GetTarif5J_C()
        {
            if (txtTarif5J_C.Text != "")
            {
                txtTarif5J_C.Text = txtTarif5J_C.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarif5J_C.Text);
            }
            return 0;
        }


        public decimal GetTarifWeekend_C()
        {
            if (txtTarifWeekend_C.Text != "")
            {
                txtTarifWeekend_C.Text = txtTarifWeekend_C.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifWeekend_C.Text);
            }
            return 0;
        }

        public decimal GetTarifSemaine_C()
        {
            if (txtTarifSemaine_C.Text != "")
            {
                txtTarifSemaine_C.Text = txtTarifSemaine_C.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifSemaine_C.Text);
            }
            return 0;
        }

        public decimal GetTarifMois_C()
        {
            if (txtTarifMois_C.Text != "")
            {
                txtTarifMois_C.Text = txtTarifMois_C.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifMois_C.Text);
            }
            return 0;
        }

        public decimal GetTarifTrimestre_C()
        {
            if (txtTarifTrimestre_C.Text != "")
            {
                txtTarifTrimestre_C.Text = txtTarifTrimestre_C.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifTrimestre_C.Text);
            }
            return 0;
        }

        public decimal GetTarifAnnee_C()
        {
            if (txtTarifAnnee_C.Text != "")
            {
                txtTarifAnnee_C.Text = txtTarifAnnee_C.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifAnnee_C.Text);
            }
            return 0;
        }

        /// <summary>
        /// The three long-term rental amounts have getters. The count has none; UpdateTarif
        /// converts txtNbLoyer itself.
        /// </summary>
        public decimal GetTarifLLD_1erLoyer()
        {
            if (txt1erLoyer.Text != "")
            {
                txt1erLoyer.Text = txt1erLoyer.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txt1erLoyer.Text);
            }
            return 0;
        }

        public decimal GetTarifLLD_LoyerSuivant()
        {
            if (txtLoyerSuivant.Text != "")
            {
                txtLoyerSuivant.Text = txtLoyerSuivant.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtLoyerSuivant.Text);
            }
            return 0;
        }

        public decimal GetTarifLLD_OptionAchat()
        {
            if (txtOptionAchat.Text != "")
            {
                txtOptionAchat.Text = txtOptionAchat.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtOptionAchat.Text);
            }
            return 0;
        }

        /// <summary>
        /// The four insurance getters feed Assurance_1erJour, Assurance_JourSuivant and their TTC
        /// counterparts, one box each.
        /// </summary>
        public decimal GetTarifAssurance_1erJour()
        {
            if (txtAssur1erJour.Text != "")
            {
                txtAssur1erJour.Text = txtAssur1erJour.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtAssur1erJour.Text);
            }
            return 0;
        }

        public decimal GetTarifAssurance_JourSuivant()
        {
            if (txtAssurJourSuivant.Text != "")
            {
                txtAssurJourSuivant.Text = txtAssurJourSuivant.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtAssurJourSuivant.Text);
            }
            return 0;
        }

        public decimal GetTarifAssurance_TTC_1erJour()
        {
            if (txtAssur1erJour_TTC.Text != "")
            {
                txtAssur1erJour_TTC.Text = txtAssur1erJour_TTC.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtAssur1erJour_TTC.Text);
            }
            return 0;
        }

        public decimal GetTarifAssurance_TTC_JourSuivant()
        {
            if (txtAssurJourSuivant_TTC.Text != "")
            {
                txtAssurJourSuivant_TTC.Text = txtAssurJourSuivant_TTC.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtAssurJourSuivant_TTC.Text);
            }
            return 0;
        }


        /// <summary>
        /// The meal getters feed TarifRepasMatin, TarifRepasMidi and TarifRepasSoir in UpdateTarif.
        /// </summary>
        public decimal GetTarif_RepasMatin()
        {
            if (txtRepasMatin.Text != "")
            {
                txtRepasMatin.Text = txtRepasMatin.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtRepasMatin.Text);
            }
            return 0;
        }

        public decimal GetTarif_RepasMidi()
        {
            if (txtRepasMidi.Text != "")
            {
                txtRepasMidi.Text = txtRepasMidi.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtRepasMidi.Text);
            }
            return 0;
        }

        public decimal GetTarif_RepasSoir()
        {
            if (txtRepasSoir.Text != "")
            {
                txtRepasSoir.Text = txtRepasSoir.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtRepasSoir.Text);
            }
            return 0;
        }


        public decimal GetTarif_HonorairesAgence()
        {
            if (txtTarifHonorairesAgence.Text != "")
            {
                txtTarifHonorairesAgence.Text = txtTarifHonorairesAgence.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifHonorairesAgence.Text);
            }
            return 0;
        }

        /// <summary>
        /// Reads txtTarifAssurance. UpdateTarif stores it in PourcentageAssurance, not in the
        /// Assurance_ fields filled from the txtAssur boxes.
        /// </summary>
        public decimal GetTarif_Assurance()
        {
            if (txtTarifAssurance.Text != "")
            {
                txtTarifAssurance.Text = txtTarifAssurance.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifAssurance.Text);
            }
            return 0;
        }

        public decimal GetTarif_Nettoyage()
        {
            if (txtTarifNettoyage.Text != "")
            {
                txtTarifNettoyage.Text = txtTarifNettoyage.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifNettoyage.Text);
            }
            return 0;
        }

        public decimal GetTarif_TaxeSejour()
        {
            if (txtTarifTaxeSejour.Text != "")
            {
                txtTarifTaxeSejour.Text = txtTarifTaxeSejour.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifTaxeSejour.Text);
            }
            return 0;
        }

        public decimal GetTarif_AdulteSupp()
        {
            if (txtTarifSuppAdulte.Text != "")
            {
                txtTarifSuppAdulte.Text = txtTarifSuppAdulte.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifSuppAdulte.Text);
            }
            return 0;
        }

        public decimal GetTarif_EnfantSupp()
        {
            if (txtTarifSuppEnfant.Text != "")
            {
                txtTarifSuppEnfant.Text = txtTarifSuppEnfant.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifSuppEnfant.Text);
            }
            return 0;
        }

        public decimal GetTarif_Animaux()
        {
            if (txtTarifAnimaux.Text != "")
            {
                txtTarifAnimaux.Text = txtTarifAnimaux.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifAnimaux.Text);
            }
            return 0;
        }

        /// <summary>
        /// Reads txtTarifMenage, stored as TarifFemmeMenage. txtTarifNettoyage is a separate box
        /// stored as TarifNettoyageFinSejour.
        /// </summary>
        public decimal GetTarif_Menage()
        {
            if (txtTarifMenage.Text != "")
            {
                txtTarifMenage.Text = txtTarifMenage.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifMenage.Text);
            }
            return 0;
        }

        public decimal GetTarif_Draps()
        {
            if (txtTarifDraps.Text != "")
            {
                txtTarifDraps.Text = txtTarifDraps.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifDraps.Text);
            }
            return 0;
        }

        public decimal GetTarif_Linge()
        {
            if (txtTarifLinge.Text != "")
            {
                txtTarifLinge.Text = txtTarifLinge.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifLinge.Text);
            }
            return 0;
        }

        public decimal GetTarif_Vaisselle()
        {
            if (txtTarifVaisselle.Text != "")
            {
                txtTarifVaisselle.Text = txtTarifVaisselle.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifVaisselle.Text);
            }
            return 0;
        }

        public decimal GetTarif_Chauffage()
        {
            if (txtTarifChauffage.Text != "")
            {
                txtTarifChauffage.Text = txtTarifChauffage.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifChauffage.Text);
            }
            return 0;
        }

        /// <summary>
        /// Reads txtTarifElec; UpdateTarif stores it in TarifElec.
        /// </summary>
        public decimal GetTarif_Electricite()
        {
            if (txtTarifElec.Text != "")
            {
                txtTarifElec.Text = txtTarifElec.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifElec.Text);
            }
            return 0;
        }

        public decimal GetTarif_Gaz()
        {
            if (txtTarifGaz.Text != "")
            {
                txtTarifGaz.Text = txtTarifGaz.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifGaz.Text);
            }
            return 0;
        }

        public decimal GetTarif_Eau()
        {
            if (txtTarifEau.Text != "")
            {
                txtTarifEau.Text = txtTarifEau.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifEau.Text);
            }
            return 0;
        }

        public decimal GetTarif_Internet()
        {
            if (txtTarifInternet.Text != "")
            {
                txtTarifInternet.Text = txtTarifInternet.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifInternet.Text);
            }
            return 0;
        }

        /// <summary>
        /// Reads txtTarifOrdi; UpdateTarif stores it in TarifOrdinateur.
        /// </summary>
        public decimal GetTarif_Ordi()
        {
            if (txtTarifOrdi.Text != "")
            {
                txtTarifOrdi.Text = txtTarifOrdi.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifOrdi.Text);
            }
            return 0;
        }

        public decimal GetTarif_Wifi()
        {
            if (txtTarifWifi.Text != "")
            {
                txtTarifWifi.Text = txtTarifWifi.Text.Replace(".", ",");
                return CustomFonctionHelper.GetDecimalValue_FromString(txtTarifWifi.Text);
            }
            return 0;
        }


        #endregion

        /// <summary>
        /// Affiche le tarif de base disponible pour une villa
        /// </summary>
        public void ShowTarifBase()
        {
            // Does nothing when no item is set. A value is written only when it is above zero;
            // zero or negative leaves the box as it is, so text already in the box stays.
            // Convert.ToString uses the current culture, giving "12,5" under a comma culture and
            // "12.5" under a dot culture. Both pass validation once the dot is rewritten. Each
            // write raises the box's TextChanged handler.
            if (m_CurrentTarifBase != null)
            {
                if (m_CurrentTarifBase.Tarif_DemiH_A > 0)
                {
                    // On a freshly built control, an item holding 0 here leaves the box empty, and
                    // GetTarifDemiH_A later returns 0 for it.
                    txtTarifDemiH_A.Text = Convert.ToString(m_CurrentTarifBase.Tarif_DemiH_A);
                }

                if (m_CurrentTarifBase.Tarif_1H_A > 0)
                {
                    txtTarifH_A.Text = Convert.ToString(m_CurrentTarifBase.Tarif_1H_A);
                }

                if (m_CurrentTarifBase.Tarif_DemiJ_A > 0)
                {
                    txtTarifDemiJ_A.Text = Convert.ToString(m_CurrentTarifBase.Tarif_DemiJ_A);
                }

                if (m_CurrentTarifBase.Tarif_1J_A > 0)
                {
                    txtTarifJ_A.Text = Convert.ToString(m_CurrentTarifBase.Tarif_1J_A);
                }

                if (m_CurrentTarifBase.Tarif_TTC_1J_A > 0)
                {
                    txtTarif_TTC_J_A.Text = Convert.ToString(m_CurrentTarifBase.Tarif_TTC_1J_A);
                }

                if (m_CurrentTarifBase.Tarif_2J_A > 0)
                {
                    txtTarif2J_A.Text = Convert.ToString(m_CurrentTarifBase.Tarif_2J_A);
                }

                if (m_CurrentTarifBase.Tarif_3J_A > 0)
                {
                    txtTarif3J_A.Text = Convert.ToString(m_CurrentTarifBase.Tarif_3J_A);
                }

                if (m_CurrentTarifBase.Tarif_4J_A > 0)
                {
                    txtTarif4J_A.Text = Convert.ToString(m_CurrentTarifBase.Tarif_4J_A);
                }

                if (m_CurrentTarifBase.Tarif_5J_A > 0)
                {
                    txtTarif5J_A.Text = Convert.ToString(m_CurrentTarifBase.Tarif_5J_A);
                }

                if (m_CurrentTarifBase.Tarif_Weekend_A > 0)
                {
                    txtTarifWeekend_A.Text = Convert.ToString(m_CurrentTarifBase.Tarif_Weekend_A);
                }

                if (m_CurrentTarifBase.Tarif_Semaine_A > 0)
                {
                    txtTarifSemaine_A.Text = Convert.ToString(m_CurrentTarifBase.Tarif_Semaine_A);
                }

                if (m_CurrentTarifBase.Tarif_Mois_A > 0)
                {
                    txtTarifMois_A.Text = Convert.ToString(m_CurrentTarifBase.Tarif_Mois_A);
                }

                if (m_CurrentTarifBase.Tarif_Trimestre_A > 0)
                {
                    txtTarifTrimestre_A.Text = Convert.ToString(m_CurrentTarifBase.Tarif_Trimestre_A);
                }

                if (m_CurrentTarifBase.Tarif_Annee_A > 0)
                {
                    txtTarifAnnee_A.Text = Convert.ToString(m_CurrentTarifBase.Tarif_Annee_A);
                }


                // agence B
                if (m_CurrentTarifBase.Tarif_DemiH_B > 0)
                {
                    // B values are written even when AppliqueRestrictionPro has disabled the grid,
                    // so a restricted user still sees them greyed out.
                    txtTarifDemiH_B.Text = Convert.ToString(m_CurrentTarifBase.Tarif_DemiH_B);
                }

                if (m_CurrentTarifBase.Tarif_1H_B > 0)
                {
                    txtTarifH_B.Text = Convert.ToString(m_CurrentTarifBase.Tarif_1H_B);
                }

                if (m_CurrentTarifBase.Tarif_DemiJ_B > 0)
                {
                    txtTarifDemiJ_B.Text = Convert.ToString(m_CurrentTarifBase.Tarif_DemiJ_B);
                }

                if (m_CurrentTarifBase.Tarif_1J_B > 0)
                {
                    txtTarifJ_B.Text = Convert.ToString(m_CurrentTarifBase.Tarif_1J_B);
                }

                if (m_CurrentTarifBase.Tarif_TTC_1J_B > 0)
                {
                    txtTarif_TTC_J_B.Text = Convert.ToString(m_CurrentTarifBase.Tarif_TTC_1J_B);
                }

                if (m_CurrentTarifBase.Tarif_2J_B > 0)
                {
                    txtTarif2J_B.Text = Convert.ToString(m_CurrentTarifBase.Tarif_2J_B);
                }

                if (m_CurrentTarifBase.Tarif_3J_B > 0)
                {
                    txtTarif3J_B.Text = Convert.ToString(m_CurrentTarifBase.Tarif_3J_B);
                }

                if (m_CurrentTarifBase.Tarif_4J_B > 0)
                {
                    txtTarif4J_B.Text = Convert.ToString(m_CurrentTarifBase.Tarif_4J_B);
                }

                if (m_CurrentTarifBase.Tarif_5J_B > 0)
                {
                    txtTarif5J_B.Text = Convert.ToString(m_CurrentTarifBase.Tarif_5J_B);
                }

                if (m_CurrentTarifBase.Tarif_Weekend_B > 0)
                {
                    txtTarifWeekend_B.Text = Convert.ToString(m_CurrentTarifBase.Tarif_Weekend_B);
                }

                if (m_CurrentTarifBase.Tarif_Semaine_B > 0)
                {
                    txtTarifSemaine_B.Text = Convert.ToString(m_CurrentTarifBase.Tarif_Semaine_B);
                }

                if (m_CurrentTarifBase.Tarif_Mois_B > 0)
                {
                    txtTarifMois_B.Text = Convert.ToString(m_CurrentTarifBase.Tarif_Mois_B);
                }

                if (m_CurrentTarifBase.Tarif_Trimestre_B > 0)
                {
                    txtTarifTrimestre_B.Text = Convert.ToString(m_CurrentTarifBase.Tarif_Trimestre_B);
                }

                if (m_CurrentTarifBase.Tarif_Annee_B > 0)
                {
                    txtTarifAnnee_B.Text = Convert.ToString(m_CurrentTarifBase.Tarif_Annee_B);
                }



                //Agence C
                if (m_CurrentTarifBase.Tarif_DemiH_C > 0)
                {
                    // Grid C is filled like A and B, including txtTarif_TTC_J_C.
                    txtTarifDemiH_C.Text = Convert.ToString(m_CurrentTarifBase.Tarif_DemiH_C);
                }

                if (m_CurrentTarifBase.Tarif_1H_C > 0)
                {
                    txtTarifH_C.Text = Convert.ToString(m_CurrentTarifBase.Tarif_1H_C);
                }

                if (m_CurrentTarifBase.Tarif_DemiJ_C > 0)
                {
                    txtTarifDemiJ_C.Text = Convert.ToString(m_CurrentTarifBase.Tarif_DemiJ_C);
                }

                if (m_CurrentTarifBase.Tarif_1J_C > 0)
                {
                    txtTarifJ_C.Text = Convert.ToString(m_CurrentTarifBase.Tarif_1J_C);
                }

                if (m_CurrentTarifBase.Tarif_TTC_1J_C > 0)
                {
                    txtTarif_TTC_J_C.Text = Convert.ToString(m_CurrentTarifBase.Tarif_TTC_1J_C);
                }

                if (m_CurrentTarifBase.Tarif_2J_C > 0)
                {
                    txtTarif2J_C.Text = Convert.ToString(m_CurrentTarifBase.Tarif_2J_C);
                }

                if (m_CurrentTarifBase.Tarif_3J_C > 0)
                {
                    txtTarif3J_C.Text = Convert.ToString(m_CurrentTarifBase.Tarif_3J_C);
                }

                if (m_CurrentTarifBase.Tarif_4J_C > 0)
                {
                    txtTarif4J_C.Text = Convert.ToString(m_CurrentTarifBase.Tarif_4J_C);
                }

                if (m_CurrentTarifBase.Tarif_5J_C > 0)
                {
                    txtTarif5J_C.Text = Convert.ToString(m_CurrentTarifBase.Tarif_5J_C);
                }

                if (m_CurrentTarifBase.Tarif_Weekend_C > 0)
                {
                    txtTarifWeekend_C.Text = Convert.ToString(m_CurrentTarifBase.Tarif_Weekend_C);
                }

                if (m_CurrentTarifBase.Tarif_Semaine_C > 0)
                {
                    txtTarifSemaine_C.Text = Convert.ToString(m_CurrentTarifBase.Tarif_Semaine_C);
                }

                if (m_CurrentTarifBase.Tarif_Mois_C > 0)
                {
                    txtTarifMois_C.Text = Convert.ToString(m_CurrentTarifBase.Tarif_Mois_C);
                }

                if (m_CurrentTarifBase.Tarif_Trimestre_C > 0)
                {
                    txtTarifTrimestre_C.Text = Convert.ToString(m_CurrentTarifBase.Tarif_Trimestre_C);
                }

                if (m_CurrentTarifBase.Tarif_Annee_C > 0)
                {
                    txtTarifAnnee_C.Text = Convert.ToString(m_CurrentTarifBase.Tarif_Annee_C);
                }

                //LLD
                if (m_CurrentTarifBase.LLD_1erLoyer > 0)
                {
                    // The long-term rental amounts go back to the boxes that CheckFormatTarif
                    // checks with the decimal pattern.
                    txt1erLoyer.Text = Convert.ToString(m_CurrentTarifBase.LLD_1erLoyer);
                }

                if (m_CurrentTarifBase.LLD_LoyerSuivant > 0)
                {
                    txtLoyerSuivant.Text = Convert.ToString(m_CurrentTarifBase.LLD_LoyerSuivant);
                }

                if (m_CurrentTarifBase.LLD_OptionAchat > 0)
                {
                    txtOptionAchat.Text = Convert.ToString(m_CurrentTarifBase.LLD_OptionAchat);
                }

                if (m_CurrentTarifBase.LLD_NbLoyer > 0)
                {
                    // A count written by UpdateTarif comes from Convert.ToInt16, so it is a whole
                    // number whose text passes the Int32 check in CheckFormatTarif.
                    txtNbLoyer.Text = Convert.ToString(m_CurrentTarifBase.LLD_NbLoyer);
                }

                //Assurance
                if (m_CurrentTarifBase.Assurance_1erJour > 0)
                {
                    // The plain and TTC insurance values each go to their own box. Nothing derives
                    // one from the other.
                    txtAssur1erJour.Text = Convert.ToString(m_CurrentTarifBase.Assurance_1erJour);
                }

                if (m_CurrentTarifBase.Assurance_JourSuivant > 0)
                {
                    txtAssurJourSuivant.Text = Convert.ToString(m_CurrentTarifBase.Assurance_JourSuivant);
                }

                if (m_CurrentTarifBase.AssuranceTTC_1erJour > 0)
                {
                    txtAssur1erJour_TTC.Text = Convert.ToString(m_CurrentTarifBase.AssuranceTTC_1erJour);
                }

                if (m_CurrentTarifBase.AssuranceTTC_JourSuivant > 0)
                {
                    txtAssurJourSuivant_TTC.Text = Convert.ToString(m_CurrentTarifBase.AssuranceTTC_JourSuivant);
                }


                //Extra
                if (m_CurrentTarifBase.TarifHonoraireAgence > 0)
                {
                    // The extras are written in the same order that UpdateTarif reads them back,
                    // which makes the two lists easy to compare when a field is added.
                    txtTarifHonorairesAgence.Text = Convert.ToString(m_CurrentTarifBase.TarifHonoraireAgence);
                }

                if (m_CurrentTarifBase.TarifNettoyageFinSejour > 0)
                {
                    txtTarifNettoyage.Text = Convert.ToString(m_CurrentTarifBase.TarifNettoyageFinSejour);
                }

                if (m_CurrentTarifBase.PourcentageAssurance > 0)
                {
                    // PourcentageAssurance goes to txtTarifAssurance in the extras, not to the
                    // txtAssur boxes above.
                    txtTarifAssurance.Text = Convert.ToString(m_CurrentTarifBase.PourcentageAssurance);
                }

                if (m_CurrentTarifBase.TarifRepasMatin > 0)
                {
                    txtRepasMatin.Text = Convert.ToString(m_CurrentTarifBase.TarifRepasMatin);
                }

                if (m_CurrentTarifBase.TarifRepasMidi > 0)
                {
                    txtRepasMidi.Text = Convert.ToString(m_CurrentTarifBase.TarifRepasMidi);
                }

                if (m_CurrentTarifBase.TarifRepasSoir > 0)
                {
                    txtRepasSoir.Text = Convert.ToString(m_CurrentTarifBase.TarifRepasSoir);
                }

                if (m_CurrentTarifBase.TarifTaxeSejour > 0)
                {
                    txtTarifTaxeSejour.Text = Convert.ToString(m_CurrentTarifBase.TarifTaxeSejour);
                }

                if (m_CurrentTarifBase.TarifAdultSupp > 0)
                {
                    txtTarifSuppAdulte.Text = Convert.ToString(m_CurrentTarifBase.TarifAdultSupp);
                }

                if (m_CurrentTarifBase.TarifEnfantSupp > 0)
                {
                    txtTarifSuppEnfant.Text = Convert.ToString(m_CurrentTarifBase.TarifEnfantSupp);
                }

                if (m_CurrentTarifBase.TarifFournitureDrap > 0)
                {
                    txtTarifDraps.Text = Convert.ToString(m_CurrentTarifBase.TarifFournitureDrap);
                }

                if (m_CurrentTarifBase.TarifFournitureLinge > 0)
                {
                    txtTarifLinge.Text = Convert.ToString(m_CurrentTarifBase.TarifFournitureLinge);
                }

                if (m_CurrentTarifBase.TarifFournitureVaisselle > 0)
                {
                    txtTarifVaisselle.Text = Convert.ToString(m_CurrentTarifBase.TarifFournitureVaisselle);
                }

                if (m_CurrentTarifBase.TarifAnimal > 0)
                {
                    txtTarifAnimaux.Text = Convert.ToString(m_CurrentTarifBase.TarifAnimal);
                }

                if (m_CurrentTarifBase.TarifFemmeMenage > 0)
                {
                    txtTarifMenage.Text = Convert.ToString(m_CurrentTarifBase.TarifFemmeMenage);
                }

                if (m_CurrentTarifBase.TarifInternet > 0)
                {
                    txtTarifInternet.Text = Convert.ToString(m_CurrentTarifBase.TarifInternet);
                }

                if (m_CurrentTarifBase.TarifChauffage > 0)
                {
                    txtTarifChauffage.Text = Convert.ToString(m_CurrentTarifBase.TarifChauffage);
                }

                if (m_CurrentTarifBase.TarifElec > 0)
                {
                    txtTarifElec.Text = Convert.ToString(m_CurrentTarifBase.TarifElec);
                }

                if (m_CurrentTarifBase.TarifOrdinateur > 0)
                {
                    txtTarifOrdi.Text = Convert.ToString(m_CurrentTarifBase.TarifOrdinateur);
                }

                if (m_CurrentTarifBase.TarifGaz > 0)
                {
                    txtTarifGaz.Text = Convert.ToString(m_CurrentTarifBase.TarifGaz);
                }

                if (m_CurrentTarifBase.TarifEau > 0)
                {
                    txtTarifEau.Text = Convert.ToString(m_CurrentTarifBase.TarifEau);
                }

                if (m_CurrentTarifBase.TarifWifi > 0)
                {
                    txtTarifWifi.Text = Convert.ToString(m_CurrentTarifBase.TarifWifi);
                }

            }
        }


        /// <summary>
        /// Mise à jour du tarif de base
        /// </summary>
        public void UpdateTarif()
        {
            // Does not validate; run CheckValues first so every getter meets text that matched the
            // pattern. A new item is created only when none is set. Otherwise the fields of the
            // existing object are overwritten in place.
            if (m_CurrentTarifBase == null)
            {
                m_CurrentTarifBase = new TarifsBaseItem();
            }

            // Every decimal field is assigned, so an empty box resets the stored value to 0
            // instead of keeping it. For example, a stored 700 for Tarif_Semaine_A becomes 0 after
            // txtTarifSemaine_A is cleared and this method runs.
            m_CurrentTarifBase.Tarif_DemiH_A = GetTarifDemiH_A();
            m_CurrentTarifBase.Tarif_1H_A = GetTarifH_A();
            m_CurrentTarifBase.Tarif_DemiJ_A = GetTarifDemiJ_A();
            m_CurrentTarifBase.Tarif_1J_A = GetTarifJ_A();
            m_CurrentTarifBase.Tarif_TTC_1J_A = GetTarifJ_TTC_A();
            m_CurrentTarifBase.Tarif_2J_A = GetTarif2J_A();
            m_CurrentTarifBase.Tarif_3J_A = GetTarif3J_A();
            m_CurrentTarifBase.Tarif_4J_A = GetTarif4J_A();
            m_CurrentTarifBase.Tarif_5J_A = GetTarif5J_A();
            m_CurrentTarifBase.Tarif_Weekend_A = GetTarifWeekend_A();
            m_CurrentTarifBase.Tarif_Semaine_A = GetTarifSemaine_A();
            m_CurrentTarifBase.Tarif_Mois_A = GetTarifMois_A();
            m_CurrentTarifBase.Tarif_Trimestre_A = GetTarifTrimestre_A();
            m_CurrentTarifBase.Tarif_Annee_A = GetTarifAnnee_A();

            // B and C are written even when their boxes are disabled. A value ShowTarifBase
            // displayed is read back as the same number. A zero or negative one, left as an empty
            // box, comes back as 0.
            m_CurrentTarifBase.Tarif_DemiH_B = GetTarifDemiH_B();
            m_CurrentTarifBase.Tarif_1H_B = GetTarifH_B();
            m_CurrentTarifBase.Tarif_DemiJ_B = GetTarifDemiJ_B();
            m_CurrentTarifBase.Tarif_1J_B = GetTarifJ_B();
            m_CurrentTarifBase.Tarif_TTC_1J_B = GetTarifJ_TTC_B();
            m_CurrentTarifBase.Tarif_2J_B = GetTarif2J_B();
            m_CurrentTarifBase.Tarif_3J_B = GetTarif3J_B();
            m_CurrentTarifBase.Tarif_4J_B = GetTarif4J_B();
            m_CurrentTarifBase.Tarif_5J_B = GetTarif5J_B();
            m_CurrentTarifBase.Tarif_Weekend_B = GetTarifWeekend_B();
            m_CurrentTarifBase.Tarif_Semaine_B = GetTarifSemaine_B();
            m_CurrentTarifBase.Tarif_Mois_B = GetTarifMois_B();
            m_CurrentTarifBase.Tarif_Trimestre_B = GetTarifTrimestre_B();
            m_CurrentTarifBase.Tarif_Annee_B = GetTarifAnnee_B();

            m_CurrentTarifBase.Tarif_DemiH_C = GetTarifDemiH_C();
            m_CurrentTarifBase.Tarif_1H_C = GetTarifH_C();
            m_CurrentTarifBase.Tarif_DemiJ_C = GetTarifDemiJ_C();
            m_CurrentTarifBase.Tarif_1J_C = GetTarifJ_C();
            m_CurrentTarifBase.Tarif_TTC_1J_C = GetTarifJ_TTC_C();
            m_CurrentTarifBase.Tarif_2J_C = GetTarif2J_C();
            m_CurrentTarifBase.Tarif_3J_C = GetTarif3J_C();
            m_CurrentTarifBase.Tarif_4J_C = GetTarif4J_C();
            m_CurrentTarifBase.Tarif_5J_C = GetTarif5J_C();
            m_CurrentTarifBase.Tarif_Weekend_C = GetTarifWeekend_C();
            m_CurrentTarifBase.Tarif_Semaine_C = GetTarifSemaine_C();
            m_CurrentTarifBase.Tarif_Mois_C = GetTarifMois_C();
            m_CurrentTarifBase.Tarif_Trimestre_C = GetTarifTrimestre_C();
            m_CurrentTarifBase.Tarif_Annee_C = GetTarifAnnee_C();

            // Each getter call also rewrites dots in its box, so after this method the boxes show
            // commas where the user typed dots.
            m_CurrentTarifBase.LLD_1erLoyer = GetTarifLLD_1erLoyer();
            m_CurrentTarifBase.LLD_LoyerSuivant = GetTarifLLD_LoyerSuivant();
            m_CurrentTarifBase.LLD_OptionAchat = GetTarifLLD_OptionAchat();
            // Unlike the decimal fields, an empty count box writes nothing, so LLD_NbLoyer keeps
            // its previous value. Convert.ToInt16 parses with the current culture and accepts
            // surrounding spaces, like the trimmed TryParse in CheckFormatTarif.
            if (txtNbLoyer.Text != "")
            {
                m_CurrentTarifBase.LLD_NbLoyer = Convert.ToInt16(txtNbLoyer.Text);
            }

            m_CurrentTarifBase.Assurance_1erJour = GetTarifAssurance_1erJour();
            m_CurrentTarifBase.Assurance_JourSuivant = GetTarifAssurance_JourSuivant();
            m_CurrentTarifBase.AssuranceTTC_1erJour = GetTarifAssurance_TTC_1erJour();
            m_CurrentTarifBase.AssuranceTTC_JourSuivant = GetTarifAssurance_TTC_JourSuivant();

            // PourcentageAssurance comes from GetTarif_Assurance, which reads txtTarifAssurance,
            // while the Assurance_ fields above come from the txtAssur boxes.
            m_CurrentTarifBase.TarifHonoraireAgence = GetTarif_HonorairesAgence();
            m_CurrentTarifBase.TarifNettoyageFinSejour = GetTarif_Nettoyage();
            m_CurrentTarifBase.PourcentageAssurance = GetTarif_Assurance();

            // The remaining extras map one getter to one field. A getter name may differ from its
            // field, as with GetTarif_Ordi for TarifOrdinateur and GetTarif_Menage for
            // TarifFemmeMenage.
            m_CurrentTarifBase.TarifRepasMatin = GetTarif_RepasMatin();
            m_CurrentTarifBase.TarifRepasMidi = GetTarif_RepasMidi();
            m_CurrentTarifBase.TarifRepasSoir = GetTarif_RepasSoir();
            m_CurrentTarifBase.TarifTaxeSejour = GetTarif_TaxeSejour();
            m_CurrentTarifBase.TarifAdultSupp = GetTarif_AdulteSupp();
            m_CurrentTarifBase.TarifEnfantSupp = GetTarif_EnfantSupp();
            m_CurrentTarifBase.TarifFournitureDrap = GetTarif_Draps();
            m_CurrentTarifBase.TarifFournitureLinge = GetTarif_Linge();
            m_CurrentTarifBase.TarifFournitureVaisselle = GetTarif_Vaisselle();
            m_CurrentTarifBase.TarifAnimal = GetTarif_Animaux();
            m_CurrentTarifBase.TarifFemmeMenage = GetTarif_Menage();
            m_CurrentTarifBase.TarifInternet = GetTarif_Internet();
            m_CurrentTarifBase.TarifChauffage = GetTarif_Chauffage();
            m_CurrentTarifBase.TarifElec = GetTarif_Electricite();
            m_CurrentTarifBase.TarifOrdinateur = GetTarif_Ordi();
            m_CurrentTarifBase.TarifGaz = GetTarif_Gaz();
            m_CurrentTarifBase.TarifEau = GetTarif_Eau();
            m_CurrentTarifBase.TarifWifi = GetTarif_Wifi();

        }

    }

}
