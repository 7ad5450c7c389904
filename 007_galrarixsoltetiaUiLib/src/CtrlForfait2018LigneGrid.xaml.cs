/*
 * Hosts an editable WPF grid of Forfait2018Ligne lines for one forfait and keeps their HT, TVA and
 * TTC totals in three text boxes. The caller sets AppContext and either IdForfait or
 * CurrentForfaitLigneList. It then calls PerformLoad to fetch the reference lists from the
 * Soltetia services, and ShowLigneForfait to load, enrich and bind the lines. Adding and editing
 * go through a CtrlFactLigne2018 dialog hosted in FrmContainer, with Tarification2018Helper
 * converting between invoice lines and forfait lines; deleting and in-cell edits change the bound
 * ObservableCollection directly. Each change ends by rebuilding or refreshing that collection and
 * recomputing the totals, and UpdateLigneForfait must run before GetLignesForfait for the grid's
 * rows to reach the returned list.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.ServiceStd;
using galrarix.soltetia.UiLibForm;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;

namespace galrarix.soltetia.UiLib
{
    /// <summary>
    /// Interaction logic for CtrlForfait2018LigneGrid.xaml
    /// </summary>
    public partial class CtrlForfait2018LigneGrid : UserControl, IContainable
    {

        #region Declaration - Variables 

        #region Reference service Soltetia

        /// <summary>
        /// Reference lists filled by PerformLoad. The family, account, item and base-tariff lists
        /// are handed to the line dialog when adding, and the article list is used by
        /// LoadArticleComptable.
        /// </summary>
        FamilleComptableList m_LstFamilleComptable;
        ArticleComptableList m_LstArticleComptable;
        CompteComptableList m_LstCompteComptable;
        TauxTVAList m_LstTauxTva;
        JournalComptableList m_LstJournalComptable;
        ItemList m_LstItem;
        TarifsBaseItemList m_LstTarifBaseItem;

        #endregion

        /// <summary>
        /// ItemsSource of the grid. It is built from CurrentForfaitLignes with the same line
        /// objects but its own membership, so adding or removing rows changes only this collection
        /// until UpdateLigneForfait copies it back. ShowLigneForfait and each add replace it with a
        /// new instance.
        /// </summary>
        public ObservableCollection<Forfait2018Ligne> m_lstLigneGridCollection;

        #region Variables interne

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private ErrorHelper m_ErrorHelper = new ErrorHelper();

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private ParametrageGeneral m_AppContext;

        public Forfait2018LigneList m_ForfaitLignes;

        /// <summary>
        /// The forfait's lines as the caller sees them: set by the caller, loaded from the service
        /// by ShowLigneForfait, or rebuilt from the grid by UpdateLigneForfait.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private Forfait2018LigneList m_CurrentForfaitLignes;

        /// <summary>
        /// Id used to query stored lines; a value of 0 or less skips the query.
        /// RefreshAndGetAllRowItem also stamps it onto every row.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_IdForfait;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_TitreFormulaire;

        private Tarification2018Helper m_helperForfait;

        /// <summary>
        /// Services are created once in the constructor and reused by PerformLoad and
        /// LoadLigneForfait.
        /// </summary>
        private ITarification2018Service m_svcForfait2018;
        private IServiceFacture2018 m_svcFact2018;
        private IServiceItem m_svcItem;
        private IServiceTarification m_svcTarification;


        #endregion

        #endregion

        #region ------------ METHODES SOLTETIA

        public Forfait2018LigneList CurrentForfaitLigneList
        {
            get { return m_CurrentForfaitLignes; }
            set { m_CurrentForfaitLignes = value; }
        }


        public int IdForfait
        {
            get { return m_IdForfait; }
            set { m_IdForfait = value; }
        }

        public ParametrageGeneral AppContext
        {
            get { return m_AppContext; }
            set { m_AppContext = value; }
        }

        public string TitreFormulaire
        {
            get { return m_TitreFormulaire; }
            set { m_TitreFormulaire = value; }
        }

        public ErrorHelper ErrorHelper
        {
            get { return m_ErrorHelper; }
            set { m_ErrorHelper = value; }
        }

        #endregion

        /// <summary>
        /// Constructor method
        /// </summary>
        public CtrlForfait2018LigneGrid()
        {
            this.InitializeComponent();
            // Starts with empty collections, so GetLignesForfait and UpdateLigneForfait work even
            // before ShowLigneForfait runs.
            m_lstLigneGridCollection = new ObservableCollection<Forfait2018Ligne>();
            m_helperForfait = new Tarification2018Helper();
            m_CurrentForfaitLignes = new Forfait2018LigneList();

            //Services soltetia
            m_svcForfait2018 = ServiceFactory.CreateTarification2018Service();
            m_svcFact2018 = ServiceFactory.CreateServiceFacture2018();
            m_svcItem = ServiceFactory.CreateServiceItem();
            m_svcTarification = ServiceFactory.CreateServiceTarification();
           
        }

        /// <summary>
        ///  Method for load referential
        /// </summary>
        public void PerformLoad()
        {

            //display control
            if (m_AppContext.LimiteA2Decimal)
            {
                // AppContext must be set before PerformLoad is called. The n2 or n4 format applies
                // only to the displayed quantity, unit price and line total columns; the total
                // text boxes always use two decimals.
                colQty.Binding.StringFormat = "{0:n2}";
                colMontantUnit.Binding.StringFormat = "{0:n2}";
                colTotalHT.Binding.StringFormat = "{0:n2}";
            }
            else
            {
                colQty.Binding.StringFormat = "{0:n4}";
                colMontantUnit.Binding.StringFormat = "{0:n4}";
                colTotalHT.Binding.StringFormat = "{0:n4}";
            }

            //Use our own database functionality
            m_LstFamilleComptable = m_svcFact2018.GetFamilleComptableList();
            // PerformLoad must run before ShowLigneForfait, because LoadArticleComptable skips the
            // article lookup while the article list is still null, and before any add, because the
            // add dialog receives these lists.
            m_LstCompteComptable = m_svcFact2018.GetCompteComptableList();
            m_LstTauxTva = m_svcFact2018.GetTauxTVAList();
            m_LstJournalComptable = m_svcFact2018.GetJournalComptableList();
            m_LstItem = m_svcItem.GetItemList(m_AppContext.ModeClassementItem);
            m_LstTarifBaseItem = m_svcTarification.GetTarifBaseItemList();

            //article 2018
            m_LstArticleComptable = m_svcFact2018.GetArticleComptableList(false);

        }

         /// <summary>
        ///  Method for get lignes forfait
        /// </summary>
        public Forfait2018LigneList GetLignesForfait()
        {
            // Returns the list as last synced; grid additions and deletions appear only after
            // UpdateLigneForfait.
            return m_CurrentForfaitLignes;
        }

        /// <summary>
        /// Method for get total HT
        /// </summary>
        public decimal GetTotal_HT()
        {
            // Totals are parsed back from the text boxes, so they carry the two-decimal rounding
            // and current-culture format applied by RecalculeMontantTotalForfait. Before the first
            // recalculation the text is empty and 0 is returned.
            if (txtTotalHT.Text != "")
            {
                return Convert.ToDecimal(txtTotalHT.Text);
            }
            else
            {
                return 0;
            }
        }

        /// <summary>
        /// Method for get total TVA
        /// </summary>
        public decimal GetTotal_TVA()
        {
            if (txtTotalTVA.Text != "")
            {
                return Convert.ToDecimal(txtTotalTVA.Text);
            }
            else
            {
                return 0;
            }
        }

        /// <summary>
        /// Method for get total TTC
        /// </summary>
        public decimal GetTotal_TTC()
        {
            if (txtTotalTTC.Text != "")
            {
                return Convert.ToDecimal(txtTotalTTC.Text);
            }
            else
            {
                return 0;
            }
        }

        #region ------------ METHODES INTERFACE : Prototype Window contener

        ContainableProperties IContainable.Properties
        {
            get
            {
                // A new instance is returned on each read: no accept button and no close button
                // for the hosting container.
                ContainableProperties basProp = new ContainableProperties();
                basProp.Title = "Lignes tarification... ";
                basProp.BackColor = System.Drawing.Color.AliceBlue;
                basProp.NoAcceptBouton = true;
                basProp.AffichageBoutonFermer = false;

                return basProp;
            }
        }

        ContainableEvents IContainable.CustomEvents
        {
            get
            {
                // No custom events are exposed; a fresh empty instance is returned each time.
                return new ContainableEvents();
            }
        }

        bool IContainable.PerformOK()
        {
            // The container accepts OK only when CheckValues passes; CheckValues has already shown
            // the failure message.
            if (this.CheckValues())
                return true;
            else
                return false;
        }

        bool IContainable.PerformClosing()
        {
            // Closing is never blocked.
            return true;
        }

        #endregion

        #region ------------ METHODES INTERNE

        /// <summary>
        /// Méthode de validation des valeurs saisies.
        /// </summary>
        public bool CheckValues()
        {
            // Each check is ANDed into the result and appends its own text to sbMessage; the
            // message box, headed by the fixed line, is shown only when some check fails.
            bool bReturn = true;

            System.Text.StringBuilder sbMessage = new System.Text.StringBuilder();
            sbMessage.Append("Certains champs contiennent des erreurs :" + System.Environment.NewLine + System.Environment.NewLine);

            bReturn &= this.CheckLibelle(sbMessage);
            
            if (bReturn == false)
            {
                System.Windows.MessageBox.Show(sbMessage.ToString());
            }

            return bReturn;
        }

        /// <summary>
        /// Méthode de validation du libellé
        /// </summary>
        bool CheckLibelle(System.Text.StringBuilder _st)
        {
            // Accepts every label and adds nothing to the message.
            return true;
        }
        #endregion

        public void ShowLigneForfait()
        {
            // on recupere les lignes forfait si le forfait existe déjà
            if (m_CurrentForfaitLignes == null || m_CurrentForfaitLignes.Count == 0)
            {
                // The service is queried only when no lines were supplied through
                // CurrentForfaitLigneList; lines the caller supplied are shown as they are.
                LoadLigneForfait();
            }

            if (m_CurrentForfaitLignes == null)
            {
                // Covers a null list left when IdForfait is 0 or less, so the grid always receives
                // a list, possibly empty.
                m_CurrentForfaitLignes = new Forfait2018LigneList();
            }

            // On complete les spécificités des lignes forfait
            LoadArticleComptable();

            //Load from collection
            m_lstLigneGridCollection = new ObservableCollection<Forfait2018Ligne>(m_CurrentForfaitLignes);

            //Attach to grid datasource
            dataGridForfaitLigne.ItemsSource = m_lstLigneGridCollection;

            // Totals are computed from the grid items, which now reflect the newly bound
            // collection.
            RecalculeMontantTotalForfait();
        }

        /// <summary>
        /// Méthode de récupération des lignes du forfait
        /// </summary>
        private void LoadLigneForfait()
        {
            if (m_IdForfait > 0)
            {
                m_CurrentForfaitLignes = m_svcForfait2018.GetListLigneForfaitByIdForfait(m_IdForfait, string.Empty);
            }
        }

        /// <summary>
        /// Méthode de recup d'article comptable pour les lignes forfait
        /// </summary>
        private void LoadArticleComptable()
        {
            // Lines with IdArticleComptable of 0 or less keep their current Article; the others
            // get the matching entry from the reference list via GetById.
            if (m_CurrentForfaitLignes != null && m_CurrentForfaitLignes.Count > 0 && m_LstArticleComptable != null)
            {
                foreach (Forfait2018Ligne ligne in m_CurrentForfaitLignes)
                {
                    if (ligne.IdArticleComptable > 0)
                    {
                        ligne.Article = m_LstArticleComptable.GetById(ligne.IdArticleComptable);
                    }
                }
            }
        }

        /// <summary>
        /// Méthode d'ajour des lignes forfait à la liste
        /// </summary>
        public void UpdateLigneForfait()
        {
            if (m_CurrentForfaitLignes == null)
            {
                m_CurrentForfaitLignes = new Forfait2018LigneList();
            }
            // The list is cleared and refilled with the grid's rows in their current item order;
            // items that are not lines, such as the new-row placeholder, are skipped.
            m_CurrentForfaitLignes.Clear();


            foreach (Object obj in dataGridForfaitLigne.Items)
            {
                Forfait2018Ligne ligne = obj as Forfait2018Ligne;
                if (ligne != null)
                {
                    m_CurrentForfaitLignes.Add(ligne);
                }
            }
        }

        #region  GESTION DES LIGNES GRID

        private void BtnAddLigne_Click(object sender, RoutedEventArgs e)
        {
            CtrlFactLigne2018 newCurrentFactLigne = new CtrlFactLigne2018();
            newCurrentFactLigne.LstFamilleComptable = this.m_LstFamilleComptable;
            newCurrentFactLigne.LstCompteComptable = this.m_LstCompteComptable;
            newCurrentFactLigne.AppContext = this.m_AppContext;
            newCurrentFactLigne.LstItem = this.m_LstItem;
            newCurrentFactLigne.LstTarifBaseItem = this.m_LstTarifBaseItem;
            // PerformLoad is called only after the reference lists and AppContext are assigned,
            // since the dialog loads from them.
            newCurrentFactLigne.PerformLoad();

            FrmContainer objContainer = new FrmContainer(newCurrentFactLigne);

            if (objContainer.ShowDialog() == System.Windows.Forms.DialogResult.OK)
            {
                // updateFactLigne2018 is called before CurrentFactLigne2018 is read, in the same
                // way as in ContextMenu_Edit.
                newCurrentFactLigne.updateFactLigne2018();
                FactLigne2018 currentFactLigne2018 = newCurrentFactLigne.CurrentFactLigne2018;
                Forfait2018Ligne ligneForfait = m_helperForfait.ConvertiFactLigneToForfaitLigne(currentFactLigne2018);
                m_lstLigneGridCollection.Add(ligneForfait);
                // LINQ OrderBy is stable, so rows with equal OrdreLigneSurForfait keep their
                // insertion order; rows ordered 1, 3 plus a new 2 become 1, 2, 3. The sort yields
                // a new collection, so the field and the grid source are both reassigned.
                m_lstLigneGridCollection = new ObservableCollection<Forfait2018Ligne>(m_lstLigneGridCollection.OrderBy(obj => obj.OrdreLigneSurForfait));
                dataGridForfaitLigne.ItemsSource = m_lstLigneGridCollection;
                this.RecalculeMontantTotalForfait();
            }
        }

        private void ContextMenu_Edit(object sender, RoutedEventArgs e)
        {
            Forfait2018Ligne SelectedRow = dataGridForfaitLigne.SelectedItem as Forfait2018Ligne;

            if (SelectedRow != null)
            {
                CtrlFactLigne2018 newCurrentFactLigne = new CtrlFactLigne2018();
                newCurrentFactLigne.LstFamilleComptable = this.m_LstFamilleComptable;
                newCurrentFactLigne.LstCompteComptable = this.m_LstCompteComptable;
                newCurrentFactLigne.AppContext = this.m_AppContext;
                // The dialog works on a FactLigne2018 built from the selected row; the row itself
                // is written only on OK, by ConvertiFactLigneToForfaitLigneDejaExistante.
                newCurrentFactLigne.CurrentFactLigne2018 = m_helperForfait.ConvertiForfaitLigneToFactLigne(SelectedRow);
                newCurrentFactLigne.PerformLoad();
                // ShowFactLigne2018 runs after PerformLoad so the converted line is displayed with
                // the loaded lists.
                newCurrentFactLigne.ShowFactLigne2018();

                FrmContainer objContainer = new FrmContainer(newCurrentFactLigne);

                if (objContainer.ShowDialog() == System.Windows.Forms.DialogResult.OK)
                {
                    newCurrentFactLigne.updateFactLigne2018();

                    // The dialog's values are written into the same row object, so the row keeps
                    // its place in the collection; RefreshAndGetAllRowItem then re-adds all rows
                    // so the grid shows the new values.
                    m_helperForfait.ConvertiFactLigneToForfaitLigneDejaExistante(newCurrentFactLigne.CurrentFactLigne2018, SelectedRow);
                    RefreshAndGetAllRowItem();
                    this.RecalculeMontantTotalForfait();
                }
            }
        }



        private void ContextMenu_Delete(object sender, RoutedEventArgs e)
        {
            if (dataGridForfaitLigne.Items != null && dataGridForfaitLigne.SelectedItem != null)
            {

                  Forfait2018Ligne SelectedRow = dataGridForfaitLigne.SelectedItem as Forfait2018Ligne;


                    // A WinForms OK/Cancel box names the line's label; only OK deletes.
                    if (SelectedRow != null && System.Windows.Forms.MessageBox.Show("Etes vous certain de vouloir supprimer la ligne : " + SelectedRow.LibelleLigne, "", System.Windows.Forms.MessageBoxButtons.OKCancel) == System.Windows.Forms.DialogResult.OK)
                    {
                        if (SelectedRow != null)
                        {
                            // Removed from the bound collection only; CurrentForfaitLignes keeps
                            // it until UpdateLigneForfait runs.
                            m_lstLigneGridCollection.Remove(SelectedRow);
                        }
                        RefreshAndGetAllRowItem();
                        this.RecalculeMontantTotalForfait();
                    }
                }
               
        }

        private void dataGridForfaitLigne_CellEditEnding(object sender, DataGridCellEditEndingEventArgs e)
        {
            try
            {
                // Only committed edits are handled; a cancelled edit changes nothing.
                if (e.EditAction != DataGridEditAction.Commit) return;
                //Toute les autres colonne sont uniquement calculer au niveau de la ligne
                if (e.Column.DisplayIndex == colLibelle.DisplayIndex)
                {
                    // Columns are identified by comparing DisplayIndex with the named columns, and
                    // the row is taken from SelectedItem. An empty label is ignored and the
                    // previous label is kept.
                    Forfait2018Ligne wRowObject = dataGridForfaitLigne.SelectedItem as Forfait2018Ligne;
                    TextBox textBox = e.EditingElement as TextBox;
                    if ((wRowObject != null) && (textBox != null) && textBox.Text != "")
                    {

                        wRowObject.LibelleLigne = textBox.Text;                      

                    }
                }

                 if (e.Column.DisplayIndex == colMontantUnit.DisplayIndex)
                {
                    Forfait2018Ligne wRowObject = dataGridForfaitLigne.SelectedItem as Forfait2018Ligne;
                    TextBox textBox = e.EditingElement as TextBox;
                    if ((wRowObject != null) && (textBox != null) && textBox.Text != "")
                    {
                        if (textBox.Text.Contains("."))
                        {
                            textBox.Text = textBox.Text.Replace(",", "");
                        }
                        // Commas are stripped first when a dot is also present; the helper reads
                        // the dot or comma left as the decimal separator whatever the culture, so
                        // "1,234.5" gives 1234.5.
                        wRowObject.MontantUnitaire = CustomFonctionHelper.GetDecimalValue_FromString(textBox.Text);
                    }
                    else
                    {
                        // For the numeric columns, an empty entry sets the value to 0 instead of
                        // keeping the old one.
                        wRowObject.MontantUnitaire = 0;
                    }
                }


                 // The reduction is a percentage; RecalculeMontantTotalForfait applies it only
                 // when it lies strictly between 0 and 100.
                 if (e.Column.DisplayIndex == colReduc.DisplayIndex)
                {
                    Forfait2018Ligne wRowObject = dataGridForfaitLigne.SelectedItem as Forfait2018Ligne;
                    TextBox textBox = e.EditingElement as TextBox;
                    if (textBox.Text.Contains(".")) textBox.Text = textBox.Text.Replace(",", "");
                    if ((wRowObject != null) && (textBox != null) && textBox.Text != "")
                    {
                        wRowObject.PourcentageReduction = CustomFonctionHelper.GetDecimalValue_FromString(textBox.Text);
                    }
                    else
                    {
                        wRowObject.PourcentageReduction = 0;
                    }
                }

                  if (e.Column.DisplayIndex == colQty.DisplayIndex)
                {
                    Forfait2018Ligne wRowObject = dataGridForfaitLigne.SelectedItem as Forfait2018Ligne;
                    TextBox textBox = e.EditingElement as TextBox;
                    if (textBox.Text.Contains(".")) textBox.Text = textBox.Text.Replace(",", "");
                    if ((wRowObject != null) && (textBox != null) && textBox.Text != "")
                    {
                        wRowObject.Quantite = CustomFonctionHelper.GetDecimalValue_FromString(textBox.Text);
                    }
                    else
                    {
                        wRowObject.Quantite = 0;
                    }
                }


                 // The VAT rate is a percentage: 20 means 20 %.
                 if (e.Column.DisplayIndex == colTva.DisplayIndex)
                {
                    Forfait2018Ligne wRowObject = dataGridForfaitLigne.SelectedItem as Forfait2018Ligne;
                    TextBox textBox = e.EditingElement as TextBox;
                    if (textBox.Text.Contains(".")) textBox.Text = textBox.Text.Replace(",", "");
                    if ((wRowObject != null) && (textBox != null) && textBox.Text != "")
                    {
                        wRowObject.TauxTva = CustomFonctionHelper.GetDecimalValue_FromString(textBox.Text);
                    }
                    else
                    {
                        wRowObject.TauxTva = 0;
                    }
                }

                 // After any committed cell, all rows are re-added and the totals recomputed, so
                 // the text boxes follow each edit.
                 RefreshAndGetAllRowItem();
                 this.RecalculeMontantTotalForfait();

            }
            catch (System.Exception ex)
            {
                // Any exception in the handler is reported with its full text in a message box and
                // is not rethrown.
                System.Windows.MessageBox.Show("Error grid : " + ex.ToString());
            }
        }

        private void dataGridForfaitLigne_RowEditEnding(object sender, DataGridRowEditEndingEventArgs e)
        {

            // Runs only when the selected item is a line, so the new-row placeholder does not
            // trigger a refresh.
            if ((dataGridForfaitLigne.SelectedItem as Forfait2018Ligne) != null)
            {
                RefreshAndGetAllRowItem();
                RecalculeMontantTotalForfait();
            }
        }


        #endregion

        #region GESTION TOTAL 
       
        /// <summary>
        /// Methode qui recalcul les montant total
        /// </summary>
        private void RecalculeMontantTotalForfait()
        {
            decimal mToTalHT = 0m;
            decimal mTotalTva = 0m;
            decimal mTotalTtc = 0m;

            if (dataGridForfaitLigne.Items != null && dataGridForfaitLigne.Items.Count > 0)
            {
                Forfait2018Ligne currentForfaitLigne;
                decimal mPrix = 0m;
                decimal mTotalTvaLigne = 0m;
                decimal mTotalTtcLigne = 0m;

                foreach (Object obj in dataGridForfaitLigne.Items)
                {
                    currentForfaitLigne = obj as Forfait2018Ligne;
                    if (currentForfaitLigne != null)
                    {
                        // The line price is the unit price times the quantity: 10 × 3 = 30.
                        mPrix = currentForfaitLigne.MontantUnitaire * currentForfaitLigne.Quantite;

                        // A reduction of 0 or less, or of 100 or more, leaves the price unchanged.
                        // With 20, the price 30 becomes 30 × 0.8 = 24.
                        if (currentForfaitLigne.PourcentageReduction > 0 && currentForfaitLigne.PourcentageReduction < 100)
                        {
                            mPrix = mPrix * (1 - currentForfaitLigne.PourcentageReduction / 100);
                        }

                        // VAT is computed on the reduced price: 24 × 20 / 100 = 4.80, so the
                        // line's TTC is 28.80.
                        mTotalTvaLigne = mPrix * currentForfaitLigne.TauxTva / 100;
                        mTotalTtcLigne = mPrix + mTotalTvaLigne;

                        mToTalHT = mToTalHT + mPrix;
                        mTotalTva = mTotalTva + mTotalTvaLigne;
                        mTotalTtc = mTotalTtc + mTotalTtcLigne;

                    }



                }
            }

            // Formatted with two decimals in the current culture, so 24 shows as "24.00"; these
            // texts are what the GetTotal_ methods parse back.
            txtTotalHT.Text = String.Format("{0:0.00}", mToTalHT);
            txtTotalTVA.Text = String.Format("{0:0.00}", mTotalTva);
            txtTotalTTC.Text = String.Format("{0:0.00}", mTotalTtc);
        }

        /// <summary>
        /// Method for get, refresh and format the content of the grid
        /// </summary>
        private void RefreshAndGetAllRowItem()
        {
            // The rows are copied first because the grid's Items is a view of
            // m_lstLigneGridCollection; clearing the collection first would empty the items being
            // copied.
            Forfait2018LigneList lstNewBindRow = new Forfait2018LigneList();

            if (dataGridForfaitLigne.Items != null && dataGridForfaitLigne.Items.Count > 0)
            {
                Forfait2018Ligne currentBindRow;
                foreach (Object obj in dataGridForfaitLigne.Items)
                {
                    currentBindRow = obj as Forfait2018Ligne;
                    if (currentBindRow != null)
                    {
                         // New rows from the grid or the dialog thus get the current forfait id.
                         currentBindRow.IdForfait = m_IdForfait;
                        lstNewBindRow.Add(currentBindRow);
                    }
                }
            }

            // Clearing and re-adding the same objects makes the grid redraw every row; the row
            // order is unchanged.
            m_lstLigneGridCollection.Clear();
            if (lstNewBindRow != null && lstNewBindRow.Count > 0)
            {
                foreach (Forfait2018Ligne objBindingRow in lstNewBindRow)
                {
                    m_lstLigneGridCollection.Add(objBindingRow);
                }
            }
        }

        #endregion
    }
}
