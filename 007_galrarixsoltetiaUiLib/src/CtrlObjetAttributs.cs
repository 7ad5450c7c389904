/*
 * Shows a set of attributes as one expandable two-column grid per attribute group, and lets the
 * user add, edit, delete and inline-edit them. ShowObjetAttributs calls LoadObjetAttributs to
 * fetch the attribute and group lists from the service. It then builds an Expander holding a
 * DataGrid for each group and records the group's sub-list, its observable copy and the grid in
 * three dictionaries keyed by group id. Selecting a row stores the current attribute, grid and
 * group id, which the toolbar buttons act on through a CtrlObjetAttribut dialog hosted in a
 * WpfContainer. Changes go back through the service only while
 * m_EstEditionModelObjetAttributDeBase is true; otherwise only the in-memory lists change.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.ServiceStd;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Diagnostics;
using System.Diagnostics.CodeAnalysis;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Input;
using System.Windows.Markup;
using System.Windows.Media;

namespace galrarix.soltetia.UiLib
{
    /// <summary>
    /// Interaction logic for CtrlObjetAttributs.xaml
    /// </summary>
    public partial class CtrlObjetAttributs : UserControl, IContainable
    {
        // Fields
        private UtilisateurDroitHelper m_UserDroitHelper;
        /// <summary>
        /// Grid of each group, keyed by IdGroupe. This dictionary, dicoCollection and dicoList are
        /// filled together in ShowObjetAttributs, so a key present in one is present in all three.
        /// The handlers look up all three and skip the update when any lookup fails.
        /// </summary>
        private Dictionary<int, DataGrid> dicoDataGrid = new Dictionary<int, DataGrid>();
        /// <summary>
        /// Observable copy of each group's attribute list, bound as that grid's ItemsSource. It is
        /// a separate container from the matching dicoList entry, so every add or remove is done on
        /// both for the grid and the list to agree.
        /// </summary>
        private Dictionary<int, ObservableCollection<global::galrarix.soltetia.CoreStd.ObjetAttribut>> dicoCollection = new Dictionary<int, ObservableCollection<global::galrarix.soltetia.CoreStd.ObjetAttribut>>();
        /// <summary>
        /// Attribute sub-list of each group, as returned by GetByGroupeObjetAttribut for that group
        /// id.
        /// </summary>
        private Dictionary<int, global::galrarix.soltetia.CoreStd.ObjetAttributList> dicoList = new Dictionary<int, global::galrarix.soltetia.CoreStd.ObjetAttributList>();
        private ObjetAttributGroupeList m_lstAllGroupeObjetAttributs;
        private IObjetAttributService m_SvcObjetAttribut;
        /// <summary>
        /// Attribute the buttons act on. It is set by row selection, by a committed cell edit, or
        /// by the result of the add and edit dialogs, and cleared by LoadObjetAttributs.
        /// </summary>
        private ObjetAttribut m_CurrentObjetAttribut;
        /// <summary>
        /// Group of the edited attribute, captured before the edit dialog opens so btnEdit_Click
        /// can tell whether the dialog moved it to another group.
        /// </summary>
        private int IdGroupeBeforChange;
        private ObservableCollection<global::galrarix.soltetia.CoreStd.ObjetAttribut> m_CurrentCollectionAttribut;
        private DataGrid m_CurrentDataGrid;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private ParametrageGeneral m_AppContext;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_CurrentIdItem;
        /// <summary>
        /// Group of the last selected grid, read from its Tag, and handed to the dialogs as their
        /// starting group.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_CurrentIdGroupe;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private global::galrarix.soltetia.CoreStd.ObjetAttributList m_ListAllObjetAttributs;
        /// <summary>
        /// Both column fields are replaced for every grid built, so after ShowObjetAttributs they
        /// hold the last group's columns. DataGrid_CellEditEnding only compares DisplayIndex
        /// against them. That works for any grid because each one adds the Libelle column first and
        /// the Valeur column second, giving indexes 0 and 1.
        /// </summary>
        private DataGridTextColumn m_col1 = new DataGridTextColumn();
        private DataGridTextColumn m_col2 = new DataGridTextColumn();
        /// <summary>
        /// When true, each add, edit, delete and cell commit is also sent to the service's Base
        /// methods. When false, only the in-memory collections change.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_EstEditionModelObjetAttributDeBase = true;

        // Methods
        public CtrlObjetAttributs()
        {
            // InitializeComponent runs first so the XAML-named elements, such as MainWrapPanel and
            // ScrollViewerPanelMain, exist before other code uses them.
            this.InitializeComponent();
            this.m_SvcObjetAttribut = ServiceFactory.CreateServiceObjetAttribut();
            this.m_UserDroitHelper = new UtilisateurDroitHelper();
        }


        /// <summary>
        /// Closing is never refused.
        /// </summary>
        bool IContainable.PerformClosing() =>
             true;

        /// <summary>
        /// OK is accepted whenever CheckValues passes, and CheckValues returns true
        /// unconditionally.
        /// </summary>
        bool IContainable.PerformOK() =>
             this.CheckValues() == true; 


        /// <summary>
        /// No validation is done; the result is always true.
        /// </summary>
        public bool CheckValues() =>
             true;

        /// <summary>
        /// Drops every cached reference and replaces the three dictionaries with empty ones, then
        /// reloads both lists from the service. The selection becomes null, so Edit and Delete do
        /// nothing until a row is selected again.
        /// </summary>
        public void LoadObjetAttributs()
        {
            this.m_CurrentDataGrid = null;
            this.m_CurrentCollectionAttribut = null;
            this.m_CurrentObjetAttribut = null;
            this.m_lstAllGroupeObjetAttributs = null;
            this.m_ListAllObjetAttributs = null;
            this.dicoDataGrid = new Dictionary<int, DataGrid>();
            this.dicoCollection = new Dictionary<int, ObservableCollection<global::galrarix.soltetia.CoreStd.ObjetAttribut>>();
            this.dicoList = new Dictionary<int, global::galrarix.soltetia.CoreStd.ObjetAttributList>();
            ObjetAttributFiltre filtre = new ObjetAttributFiltre();
            // An item id above zero loads that item's attributes through a filter carrying the id.
            // Zero or a negative id loads the base attribute list with an empty filter; for
            // example, CurrentIdItem = 0 takes the else branch.
            if (this.m_CurrentIdItem > 0)
            {
                filtre.IdItem = this.m_CurrentIdItem;
                this.m_ListAllObjetAttributs = this.m_SvcObjetAttribut.GetObjetAttributItemListByFiltre(filtre);
            }
            else
            {
                this.m_ListAllObjetAttributs = this.m_SvcObjetAttribut.GetObjetAttributBaseListByFiltre(filtre);
            }
            // Groups are loaded the same way whichever attribute list was chosen.
            this.m_lstAllGroupeObjetAttributs = this.m_SvcObjetAttribut.GetGroupeAttributList();
        }


        /// <summary>
        /// Returns the list from the last load; it is null before LoadObjetAttributs has run.
        /// </summary>
        public global::galrarix.soltetia.CoreStd.ObjetAttributList GetListObjetAttributs() =>
             this.m_ListAllObjetAttributs;


        /// <summary>
        /// Returns the group list from the last load; it is null before LoadObjetAttributs has run.
        /// </summary>
        public ObjetAttributGroupeList GetListGroupeObjetAttributs() =>
             this.m_lstAllGroupeObjetAttributs;


        /// <summary>
        /// Empty; loading happens in ShowObjetAttributs.
        /// </summary>
        public void PerformLoad()
        {
        }

        /// <summary>
        /// Reloads the data, then builds one expander and grid per group into MainWrapPanel.
        /// Nothing is built when the group list is null or empty, or when the attribute list is
        /// null.
        /// </summary>
        public void ShowObjetAttributs()
        {
            this.LoadObjetAttributs();
            if (((this.m_lstAllGroupeObjetAttributs != null) && (this.m_lstAllGroupeObjetAttributs.Count > 0)) && (this.m_ListAllObjetAttributs != null))
            {
                foreach (ObjetAttributGroupe current in this.m_lstAllGroupeObjetAttributs)
                {
                    DataGrid grid = new DataGrid
                    {
                        Name = "datagrid_" + current.IdGroupe.ToString()
                    };
                    // Hides the column and row headers, so the column titles set below are not
                    // displayed.
                    grid.HeadersVisibility = DataGridHeadersVisibility.None;
                    grid.VerticalAlignment = VerticalAlignment.Stretch;
                    grid.HorizontalAlignment = HorizontalAlignment.Stretch;
                    // Each grid shows only the subset the full list returns for this group id.
                    global::galrarix.soltetia.CoreStd.ObjetAttributList objetAttributList = this.m_ListAllObjetAttributs.GetByGroupeObjetAttribut(current.IdGroupe);
                    // The ObservableCollection copies the items into its own storage, so its Add
                    // and Remove notify the grid but leave objetAttributList unchanged unless it
                    // is updated separately.
                    ObservableCollection<global::galrarix.soltetia.CoreStd.ObjetAttribut> source = new ObservableCollection<global::galrarix.soltetia.CoreStd.ObjetAttribut>(objetAttributList);
                    grid.ItemsSource = source;
                    grid.CanUserDeleteRows = false;
                    grid.CanUserAddRows = false;
                    grid.CanUserReorderColumns = false;
                    grid.CanUserResizeColumns = true;
                    grid.CanUserResizeRows = true;
                    // Columns are defined explicitly below instead of being generated from the
                    // properties of ObjetAttribut.
                    grid.AutoGenerateColumns = false;
                    grid.Width = 250.0;
                    grid.BorderThickness = new Thickness(1.0, 1.0, 1.0, 1.0);
                    grid.BorderBrush = Brushes.LightSlateGray;
                    grid.HorizontalGridLinesBrush = Brushes.LightSlateGray;
                    grid.VerticalGridLinesBrush = Brushes.LightSlateGray;
                    // The group id is kept in Tag so the selection and edit handlers can recover
                    // it with an int cast.
                    grid.Tag = current.IdGroupe;
                    grid.SelectionChanged += new SelectionChangedEventHandler(this.DataGrid_SelectionChanged);
                    grid.CellEditEnding += new EventHandler<DataGridCellEditEndingEventArgs>(this.DataGrid_CellEditEnding);
                    this.m_col1 = new DataGridTextColumn();
                    this.m_col1.Header = "Propriété";
                    // Two 124-pixel columns (248 in total) fit inside the 250-pixel grid, which
                    // sits in a 290-pixel expander.
                    this.m_col1.Width = new DataGridLength(124.0);
                    this.m_col1.Binding = new Binding("Libelle");
                    this.m_col2 = new DataGridTextColumn();
                    this.m_col2.Header = "Valeur";
                    this.m_col2.Width = new DataGridLength(124.0);
                    this.m_col2.Binding = new Binding("Valeur");
                    grid.Columns.Add(this.m_col1);
                    grid.Columns.Add(this.m_col2);
                    Expander expander = new Expander
                    {
                        Name = "expander_" + current.IdGroupe.ToString()
                    };
                    expander.VerticalAlignment = VerticalAlignment.Top;
                    expander.HorizontalAlignment = HorizontalAlignment.Stretch;
                    expander.Header = current.Libelle;
                    expander.Foreground = Brushes.DodgerBlue;
                    expander.IsExpanded = true;
                    expander.Padding = new Thickness(3.0, 3.0, 3.0, 3.0);
                    expander.Width = 290.0;
                    expander.Content = grid;
                    this.MainWrapPanel.Children.Add(expander);
                    // Group ids must be unique here, because Dictionary.Add throws
                    // ArgumentException on a repeated key.
                    this.dicoList.Add(current.IdGroupe, objetAttributList);
                    this.dicoCollection.Add(current.IdGroupe, source);
                    this.dicoDataGrid.Add(current.IdGroupe, grid);
                }
            }
        }


        /// <summary>
        /// Opens CtrlObjetAttribut in a modal WpfContainer, preset with the current group and item.
        /// On an accepted dialog, the control copies its fields into CurrentObjetAttribut; in base
        /// mode that object is inserted and given the id the service returns. It is then appended
        /// to its group's list, the group's collection and the full list, but only if that group
        /// has a grid. Any exception is shown in a message box.
        /// </summary>
        private void btnAdd_Click(object sender, RoutedEventArgs e)
        {
            ObservableCollection<global::galrarix.soltetia.CoreStd.ObjetAttribut> collection;
            DataGrid grid;
            global::galrarix.soltetia.CoreStd.ObjetAttributList list;
            try
            {
                CtrlObjetAttribut oCtl = new CtrlObjetAttribut();
                oCtl.AppContext = this.m_AppContext;
                oCtl.CurrentIdGroupe = this.m_CurrentIdGroupe;
                oCtl.CurrentIdItem = this.m_CurrentIdItem;
                oCtl.Performload();
                WpfContainer container = new WpfContainer(oCtl);
                container.ShowDialog();
                // DialogResult is nullable: a null or false result leaves everything untouched.
                if (container.DialogResult.HasValue)
                {
                    if (container.DialogResult.Value)
                    {
                        oCtl.UpdateObjetAttribut();
                        this.m_CurrentObjetAttribut = oCtl.CurrentObjetAttribut;
                        if (this.m_EstEditionModelObjetAttributDeBase)
                        {
                            this.m_CurrentObjetAttribut.IdAttribut = this.m_SvcObjetAttribut.InsertObjetAttributBase(oCtl.CurrentObjetAttribut);
                        }
                        // The lookup uses the attribute's own group, which may differ from the
                        // group that was selected when the dialog opened.
                        if ((this.dicoList.TryGetValue(this.m_CurrentObjetAttribut.IdGroupeAttribut, out list) && this.dicoDataGrid.TryGetValue(this.m_CurrentObjetAttribut.IdGroupeAttribut, out grid)) && this.dicoCollection.TryGetValue(this.m_CurrentObjetAttribut.IdGroupeAttribut, out collection))
                        {
                            list.Add(this.m_CurrentObjetAttribut);
                            collection.Add(this.m_CurrentObjetAttribut);
                            this.m_ListAllObjetAttributs.Add(this.m_CurrentObjetAttribut);
                        }
                    }
                }
            }
            catch (Exception exception)
            {
                MessageBox.Show("Erreur lors de lacréation de l'élément :" + exception.Message);
            }
        }


        /// <summary>
        /// Needs a selected attribute with a positive id. After a Yes answer, and only when its
        /// group list is found, it deletes through the service in base mode and removes the
        /// attribute from the group list, its collection and the full list.
        /// </summary>
        private void btnDelete_Click(object sender, RoutedEventArgs e)
        {
            ObservableCollection<global::galrarix.soltetia.CoreStd.ObjetAttribut> collection;
            DataGrid grid;
            global::galrarix.soltetia.CoreStd.ObjetAttributList list;
            if ((this.m_CurrentObjetAttribut != null) && (this.m_CurrentObjetAttribut.IdAttribut > 0))
            {
                try
                {
                    string[] strArray = new string[] { "Etes vous certain de vouloir supprimer la propriété ", this.m_CurrentObjetAttribut.Libelle, "?" };
                    string text = string.Concat(strArray);
                    // Because && short-circuits, the dicoList lookup runs only after a Yes answer;
                    // its out value is used below.
                    if ((System.Windows.Forms.MessageBox.Show(text, "Suppression élément", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) == System.Windows.Forms.DialogResult.Yes) && this.dicoList.TryGetValue(this.m_CurrentObjetAttribut.IdGroupeAttribut, out list) == true)
                    {
                        if (this.m_EstEditionModelObjetAttributDeBase)
                        {
                            this.m_SvcObjetAttribut.DeleteObjetAttributBase(this.m_CurrentObjetAttribut);
                        }
                        if ((this.dicoDataGrid.TryGetValue(this.m_CurrentObjetAttribut.IdGroupeAttribut, out grid) && this.dicoCollection.TryGetValue(this.m_CurrentObjetAttribut.IdGroupeAttribut, out collection)))
                        {
                            list.Remove(this.m_CurrentObjetAttribut);
                            collection.Remove(this.m_CurrentObjetAttribut);
                            this.m_ListAllObjetAttributs.Remove(this.m_CurrentObjetAttribut);
                        }
                    }
                }
                catch (Exception exception)
                {
                    // exception.ToString() includes the exception type and stack trace, whereas
                    // the other handlers show only Message.
                    string message = "Erreur lors de la suppression  de l'élément, code erreur : " + exception.ToString();
                    MessageBox.Show(message);
                }
            }
        }

        /// <summary>
        /// Edits the selected attribute, which must have a positive id, in a modal
        /// CtrlObjetAttribut dialog. On acceptance it saves in base mode, then either refreshes the
        /// same grid or moves the attribute between group containers, depending on whether its
        /// group changed.
        /// </summary>
        private void btnEdit_Click(object sender, RoutedEventArgs e)
        {
            ObservableCollection<global::galrarix.soltetia.CoreStd.ObjetAttribut> collection;
            DataGrid grid;
            global::galrarix.soltetia.CoreStd.ObjetAttributList list;
            if ((this.m_CurrentObjetAttribut != null) && (this.m_CurrentObjetAttribut.IdAttribut > 0))
            {
                try
                {
                    CtrlObjetAttribut oCtl = new CtrlObjetAttribut();
                    oCtl.CurrentObjetAttribut = this.m_CurrentObjetAttribut;
                    // Captured before the dialog can change IdGroupeAttribut.
                    this.IdGroupeBeforChange = this.m_CurrentObjetAttribut.IdGroupeAttribut;
                    oCtl.AppContext = this.m_AppContext;
                    oCtl.CurrentIdItem = this.m_CurrentIdItem;
                    oCtl.CurrentIdGroupe = this.m_CurrentIdGroupe;
                    oCtl.Performload();
                    oCtl.ShowObjetAttribut();
                    WpfContainer container = new WpfContainer(oCtl);
                    container.ShowDialog();
                    if (container.DialogResult.HasValue)
                    {
                        if (container.DialogResult.Value)
                        {
                            oCtl.UpdateObjetAttribut();
                            this.m_CurrentObjetAttribut = oCtl.CurrentObjetAttribut;
                            if (this.m_EstEditionModelObjetAttributDeBase)
                            {
                                this.m_SvcObjetAttribut.UpdateObjetAttributBase(this.m_CurrentObjetAttribut);
                            }
                            // Same group: rows stay in place, and Items.Refresh makes the grid
                            // re-read them so the edited values show.
                            if ((this.IdGroupeBeforChange == this.m_CurrentObjetAttribut.IdGroupeAttribut))
                            {
                                if (((this.dicoList.TryGetValue(this.m_CurrentObjetAttribut.IdGroupeAttribut, out list) && this.dicoDataGrid.TryGetValue(this.m_CurrentObjetAttribut.IdGroupeAttribut, out grid)) && this.dicoCollection.TryGetValue(this.m_CurrentObjetAttribut.IdGroupeAttribut, out collection)))
                                {
                                    grid.Items.Refresh();
                                }
                            }
                            else
                            {
                                global::galrarix.soltetia.CoreStd.ObjetAttributList oldList;
                                DataGrid oldGrid;
                                ObservableCollection<global::galrarix.soltetia.CoreStd.ObjetAttribut> oldCollection;
                                global::galrarix.soltetia.CoreStd.ObjetAttributList newList;
                                DataGrid newGrid;
                                ObservableCollection<global::galrarix.soltetia.CoreStd.ObjetAttribut> newCollection;
                                // Different group: the attribute is removed from the old group's
                                // containers, when the old id is positive and registered, and
                                // added to the new group's. For example, a move from group 3 to
                                // group 5 removes it under key 3 and adds it under key 5.
                                if (((this.IdGroupeBeforChange > 0) && this.dicoList.TryGetValue(this.IdGroupeBeforChange, out oldList)) && (this.dicoDataGrid.TryGetValue(this.IdGroupeBeforChange, out oldGrid) && this.dicoCollection.TryGetValue(this.IdGroupeBeforChange, out oldCollection)))
                                {
                                    oldList.Remove(this.m_CurrentObjetAttribut);
                                    oldCollection.Remove(this.m_CurrentObjetAttribut);
                                }
                                if ((this.dicoList.TryGetValue(this.m_CurrentObjetAttribut.IdGroupeAttribut, out newList) && this.dicoDataGrid.TryGetValue(this.m_CurrentObjetAttribut.IdGroupeAttribut, out newGrid)) && this.dicoCollection.TryGetValue(this.m_CurrentObjetAttribut.IdGroupeAttribut, out newCollection))
                                {
                                    newList.Add(this.m_CurrentObjetAttribut);
                                    newCollection.Add(this.m_CurrentObjetAttribut);
                                }
                            }
                        }
                    }
                }
                catch (Exception exception)
                {
                    string message = "Erreur lors de la mise à jour de l'élément :" + exception.Message;
                    MessageBox.Show(message);
                }
            }
        }

        /// <summary>
        /// Records the selected row, its collection, its grid and the grid's group id as the
        /// current context for the buttons. A selection cleared to null keeps the previous context.
        /// </summary>
        private void DataGrid_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            DataGrid grid = sender as DataGrid;
            if ((grid != null) && (grid.SelectedItem != null))
            {
                this.m_CurrentObjetAttribut = (ObjetAttribut)grid.SelectedItem;
                this.m_CurrentCollectionAttribut = (ObservableCollection<global::galrarix.soltetia.CoreStd.ObjetAttribut>)grid.ItemsSource;
                this.m_CurrentDataGrid = grid;
                // Tag holds the boxed group id set in ShowObjetAttributs, so the unboxing cast to
                // int matches.
                this.m_CurrentIdGroupe = (int)grid.Tag;
            }
        }

        /// <summary>
        /// CellEditEnding fires before the binding writes the edited text back to the row. The
        /// handler therefore copies the TextBox text into Libelle or Valeur itself and, in base
        /// mode, saves the attribute at once. The first block handles the Libelle column and the
        /// second the Valeur column; cancelled edits are ignored.
        /// </summary>
        private void DataGrid_CellEditEnding(object sender, DataGridCellEditEndingEventArgs e)
        {
            if (((e.EditAction == DataGridEditAction.Commit) && (e.Column.DisplayIndex == this.m_col1.DisplayIndex) && (e.EditingElement != null)))
            {
                // A DataGridTextColumn edits through a TextBox, so this cast matches for both
                // columns.
                TextBox textBox = (TextBox)e.EditingElement;
                if ((textBox != null))
                {
                    DataGrid grid = sender as DataGrid;
                    if ((grid != null) && (grid.SelectedItem != null))
                    {
                        this.m_CurrentObjetAttribut = (ObjetAttribut)grid.SelectedItem;
                        this.m_CurrentCollectionAttribut = (ObservableCollection<global::galrarix.soltetia.CoreStd.ObjetAttribut>)grid.ItemsSource;
                        this.m_CurrentDataGrid = grid;
                        this.m_CurrentIdGroupe = (int)grid.Tag;
                        if ((this.m_CurrentObjetAttribut != null))
                        {
                            this.m_CurrentObjetAttribut.Libelle = textBox.Text;
                            if (this.m_EstEditionModelObjetAttributDeBase)
                            {
                                try
                                {
                                    // A failed save only shows a message; the new text stays on
                                    // the object in memory.
                                    this.m_SvcObjetAttribut.UpdateObjetAttributBase(this.m_CurrentObjetAttribut);
                                }
                                catch (Exception exception)
                                {
                                    string message = "Erreur lors de la mise à jour de l'élément :" + exception.Message;
                                    MessageBox.Show(message);
                                }
                            }
                        }
                    }
                }
            }
            // The same steps as above, applied to the Valeur column.
            if (((e.EditAction == DataGridEditAction.Commit) && (e.Column.DisplayIndex == this.m_col2.DisplayIndex) && (e.EditingElement != null)))
            {
                TextBox textBox2 = (TextBox)e.EditingElement;
                if ((textBox2 != null))
                {
                    DataGrid grid = sender as DataGrid;
                    if ((grid != null) && (grid.SelectedItem != null))
                    {
                        this.m_CurrentObjetAttribut = (ObjetAttribut)grid.SelectedItem;
                        this.m_CurrentCollectionAttribut = (ObservableCollection<global::galrarix.soltetia.CoreStd.ObjetAttribut>)grid.ItemsSource;
                        this.m_CurrentDataGrid = grid;
                        this.m_CurrentIdGroupe = (int)grid.Tag;
                        if ((this.m_CurrentObjetAttribut != null))
                        {
                            this.m_CurrentObjetAttribut.Valeur = textBox2.Text;
                            if (this.m_EstEditionModelObjetAttributDeBase)
                            {
                                try
                                {
                                    this.m_SvcObjetAttribut.UpdateObjetAttributBase(this.m_CurrentObjetAttribut);
                                }
                                catch (Exception exception)
                                {
                                    string message = "Erreur lors de la mise à jour de l'élément :" + exception.Message;
                                    MessageBox.Show(message);
                                }
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Scrolls by the wheel delta and marks the event handled, so inner controls such as the
        /// DataGrids do not scroll as well. A notch up usually gives Delta = 120, so an offset of
        /// 300 becomes 180.
        /// </summary>
        private void ScrollViewer_PreviewMouseWheel(object sender, MouseWheelEventArgs e)
        {
            ScrollViewer viewer = (ScrollViewer)sender;
            viewer.ScrollToVerticalOffset(viewer.VerticalOffset - e.Delta);
            e.Handled = true;
        }

        /// <summary>
        /// Hides the template part named OverflowGrid and sets the margin of MainPanelBorder to
        /// zero. FindName returns null when the toolbar's template lacks that part, so each change
        /// is guarded.
        /// </summary>
        private void ToolBar_Loaded(object sender, RoutedEventArgs e)
        {
            ToolBar bar = sender as ToolBar;
            FrameworkElement element = bar.Template.FindName("OverflowGrid", bar) as FrameworkElement;
            if ((element != null))
            {
                element.Visibility = Visibility.Collapsed;
            }
            FrameworkElement element2 = bar.Template.FindName("MainPanelBorder", bar) as FrameworkElement;
            if ((element2 != null))
            {
                Thickness marge = new Thickness();
                element2.Margin = marge;
            }
        }

        /// <summary>
        /// Applies the same scroll step to the main scroll viewer but leaves the event unhandled,
        /// so it keeps routing to the elements inside.
        /// </summary>
        private void MainWrapPanel_PreviewMouseWheel(object sender, MouseWheelEventArgs e)
        {
            this.ScrollViewerPanelMain.ScrollToVerticalOffset(this.ScrollViewerPanelMain.VerticalOffset - e.Delta);
        }

        /// <summary>
        /// Left empty, so wheel events reaching this grid are not redirected.
        /// </summary>
        private void Grid_PreviewMouseWheel(object sender, MouseWheelEventArgs e)
        {
        }

        /// <summary>
        /// Redirects the wheel to the main scroll viewer, without marking the event handled.
        /// </summary>
        private void Border_PreviewMouseWheel(object sender, MouseWheelEventArgs e)
        {
            this.ScrollViewerPanelMain.ScrollToVerticalOffset(this.ScrollViewerPanelMain.VerticalOffset - e.Delta);
        }

        /// <summary>
        /// Redirects the wheel to the main scroll viewer, without marking the event handled.
        /// </summary>
        private void Grid_PreviewMouseWheel_1(object sender, MouseWheelEventArgs e)
        {
            this.ScrollViewerPanelMain.ScrollToVerticalOffset(this.ScrollViewerPanelMain.VerticalOffset - e.Delta);
        }


        // Properties
        ContainableProperties IContainable.Properties =>
            new ContainableProperties
            {
                Title = "Caractéristiques des articles... ",
                BackColor = System.Drawing.Color.AliceBlue,
                NoAcceptBouton = true,
                AffichageBoutonFermer = true
            };

        /// <summary>
        /// Returns a fresh, empty ContainableEvents on each read.
        /// </summary>
        ContainableEvents IContainable.CustomEvents =>
            new ContainableEvents();

        /// <summary>
        /// Passed on to every CtrlObjetAttribut dialog this control opens.
        /// </summary>
        public ParametrageGeneral AppContext
        {
            get
            {
                return this.m_AppContext;
            }
            set
            {
                this.m_AppContext = value;
            }
        }

        /// <summary>
        /// Read by LoadObjetAttributs to choose between the item list and the base list, and passed
        /// to the dialogs; set it before calling ShowObjetAttributs.
        /// </summary>
        public int CurrentIdItem
        {
            get
            {
                return m_CurrentIdItem;
            }
            set
            {
                m_CurrentIdItem = value;
            }
        }


        /// <summary>
        /// Also overwritten by row selection with the selected grid's Tag.
        /// </summary>
        public int CurrentIdGroupe
        {
            get
            {
                return m_CurrentIdGroupe;
            }
            set
            {
                m_CurrentIdGroupe = value;
            }
        }

        /// <summary>
        /// Selects whether changes are persisted through the service; it defaults to true.
        /// </summary>
        public bool EstEditionModelObjetAttributDeBase
        {
            get
            {
                return this.m_EstEditionModelObjetAttributDeBase;
            }
            set
            {
                this.m_EstEditionModelObjetAttributDeBase = value;
            }
        }

        /// <summary>
        /// A value set here is replaced by the next LoadObjetAttributs, which ShowObjetAttributs
        /// always calls before building the grids.
        /// </summary>
        public global::galrarix.soltetia.CoreStd.ObjetAttributList ListAllObjetAttributs
        {
            get
            {
                return this.m_ListAllObjetAttributs;
            }
            set
            {
                this.m_ListAllObjetAttributs = value;
            }
        }
    }
}
