/*
 * A stock-movement viewer that shows the movements of one item between two chosen date-times in a
 * data grid. The constructor gets the stock service and builds the grid columns in code.
 * PerformLoad fills the item combo, selects its first entry and sets the pickers to cover today.
 * ShowMouvementStock then reads the pickers and combo into a filter, queries the service and binds
 * a copied ObservableCollection to the grid. RefreshAndGetAllRowItem rebuilds that collection from
 * the grid's current rows.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.ServiceStd;
using galrarix.soltetia.UiLibForm;
using System;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.ComponentModel;
using System.Collections.ObjectModel;
using System.Runtime.ExceptionServices;
using LiveCharts;
using LiveCharts.Wpf;


namespace galrarix.soltetia.UiLib
{
  public partial class CtrlMouvementsStock : UserControl, IContainable
  {
    /// <summary>
    /// The collection actually bound to the grid, so Clear and Add on it update the rows on screen.
    /// </summary>
    private ObservableCollection<MouvementStock> m_lstLigneGridCollection;
    /// <summary>
    /// Holds the service result; the grid is fed a copy of it, not this list.
    /// </summary>
    private BindingList<MouvementStock> m_MouvementsStock;
    private IStockService m_svcStock;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private ParametrageGeneral m_AppContext;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private string m_TitreFormulaire;
    private DataGridTextColumn colId;
    private DataGridTextColumn colIdEvt;
    private DataGridTextColumn colIdItem;
    private DataGridTextColumn colIdAccessoire;
    private DataGridTextColumn colQtyEntreeStock;
    private DataGridTextColumn colQtySortieStock;
    private DataGridTextColumn colLibelle;
    private DataGridTextColumn colDateSortie;
    private DataGridTextColumn colDateRetour;

    public ParametrageGeneral AppContext { get => m_AppContext; set => m_AppContext = value; }
    public string TitreFormulaire { get => m_TitreFormulaire; set => m_TitreFormulaire = value; }
    /// <summary>
    /// Filter fields used by ShowMouvementStock, which fills them from the date pickers and the
    /// item combo before each query, so the query follows the on-screen selection.
    /// </summary>
    DateTime m_DateDebutFiltre = new DateTime(2020, 1, 4);
    /// <summary>
    /// Starting end bound is the last second of its day (23:59:59); ShowMouvementStock replaces it
    /// with the end picker's date and time.
    /// </summary>
    DateTime m_DateFinFiltre = new DateTime(2020, 1, 14, 23, 59, 59);
    int m_IdItemFiltre = 3;

    public CtrlMouvementsStock()
    {
      InitializeComponent();
      // Columns are created after InitializeComponent so that DataGridView1 exists and
      // TryFindResource can reach the resources.
      m_svcStock = ServiceFactory.CreateStockService();
      CreateColumns();
    }

    public void PerformLoad()
    {
      // Both flags are set before ShowItems so they are in place when the combo's list is loaded.
      CboItems1.ShowElementAucun = false;
      CboItems1.ShowTousLesElements = false;
      CboItems1.ShowItems();
      CboItems1.SelectFirst();
      CtrlDTP_DebutLoc.SetDateTime(DateTime.Now.Date);
      // One day after midnight minus one second gives today at 23:59:59, e.g. 00:00 next day − 1
      // s, so the range spans all of today.
      CtrlDTP_FinLoc.SetDateTime(DateTime.Now.Date.AddDays(1).AddSeconds(-1));
    }

    #region Interface IContainable
    ContainableProperties IContainable.Properties
    {
      get
      {
        ContainableProperties oProperties = new ContainableProperties();
        // An empty or null TitreFormulaire falls back to the default title.
        if (m_TitreFormulaire != null && m_TitreFormulaire != "")
          oProperties.Title = m_TitreFormulaire;
        else
          oProperties.Title = "Etat des Stocks... ";

        oProperties.NoAcceptBouton = true;
        oProperties.AffichageBoutonFermer = true;

        return oProperties;
      }
    }

    ContainableEvents IContainable.CustomEvents
    {
      get { return new ContainableEvents(); }
    }

    bool IContainable.PerformOK()
    {
      if (CheckValues())
        return true;
      return false;
    }

    bool IContainable.PerformClosing()
    {
      return true;
    }
    public bool CheckValues()
    {
      int OK = 1;
      StringBuilder m_Message = new StringBuilder("Certains champs contiennent des erreurs :" + Environment.NewLine + Environment.NewLine);
      if (OK == 0)
        MessageBox.Show(m_Message.ToString());
      return (OK != 0);

    }
    #endregion

    #region Gestion grille
    public DataGridTextColumn CreateTextBoxColumn(string headerText, string boundProperty)
    {
      return new DataGridTextColumn { Binding = new Binding(boundProperty), Header = headerText };
    }
    public DataGridCheckBoxColumn CreateCheckBoxColumn(string headerText, string boundProperty)
    {
      return new DataGridCheckBoxColumn { Binding = new Binding(boundProperty), Header = headerText };
    }
    /// <summary>
    /// Builds each cell from a FrameworkElementFactory template: a centred CheckBox bound to the
    /// property, with clicks routed to CheckBox_Clicked.
    /// </summary>
    public DataGridTemplateColumn CreateCustomCheckBoxColumn(string headerText, string boundProperty)
    {

      DataGridTemplateColumn templateColumn = new DataGridTemplateColumn { Header = headerText };
      FrameworkElementFactory factory = new FrameworkElementFactory(typeof(CheckBox));
      Binding binding = new Binding(boundProperty);
      factory.SetBinding(CheckBox.IsCheckedProperty, binding);
      factory.SetValue(CheckBox.HorizontalAlignmentProperty, HorizontalAlignment.Center);
      factory.AddHandler(CheckBox.ClickEvent, new RoutedEventHandler(CheckBox_Clicked));
      DataTemplate template = new DataTemplate();
      template.VisualTree = factory;
      templateColumn.CellTemplate = template;
      return templateColumn;
    }

    public DataGridTextColumn CreateShortDateColumn(string headerText, string boundProperty)
    {
      DataGridTextColumn textColumn = new DataGridTextColumn();
      textColumn.Binding = new Binding(boundProperty);
      // Day/month/year order; the DateTime variant adds HH:mm on a 24-hour clock.
      textColumn.Binding.StringFormat = "dd/MM/yyyy";
      textColumn.Header = headerText;
      return textColumn;
    }
    public DataGridTextColumn CreateShortDateTimeColumn(string headerText, string boundProperty)
    {
      DataGridTextColumn textColumn = new DataGridTextColumn();
      textColumn.Binding = new Binding(boundProperty);
      textColumn.Binding.StringFormat = "dd/MM/yyyy HH:mm";
      textColumn.Header = headerText;
      return textColumn;
    }

    public void CreateColumns()
    {
      // Id columns get a fixed 30-pixel width; columns without a width use the grid's default.
      colId = CreateTextBoxColumn("Id", "IdMouvement");
      colId.Width = new DataGridLength(30);
      // TryFindResource returns null when the style key is missing, so the column keeps its
      // default style instead of throwing.
      colId.HeaderStyle = TryFindResource("GridHeaderCenter") as System.Windows.Style;
      colId.CellStyle = TryFindResource("GridCellCenter") as System.Windows.Style;
      colIdEvt = CreateTextBoxColumn("IdEvt", "IdEvt");
      colIdEvt.Width = new DataGridLength(30);
      colIdEvt.HeaderStyle = TryFindResource("GridHeaderCenter") as System.Windows.Style;
      colIdEvt.CellStyle = TryFindResource("GridCellCenter") as System.Windows.Style;
      colIdItem = CreateTextBoxColumn("IdItem", "IdItem");
      colIdItem.Width = new DataGridLength(30);
      colIdItem.HeaderStyle = TryFindResource("GridHeaderCenter") as System.Windows.Style;
      colIdItem.CellStyle = TryFindResource("GridCellCenter") as System.Windows.Style;
      colIdAccessoire = CreateTextBoxColumn("IdAccessoire", "IdAccessoire");
      colIdAccessoire.HeaderStyle = TryFindResource("GridHeaderCenter") as System.Windows.Style;
      colIdAccessoire.CellStyle = TryFindResource("GridCellCenter") as System.Windows.Style;

      colLibelle = CreateTextBoxColumn("Libelle", "LibelleEvt");
      // A star width lets the label column take whatever space the fixed columns leave.
      colLibelle.Width = new DataGridLength(100, DataGridLengthUnitType.Star);
      colLibelle.HeaderStyle = TryFindResource("GridHeaderCenter") as System.Windows.Style;
      colLibelle.CellStyle = TryFindResource("GridCellCenter") as System.Windows.Style;
      colQtyEntreeStock = CreateTextBoxColumn("Entree Stock", "QtyEntreeStock");
      colQtyEntreeStock.HeaderStyle = TryFindResource("GridHeaderCenter") as System.Windows.Style;
      colQtyEntreeStock.CellStyle = TryFindResource("GridCellCenter") as System.Windows.Style;
      colQtySortieStock = CreateTextBoxColumn("Sortie Stock", "QtySortieStock");
      colQtySortieStock.HeaderStyle = TryFindResource("GridHeaderCenter") as System.Windows.Style;
      colQtySortieStock.CellStyle = TryFindResource("GridCellCenter") as System.Windows.Style;
      colDateSortie = CreateShortDateTimeColumn("Date", "DateDebutEvt");
      colDateSortie.Width = new DataGridLength(80);
      colDateSortie.HeaderStyle = TryFindResource("GridHeaderCenter") as System.Windows.Style;
      colDateSortie.CellStyle = TryFindResource("GridCellCenter") as System.Windows.Style;
      colDateRetour = CreateShortDateTimeColumn("Date", "DateFinEvt");
      colDateRetour.Width = new DataGridLength(80);
      colDateRetour.HeaderStyle = TryFindResource("GridHeaderCenter") as System.Windows.Style;
      colDateRetour.CellStyle = TryFindResource("GridCellCenter") as System.Windows.Style;

      this.DataGridView1.Columns.Add(colId);
      this.DataGridView1.Columns.Add(colIdEvt);
      this.DataGridView1.Columns.Add(colIdItem);
      this.DataGridView1.Columns.Add(colIdAccessoire);
      this.DataGridView1.Columns.Add(colQtyEntreeStock);
      this.DataGridView1.Columns.Add(colQtySortieStock);
      this.DataGridView1.Columns.Add(colLibelle);
      // The column bound to DateFinEvt is added before the one bound to DateDebutEvt, and both are
      // headed "Date".
      this.DataGridView1.Columns.Add(colDateRetour);
      this.DataGridView1.Columns.Add(colDateSortie);
    }
    #endregion

    public void ShowMouvementStock()
    {
      MouvementStockFiltre oFilter = new MouvementStockFiltre();
      m_DateDebutFiltre = CtrlDTP_DebutLoc.GetDateTime();
      m_DateFinFiltre = CtrlDTP_FinLoc.GetDateTime();
      // With no item selected the filter gets IdItem 0.
      m_IdItemFiltre = CboItems1.SelectedItem != null ? CboItems1.SelectedItem.IdItem : 0;

      oFilter.DateDebutPriseEnCompteEvt = m_DateDebutFiltre;
      oFilter.DateFinPriseEnCompteEvt = m_DateFinFiltre;
      oFilter.IdItem = m_IdItemFiltre;

      // The service result is wrapped in a BindingList and then copied into a fresh
      // ObservableCollection, replacing the grid's source on every call.
      m_MouvementsStock = new BindingList<MouvementStock>(m_svcStock.GetMouvementListByFiltre(oFilter, string.Empty));
      m_lstLigneGridCollection = new ObservableCollection<MouvementStock>(m_MouvementsStock);
      DataGridView1.ItemsSource = m_lstLigneGridCollection;
    }

    private void DataGridView1_CellEditEnding(object sender, DataGridCellEditEndingEventArgs e)
    {

    }

    /// <summary>
    /// Copies the rows into a separate list first, because clearing the bound collection would also
    /// empty DataGridView1.Items before they could be read. Rows that are not MouvementStock
    /// objects are dropped.
    /// </summary>
    private void RefreshAndGetAllRowItem()
    {
      MouvementStockList lstLine = new MouvementStockList();

      if (DataGridView1.Items != null && DataGridView1.Items.Count > 0)
      {
        foreach (object row in DataGridView1.Items)
        {
          MouvementStock oLine = row as MouvementStock;
          if (oLine != null)
            lstLine.Add(oLine);
        }
      }
      // Clearing and re-adding leaves the grid showing the same rows in their current order as
      // fresh items.
      this.m_lstLigneGridCollection.Clear();

      if (lstLine != null && lstLine.Count > 0)
      {
        foreach (MouvementStock oLine in lstLine)
        {
          this.m_lstLigneGridCollection.Add(oLine);
        }
      }
    }

    public void CheckBox_Clicked(object sender, RoutedEventArgs e)
    {
      try
      {
        CheckBox cb = sender as CheckBox;
        if (cb != null)
        {
          MouvementStock oLine = DataGridView1.SelectedItem as MouvementStock;
        }
      }
      catch (Exception)
      {
      }
    }

    private void CtrlDTP_FinLoc_DTP_DateChanged(object sender, EventArgs e)
    {

    }

    private void CtrlDTP_FinLoc_DTP_TimeChanged(object sender, EventArgs e)
    {

    }

    private void CtrlDTP_DebutLoc_DTP_DateChanged(object sender, EventArgs e)
    {
      Random r = new Random();
      lblValeurTotalDispo.Text = r.Next(0, 300).ToString();
    }

    private void CtrlDTP_DebutLoc_DTP_TimeChanged(object sender, EventArgs e)
    {
      Random r = new Random();
      lblValeurTotalDispo.Text = r.Next(0, 300).ToString();
    }

    private void CboItems1_ItemSelected(object sender, EventArgs e)
    {
      Random r = new Random();
      lblValeurTotalDispo.Text = r.Next(0, 300).ToString();
    }
  }
}
