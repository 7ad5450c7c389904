/*
 * Lists each item with its stock quantity and what remains once the quantities linked to rental
 * (Location) events in a chosen date range are subtracted. PerformLoad fills the date pickers,
 * caches the item list and fills the item combo; it needs AppContext set first. The search button,
 * the positive-stock checkbox and the combo each call ShowEtatStock, which rebuilds m_EtatsStocks
 * through LoadEtatStock and binds a new observable collection to the grid. LoadEtatStock fetches
 * the events, gets per-item rented totals from CompleteDicoQtyItemLouer, and keeps the rows that
 * pass the combo and checkbox filters. Rows are colored by remaining quantity as the grid creates
 * them.
 */
namespace galrarix.soltetia.UiLib
{
    using LiveCharts;
    using galrarix.soltetia.CoreStd;
    using galrarix.soltetia.ServiceStd;
    using galrarix.soltetia.UiLibForm;
    using Microsoft.Win32;
    using System;
    using System.Collections.Generic;
    using System.Collections.ObjectModel;
    using System.Diagnostics;
    using System.Linq;
    using System.Text;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Controls.Primitives;
    using System.Windows.Data;
    using System.Windows.Media;
    using TabControl = System.Windows.Controls.TabControl;

    /// <summary>
    /// Logique d'interaction pour CtrlEtatStock.xaml
    /// </summary>
    public partial class CtrlEtatStock : UserControl,IContainable
    {
        /// <summary>
        /// Stays false until the constructor's last step, so Checked, Unchecked or ItemSelected
        /// events raised while InitializeComponent builds the XAML do not call ShowEtatStock before
        /// the services and columns exist.
        /// </summary>
        private bool isFormLoaded;
        /// <summary>
        /// Grid ItemsSource, replaced by a new collection on every ShowEtatStock call;
        /// RefreshAndGetAllRowItem reads from the grid and reuses the existing instance, so it
        /// needs ShowEtatStock to have run first.
        /// </summary>
        public ObservableCollection<EtatStock> m_lstLigneGridCollection;
        /// <summary>
        /// Filtered rows from the last LoadEtatStock; the same instance is cleared and refilled on
        /// later loads rather than recreated.
        /// </summary>
        public EtatStockList m_EtatsStocks;
        private IServiceItem m_svcItem;
        private IServiceEvenement m_svcEvt;
        private IServiceLienItemAccessoireEvent m_svcLien;
        /// <summary>
        /// Item cache filled by PerformLoad; LoadEtatStock fetches it again when it is null or
        /// empty.
        /// </summary>
        private ItemList m_AllItems;
        
        #region PROPRIETES ET CHAMPS PRIVES
       
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime m_DateDebutFiltre;
       
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime m_DateFinFiltre;
       
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private ParametrageGeneral m_AppContext;
       
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_TitreFormulaire;

        public DateTime DateDebutFiltre { get => m_DateDebutFiltre; set => m_DateDebutFiltre = value; }
        public DateTime DateFinFiltre { get => m_DateFinFiltre; set => m_DateFinFiltre = value; }
        public ParametrageGeneral AppContext { get => m_AppContext; set => m_AppContext = value; }
        public string TitreFormulaire { get => m_TitreFormulaire; set => m_TitreFormulaire = value; }
        #endregion

        private DataGridTextColumn colIdItem;
        private DataGridTextColumn colLibelleItem;
        private DataGridTextColumn colQtyStockOrigine;
        private DataGridTextColumn colQtyStockRestant;



        /// <summary>
        /// Builds a new settings object on each read; a null or empty TitreFormulaire falls back to
        /// the default title.
        /// </summary>
        ContainableProperties IContainable.Properties
        {
            get
            {
                var propriete = new ContainableProperties();
                if ((m_TitreFormulaire != null) && (m_TitreFormulaire != ""))
                {
                    propriete.Title = m_TitreFormulaire;
                }
                else
                {
                    propriete.Title = "Stock éléments... ";
                }

                propriete.NoAcceptBouton = true;
                propriete.AffichageBoutonFermer = true;
                return propriete;
            }

          
        }


        /// <summary>
        /// Returns a new, empty events object on each access.
        /// </summary>
        ContainableEvents IContainable.CustomEvents
        {
            get
            {
                return new ContainableEvents();
            }
           
        }



        /// <summary>
        /// Constructeur
        /// </summary>
        public CtrlEtatStock()
        {
            // Default range is one whole day: midnight today through 23:59:59 today, because
            // AddDays(1).AddSeconds(-1) stops one second before the next midnight.
            m_DateDebutFiltre = DateTime.Now.Date;
            
            
            m_DateFinFiltre = DateTime.Now.Date.AddDays(1).AddSeconds(-1);
            InitializeComponent();
          
            // Services are created after InitializeComponent, and CreateColumns runs after them so
            // TryFindResource can search the loaded resources.
            m_svcItem = ServiceFactory.CreateServiceItem();
            m_svcEvt = ServiceFactory.CreateServiceEvenement();
            m_svcLien = ServiceFactory.CreateServiceLienItemAccessoireEvent();   
            CreateColumns();
            isFormLoaded = true;
        }
        
        /// <summary>
        /// Returns whatever CheckValues returns.
        /// </summary>
        bool IContainable.PerformOK()
        {

            if (CheckValues())
            {
                return true;
            }

            return false;

        }

        /// <summary>
        /// Never blocks closing.
        /// </summary>
        bool IContainable.PerformClosing()
        {
            return true;
        }



        /// <summary>
        /// Vérifie de saisie de l'utilisateur
        /// </summary>
        /// <returns>Retourne True si la saisie est valide</returns>
        public bool CheckValues()
        {


            // Acts as a validity flag: zero shows the accumulated error text in a message box and
            // returns false, and any other value returns true.
            int iResult = 1;

            var errorString = new StringBuilder("Certains champs contiennent des erreurs :" + Environment.NewLine + Environment.NewLine);

           



            if (iResult == 0)
            {
                MessageBox.Show(errorString.ToString());
            }

            return (iResult != 0);
        }


        /// <summary>
        /// Chargement 
        /// </summary>
        public void PerformLoad()
        {  
            CtrlDTP_DebutLoc.SetDateTime(m_DateDebutFiltre);
            // When start equals end, the end is pushed to 23:59:59 of the end's day; for example,
            // both at midnight becomes midnight to 23:59:59 the same day, so the range is not
            // empty.
            if (m_DateDebutFiltre == m_DateFinFiltre)
            {
                CtrlDTP_FinLoc.SetDateTime(m_DateFinFiltre.Date.AddDays(1).AddSeconds(-1));
            }
            else
            {
                CtrlDTP_FinLoc.SetDateTime(m_DateFinFiltre);
            }

            // Dereferences m_AppContext, so AppContext must be assigned before PerformLoad; the
            // sort mode is passed through to the service.
            m_AllItems = m_svcItem.GetItemList(m_AppContext.ModeClassementItem);


            // Sets the combo to show an all-items entry and no none entry, then selects the first
            // entry; LoadEtatStock treats a selected IdItem of zero or below as no item filter.
            CboItems1.ShowElementAucun = false;
            CboItems1.ShowTousLesElements = true;

            CboItems1.ShowItems();
            CboItems1.SelectFirst();
        }

      
        /// <summary>
        /// Création d'un colonne de text
        /// </summary>
        /// <param name="headerText"></param>
        /// <param name="boundProperty"></param>
        /// <returns></returns>
        public DataGridTextColumn CreateTextBoxColumn(string headerText, string boundProperty)
        {
            // The binding path is resolved against each row's DataContext, which is an EtatStock
            // here.
            return new DataGridTextColumn
            {
                Binding = new Binding(boundProperty),
                Header = headerText,
            };
        }

        /// <summary>
        /// Création d'un colonne checkbox
        /// </summary>
        /// <param name="headerText"></param>
        /// <param name="boundProperty"></param>
        /// <returns></returns>
        public DataGridCheckBoxColumn CreateCheckBoxColumn(string headerText, string boundProperty)
        {
            return new DataGridCheckBoxColumn
            {
                Binding = new Binding(boundProperty),
                Header = headerText,
            };
        }

        /// <summary>
        /// Builds each cell from a FrameworkElementFactory: a centered CheckBox whose IsChecked is
        /// bound to boundProperty.
        /// </summary>
        public DataGridTemplateColumn CreateCustomCheckBoxColumn(string headerText, string boundProperty)
        {
            // Créer une colonne de template
            var templateColumn = new DataGridTemplateColumn
            {
                Header = headerText
            };

            // Créer le template pour la CheckBox
            var checkBoxTemplate = new FrameworkElementFactory(typeof(CheckBox));
            var boundPropertyBinding = new Binding(boundProperty);

            // Lier la propriété IsChecked de la CheckBox
            checkBoxTemplate.SetBinding(CheckBox.IsCheckedProperty, boundPropertyBinding);

            // Aligner la CheckBox au centre dans la cellule
            checkBoxTemplate.SetValue(FrameworkElement.HorizontalAlignmentProperty, HorizontalAlignment.Center);

            // Registering the handler on the factory attaches it to every CheckBox the template
            // creates, one per row.
            checkBoxTemplate.AddHandler(ButtonBase.ClickEvent, new RoutedEventHandler(CheckBox_Clicked));
            // Définir le template de la cellule
            var dataTemplate = new DataTemplate
            {
                VisualTree = checkBoxTemplate
            };
            templateColumn.CellTemplate = dataTemplate;

            return templateColumn;
        }

     
        /// <summary>
        /// Création d'un colonne de text
        /// </summary>
        /// <param name="headerText"></param>
        /// <param name="boundProperty"></param>
        /// <returns></returns>
        public DataGridTextColumn CreateShortDateColumn(string headerText, string boundProperty)
        {
            var col = new DataGridTextColumn();
            col.Binding = new Binding(boundProperty);
            // The format applies only to the displayed text; a binding written back from an edited
            // cell parses with this same pattern.
            col.Binding.StringFormat = "dd/MM/yyyy";
            col.Header = headerText;

            return col;
          
        }

        /// <summary>
        /// Création d'un colonne de text
        /// </summary>
        /// <param name="headerText"></param>
        /// <param name="boundProperty"></param>
        /// <returns></returns>
        public DataGridTextColumn CreateShortDateTimeColumn(string headerText, string boundProperty)
        {
            var col = new DataGridTextColumn();
            col.Binding = new Binding(boundProperty);
            // "HH" is the 24-hour clock. For example, 14:30 is shown as 14:30.
            col.Binding.StringFormat = "dd/MM/yyyy HH:mm";
            col.Header = headerText;

            return col;

        }


        /// <summary>
        /// TryFindResource returns null for a missing key, so the as-cast leaves the style null and
        /// the grid default applies instead of throwing.
        /// </summary>
        public void CreateColumns()
        {


            colIdItem = CreateTextBoxColumn("IdItem", "IdItem");
            colIdItem.Width = 30;
            colIdItem.HeaderStyle = TryFindResource("GridHeaderCenter") as Style;
            colIdItem.CellStyle = TryFindResource("GridCellCenter") as Style;


          
            colLibelleItem = CreateTextBoxColumn("Elément", "LibelleItem");
            // A star width of 100 makes the label column take all width the fixed 100-pixel
            // quantity columns leave.
            colLibelleItem.Width = new DataGridLength(100, DataGridLengthUnitType.Star);
            colLibelleItem.HeaderStyle = TryFindResource("GridHeaderCenter") as Style;
            colLibelleItem.CellStyle = TryFindResource("GridCellCenter") as Style;


            colQtyStockOrigine = CreateTextBoxColumn("Stock Origine", "QtyStockOrigine");
            colQtyStockOrigine.Width = 100;
            colQtyStockOrigine.HeaderStyle = TryFindResource("GridHeaderCenter") as Style;
            colQtyStockOrigine.CellStyle = TryFindResource("GridCellCenter") as Style;

            colQtyStockRestant = CreateTextBoxColumn("Stock Restant", "QtyRestantEnStock");
            colQtyStockRestant.Width = 100;
            colQtyStockRestant.HeaderStyle = TryFindResource("GridHeaderCenter") as Style;
            colQtyStockRestant.CellStyle = TryFindResource("GridCellCenter") as Style;



            
            // Column order in the grid follows the order of these Add calls.
            this.DataGridView1.Columns.Add(colLibelleItem);
            this.DataGridView1.Columns.Add(colQtyStockOrigine);
            this.DataGridView1.Columns.Add(colQtyStockRestant);
        }


        public void ShowEtatStock()
        {
            LoadEtatStock();
            if (m_EtatsStocks != null)
            {
                // Copies the rows into a new collection, so the next LoadEtatStock, which clears
                // m_EtatsStocks, does not empty the grid before the new rows are bound.
                m_lstLigneGridCollection = new ObservableCollection<EtatStock>(m_EtatsStocks);
            }
            else
            {
                m_lstLigneGridCollection = new ObservableCollection<EtatStock>();
            }

            this.DataGridView1.ItemsSource = m_lstLigneGridCollection;
        }



        private void LoadEtatStock()
        {

            if (m_EtatsStocks != null)
            {
                m_EtatsStocks.Clear();

            }
            else
            {
                m_EtatsStocks = new EtatStockList();
            }

            // Reloads items when the PerformLoad cache is missing or empty; if it is still empty,
            // m_EtatsStocks stays empty and the grid shows no rows.
            if (m_AllItems == null || m_AllItems.Count == 0)
            {
                m_AllItems = m_svcItem.GetItemList(m_AppContext.ModeClassementItem);
            }


            if ((m_AllItems != null) && (m_AllItems.Count > 0))
            {
                // Dates come from the pickers' current values, not from DateDebutFiltre or
                // DateFinFiltre, so changes the user makes to the pickers take effect.
                EvenementFiltre evtFiltre = new EvenementFiltre();
                evtFiltre.IdTypeEvenement = (short)EvenementTypeEnum.Location;
                evtFiltre.DateDebut = CtrlDTP_DebutLoc.GetDateTime();
                evtFiltre.DateFin = CtrlDTP_FinLoc.GetDateTime();

                EvenementList AllLocations = m_svcEvt.GetEvenementListByFiltre(evtFiltre, "");
                Dictionary<int, int> dicoTotalQtyLou = CompleteDicoQtyItemLouer(AllLocations);

   
                foreach (var item in m_AllItems)
                {
                   int iQty=0;
                    // Items that appear in no rental link keep a rented quantity of 0, so their
                    // remaining stock equals their stock.
                    if (dicoTotalQtyLou.ContainsKey(item.IdItem))
                    {
                        iQty = dicoTotalQtyLou[item.IdItem];
                    }

                    // For example, StockQty 10 with 12 rented gives -2, which the LoadingRow
                    // handler shows in dark red.
                    int qtyRestanteEnStock = (int)item.StockQty - iQty;
                   
                    EtatStock etatStock = new EtatStock();
                    etatStock.LibelleItem = item.Libelle;
                    etatStock.IdItem = item.IdItem;
                    etatStock.QtyStockOrigine = (int)item.StockQty;
                    etatStock.QtyRestantEnStock = qtyRestanteEnStock;

                    // A selected IdItem of zero or below keeps every item; a positive one keeps
                    // only the item with that id.
                    if ((CboItems1.SelectedItem.IdItem <= 0) ||
                        ((CboItems1.SelectedItem.IdItem > 0) && (item.IdItem == CboItems1.SelectedItem.IdItem)))
                    {
                        // Since && binds tighter than ||, a row is kept when the box is checked
                        // and its remaining quantity is above zero, or when the box is unchecked;
                        // a null IsChecked matches neither test.
                        if (ChkOnlySupAZero.IsChecked == true && etatStock.QtyRestantEnStock > 0 ||
                            ChkOnlySupAZero.IsChecked == false)
                        {
                            m_EtatsStocks.Add(etatStock);
                        }


                    
                    }
                    
                        
                }

            }


        }

        /// <summary>
        /// Créer et Complète un dictionnaire qui contient pour chaque ID article, la quantité sortie de stock
        /// </summary>
        /// <param name="_AllLocs"></param>
        /// <returns></returns>
        private Dictionary<int, int> CompleteDicoQtyItemLouer(EvenementList _AllLocs)
        {

            // Maps item id to the total quantity taken out across all the given events; returns an
            // empty dictionary for null or empty input.
            Dictionary<int, int> dicoQtyRestanteLou = new Dictionary<int, int>();
            if (_AllLocs != null && _AllLocs.Count > 0)
            {
                List<int> lstIdEvt = new List<int>();
                foreach (var evt in _AllLocs)
                {
                    lstIdEvt.Add(evt.IdEvenement);
                }

                // Gets the links for all events in one service call instead of one call per event.
                LienItemAccessoireChantierEventEtapeList AllLiensItem = m_svcLien.GetLienItemAccessoireEventListByListIdEvent(lstIdEvt);

                List<int> lstIdItemExclu = new List<int>();

                if (AllLiensItem != null && AllLiensItem.Count > 0)
                {
                    foreach (var loc in _AllLocs)
                    {
                        // The exclusion list is reset for each event, so an item is counted at
                        // most once per event but again in each other event.
                        lstIdItemExclu.Clear();

                        foreach (var lienItemAccEvt in AllLiensItem)
                        {
                       
                            // Only the first link for an item within an event adds its quantity.
                            // For example, event A with links item 3 qty 2 and item 3 qty 4 adds
                            // 2, and event B with item 3 qty 1 brings the total to 3.
                            if (loc.IdEvenement == lienItemAccEvt.IdEvenement && lstIdItemExclu.Contains(lienItemAccEvt.IdItem) == false)
                            {
                                lstIdItemExclu.Add(lienItemAccEvt.IdItem);

                                if (dicoQtyRestanteLou.ContainsKey(lienItemAccEvt.IdItem))
                                {
                                    int iTotalSortiStock = dicoQtyRestanteLou[lienItemAccEvt.IdItem];
                                    dicoQtyRestanteLou[lienItemAccEvt.IdItem] = iTotalSortiStock + lienItemAccEvt.QtyItemLouerInEvt;
                                }
                                else
                                {
                                    dicoQtyRestanteLou.Add(lienItemAccEvt.IdItem, lienItemAccEvt.QtyItemLouerInEvt);
                                }

                               
                            }
                        
                        }
                    }


                    

                }


            }

            return dicoQtyRestanteLou;


        }

        /// <summary>
        /// Handler attached to each checkbox made by CreateCustomCheckBoxColumn; it acts only when
        /// the sender is a CheckBox, and any exception is caught and discarded.
        /// </summary>
        public void CheckBox_Clicked(object sender, RoutedEventArgs e)
        {


            try
            {
                if (sender is CheckBox)
                {
                    var caractForHisto = DataGridView1.SelectedItem as MouvementStock;
                }
            }
            catch (Exception)
            {


            }

        }


        /// <summary>
        /// Récupère toutes les lignes de la grid
        /// </summary>
        private void RefreshAndGetAllRowItem()
        {
            // Copies the EtatStock rows in the grid's current view order into a temporary list
            // first, because clearing the bound collection also empties DataGridView1.Items.
            EtatStockList lstEtatTmp = new EtatStockList();
            if (this.DataGridView1.Items != null && this.DataGridView1.Items.Count > 0)
            {

                foreach (var item2 in this.DataGridView1.Items)
                {
                    var etat = item2 as EtatStock;
                    if (etat != null)
                    {
                        lstEtatTmp.Add(etat);
                    }
                }
            }


            // Throws if ShowEtatStock has not yet created the collection.
            this.m_lstLigneGridCollection.Clear();

            if (lstEtatTmp != null && lstEtatTmp.Count > 0)
            {
                foreach (var etat in lstEtatTmp)
                {
                    this.m_lstLigneGridCollection.Add(etat);
                }
            }
        }

        private void CtrlDTP_DebutLoc_DTP_DateChanged(object sender, EventArgs e)
        {
        }

        private void CtrlDTP_DebutLoc_DTP_TimeChanged(object sender, EventArgs e)
        {
        }

        private void CtrlDTP_FinLoc_DTP_DateChanged(object sender, EventArgs e)
        {
        }

        private void CtrlDTP_FinLoc_DTP_TimeChanged(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// Rebuilds the rows with the current pickers, combo and checkbox.
        /// </summary>
        private void BtnChercher_Click(object sender, RoutedEventArgs e)
        {
            ShowEtatStock();
        }

        /// <summary>
        /// The isFormLoaded guard skips rebuilds triggered while the control is being constructed.
        /// </summary>
        private void ChkOnlySupAZero_Unchecked(object sender, RoutedEventArgs e)
        {
            if (isFormLoaded)
            {
                ShowEtatStock();
            }
        }

        private void ChkOnlySupAZero_Checked(object sender, RoutedEventArgs e)
        {
            if (isFormLoaded)
            {
                ShowEtatStock();
            }
        }

        /// <summary>
        /// The isFormLoaded guard skips rebuilds triggered while the control is being constructed.
        /// </summary>
        private void CboItems1_ItemSelected(object sender, EventArgs e)
        {
            if (isFormLoaded)
            {
                ShowEtatStock();
            }
        }

        /// <summary>
        /// Runs as each row is created or reused. Both branches set a color so a reused row does
        /// not keep its previous one; a remaining quantity of zero or below is dark red, and above
        /// zero is dark green.
        /// </summary>
        private void DataGridView1_LoadingRow(object sender, DataGridRowEventArgs e)
        {

            var etat = e.Row.DataContext as EtatStock;

            if (etat != null)
            {
                if (etat.QtyRestantEnStock <= 0)
                {
                    e.Row.Foreground = new SolidColorBrush(Colors.DarkRed);
                }
                else
                {

                    e.Row.Foreground = new SolidColorBrush(Colors.DarkGreen);
                }
            }

        }
    }
}
