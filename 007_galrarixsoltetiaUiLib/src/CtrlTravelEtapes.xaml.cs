/*
 * WPF user control that lists travel stages (TravelEtape) in a grid whose columns are built in
 * code, and lets the user add, edit, rename inline and delete them through a travel service and a
 * service for accessory-link events. The host sets the context properties and then calls
 * ShowTravelEtapes, which loads stages through LoadTravelEtapes and binds a fresh
 * m_lstLigneGridCollection as the grid's ItemsSource. Add and edit open a CtrlTravelEtape inside a
 * WpfContainer dialog, save the stage only when the dialog is accepted, and then write that
 * stage's accessory links. ShowTravelEtapes must have run before adding or deleting, because both
 * write into the collection it creates.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Input;
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.ServiceStd;
using MessageBox = System.Windows.MessageBox;

namespace galrarix.soltetia.UiLib
{
    /// <summary>
    /// Logique d'interaction pour CtrlTravelEtapes.xaml
    /// </summary>
    public partial class CtrlTravelEtapes : UserControl, IContainable
    {
        private bool isFormLoaded = false;
        /// <summary>
        /// Travel service used for every stage query, insert, update and delete; created in the
        /// constructor.
        /// </summary>
        ITravelService m_svcTravel = null;
        /// <summary>
        /// Link service that stores one event per accessory delivered with a stage, keyed by the
        /// stage's IdEtape.
        /// </summary>
        IServiceLienItemAccessoireEvent m_svcLienItemAccessoireEvt = null;
        /// <summary>
        /// Grid's ItemsSource; it is null until ShowTravelEtapes runs and is replaced by a new
        /// instance on each call, so a reference held from before a reload no longer drives the
        /// grid.
        /// </summary>
        public ObservableCollection<TravelEtape> m_lstLigneGridCollection = null;
        /// <summary>
        /// Result of the last LoadTravelEtapes; null when loading is restricted to a master
        /// location but none is set.
        /// </summary>
        TravelEtapeList m_CurrentTravelEtapes = null;

        /// <summary>
        /// Context handed on unchanged to each CtrlTravelEtape dialog, like the location fields and
        /// lists below.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)] private ParametrageGeneral m_AppContext = null;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)] private string m_TitreFormulaire = null;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)] private MasterLocation m_CurrentMasterLocation = null;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)] private Location m_CurrentLocation = null;
        /// <summary>
        /// When true, LoadTravelEtapes filters by the current master location's IdMasterLoc instead
        /// of using an unset filter.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)] private Boolean m_RestreindreAMasterLocEnCours = false;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)] private ChantierList m_LstAllChantiers = null;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)] private ItemList m_LstAllItems = null;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)] private AgenceList m_LstAllAgences = null;

        /// <summary>
        /// Columns are kept as fields so DataGridView1_CellEditEnding can recognise edits in
        /// colLibelle by its display index.
        /// </summary>
        private DataGridTextColumn colId;
        private DataGridTextColumn colLibelle;
        private DataGridTextColumn colDateDepart;
        private DataGridTextColumn colDateArrivee;
        
        public CtrlTravelEtapes()
        {
            // Must run first: CreateColumns adds columns to DataGridView1, which exists only after
            // the XAML is loaded.
            InitializeComponent();
            m_svcTravel = ServiceFactory.CreateServiceTravel();
            m_svcLienItemAccessoireEvt = ServiceFactory.CreateServiceLienItemAccessoireEvent();
            CreateColumns();
            isFormLoaded = true;
        }

        public ParametrageGeneral AppContext
        {
            set { this.m_AppContext = value; }
            get { return this.m_AppContext; }
        }

        public String TitreFormulaire
        {
            set { this.m_TitreFormulaire = value; }
            get { return this.m_TitreFormulaire; }
        }

        public MasterLocation CurrentMasterLocation
        {
            set { this.m_CurrentMasterLocation = value; }
            get { return this.m_CurrentMasterLocation; }
        }

        public Location CurrentLocation
        {
            set { this.m_CurrentLocation = value; }
            get { return this.m_CurrentLocation; }
        }

        public Boolean RestreindreAMasterLocEnCours
        {
            set { this.m_RestreindreAMasterLocEnCours = value; }
            get { return this.m_RestreindreAMasterLocEnCours; }
        }

        public ChantierList LstAllChantiers
        {
            set { m_LstAllChantiers = value; }
            get { return m_LstAllChantiers; }
        }

        public ItemList LstAllItems
        {
            set { m_LstAllItems = value; }
            get { return m_LstAllItems; }
        }

        public AgenceList LstAllAgences
        {
            set { m_LstAllAgences = value; }
            get { return m_LstAllAgences; }
        }

        #region Implements interface IContainable

        /// <summary>
        /// Tells the hosting container how to frame this control: a fixed title, no accept button
        /// and a close button.
        /// </summary>
        ContainableProperties IContainable.Properties
        {
            get
            {
                ContainableProperties t = new ContainableProperties();
                t.Title = "Trajets / livraisons plannifiés ... ";

                t.NoAcceptBouton = true;
                t.AffichageBoutonFermer = true;

                return t;
            }
        }

        /// <summary>
        /// Returns an empty ContainableEvents, so the container gets no custom events from this
        /// control.
        /// </summary>
        ContainableEvents IContainable.CustomEvents
        {
            get
            {
                return new ContainableEvents();
            }
        }
        /// <summary>
        /// The container's OK result is exactly what CheckValues returns.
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
        /// Closing is never refused.
        /// </summary>
        bool IContainable.PerformClosing()
        {
            return true;
        }
        public void PerformLoad()
        {
        }
        #endregion



        public bool CheckValues()
        {
            // nReturn is the validity flag: non-zero means valid; zero shows the accumulated sb
            // text in a message box and returns false.
            int nReturn = 1;
            StringBuilder sb = new StringBuilder("Certains champs contiennent des erreurs :" + System.Environment.NewLine + System.Environment.NewLine);


            if (nReturn == 0)
            {
                MessageBox.Show(sb.ToString());
            }

            return nReturn != 0;
        }

        /// <summary>
        /// Opens the stage editor for a new stage, saves it when the dialog is accepted, then
        /// stores its accessory links and appends it to the grid.
        /// </summary>
        private void BtnAjouter_Click(object sender, RoutedEventArgs e)
        {
            try 
            {
                    CtrlTravelEtape uc = new CtrlTravelEtape();
                    uc.AppContext = m_AppContext;
                    uc.CurrentLocation = m_CurrentLocation;
                    uc.CurrentMasterLocation = m_CurrentMasterLocation;

                    uc.LstAllAgences = m_LstAllAgences;
                    uc.LstAllChantiers = m_LstAllChantiers;
                    uc.LstAllItems = m_LstAllItems;

                    // The editor is pre-set from the current row count: 0 rows marks the stage as
                    // a likely outbound trip, 1 row as a likely return trip, and 2 or more as
                    // neither. With a null collection the flags keep the editor's own defaults.
                    if (m_lstLigneGridCollection != null)
                    {
                        if (m_lstLigneGridCollection.Count == 0)
                        {
                            uc.EstProbablementTrajetAller = true;
                            uc.EstProbablementTrajetRetour = false;
                        }
                        else if (m_lstLigneGridCollection.Count == 1)
                        {
                            uc.EstProbablementTrajetAller = false;
                            uc.EstProbablementTrajetRetour = true;
                        }
                        else
                        {
                            uc.EstProbablementTrajetRetour = false;
                            uc.EstProbablementTrajetAller = false;
                        }
                    }

                    // Context is assigned before PerformLoad so the editor can fill its lists from
                    // it.
                    uc.PerformLoad();
                    WpfContainer container = new WpfContainer(uc);

                    container.ShowDialog();

                    // DialogResult is a nullable bool; nothing is saved when it is null or false.
                    if (container.DialogResult != null)
                    {
                        if (container.DialogResult.Value)
                        {
                            // Copies the form values into uc.CurrentTravelEtape before that object
                            // is read and inserted.
                            uc.UpdateTravelEtape();

                            TravelEtape etape = uc.CurrentTravelEtape;
                            // The insert returns the new stage id. It is stored on the stage
                            // before the link loop, because each link event takes its
                            // IdTravelEtape from it.
                            etape.IdEtape = m_svcTravel.InsertTravelEtape(etape, null);
                            if(etape.LstItemAccessoireChantierALivrer!=null && etape.LstItemAccessoireChantierALivrer.Count>0)
                            {
                                foreach(LienItemAccessoireChantierEtapeEvent lienEvent in etape.LstItemAccessoireChantierALivrer)
                                {
                                    lienEvent.IdTravelEtape = etape.IdEtape;
                                    // Each inserted link gets its new id back on its IdLien.
                                    lienEvent.IdLien = m_svcLienItemAccessoireEvt.InsertLienItemAccessoireEvent(lienEvent);
                                }
                            }

                            // Added last, so a stage reaches the grid only after the stage insert
                            // and every link insert have succeeded; if any of them throws, the
                            // catch below shows the error and the row is not added.
                            m_lstLigneGridCollection.Add(etape);
                        }
                    }
            }
            catch (Exception ex) 
            {
                MessageBox.Show("Erreur ajout trajet" + ex.ToString());
            }

        }

        private void BtnModifier_Click(object sender, RoutedEventArgs e)
        {
            try 
            {
                // Only a selected stage that has been saved (IdEtape > 0) can be edited; anything
                // else is ignored silently.
                if (DataGridView1.SelectedItem != null)
                {
                    TravelEtape etapeSelect = DataGridView1.SelectedItem as TravelEtape;

                    if (etapeSelect != null)
                    {
                        if(etapeSelect.IdEtape>0)
                        {
                            Mofifier(etapeSelect);                            
                        }
                    }
                }
            }
            catch (Exception ex) 
            {
                MessageBox.Show("Erreur modification trajet" + ex.ToString());
            }
        }
        /// <summary>
        /// Edits stage t in the editor dialog. When the dialog is accepted, it updates the stage
        /// and replaces its accessory links with the dialog's list. Exceptions go to the caller's
        /// handler.
        /// </summary>
        private void Mofifier(TravelEtape t)
        {
                CtrlTravelEtape uc = new CtrlTravelEtape();
                uc.AppContext = m_AppContext;
                uc.CurrentLocation = m_CurrentLocation;
                uc.CurrentMasterLocation = m_CurrentMasterLocation;

                uc.LstAllAgences = m_LstAllAgences;
                uc.LstAllChantiers = m_LstAllChantiers;
                uc.LstAllItems = m_LstAllItems;

                // The editor works on the same object the grid row is bound to, so accepted
                // changes land on the row item itself.
                uc.CurrentTravelEtape = t;

                uc.PerformLoad();
                // ShowTravelEtape fills the form from CurrentTravelEtape, which is why it follows
                // the assignment and PerformLoad.
                uc.ShowTravelEtape();
                WpfContainer container = new WpfContainer(uc);

                container.ShowDialog();

                if (container.DialogResult != null)
                {
                    if (container.DialogResult.Value)
                    {
                        uc.UpdateTravelEtape();

                        t = uc.CurrentTravelEtape;

                        try
                        {
                            m_svcTravel.UpdateTravelEtape(t, null);
                        }
                        catch
                        {
                            // The bound item already holds the dialog values; reload so the grid matches the store.
                            ShowTravelEtapes();
                            // Rethrows after the reload, so the caller's catch reports the error
                            // and no link is rewritten.
                            throw;
                        }
                        
                        // Links are replaced rather than merged: all events for the stage are
                        // deleted, then each link in the dialog's list is inserted again. An empty
                        // or null list therefore leaves the stage with no links.
                        if(t.IdEtape >0)
                            m_svcLienItemAccessoireEvt.DeleteLienItemAccessoireEventByIdEtape(t.IdEtape);

                        if (t.LstItemAccessoireChantierALivrer != null && t.LstItemAccessoireChantierALivrer.Count > 0)
                        {
                            foreach (LienItemAccessoireChantierEtapeEvent lienEvent in t.LstItemAccessoireChantierALivrer)
                            {
                                lienEvent.IdTravelEtape = t.IdEtape;
                                lienEvent.IdLien = m_svcLienItemAccessoireEvt.InsertLienItemAccessoireEvent(lienEvent);
                            }
                        }
                    }
                }
                // Redraws the rows from their bound objects; this runs even when the dialog was
                // cancelled.
                DataGridView1.Items.Refresh();
        }

        /// <summary>
        /// Deletes the selected saved stage after a Yes/No confirmation shown with a WinForms
        /// message box.
        /// </summary>
        private void BtnSupprimer_Click(object sender, RoutedEventArgs e)
        {
            if (DataGridView1.SelectedItem != null)
            {
                TravelEtape etape = DataGridView1.SelectedItem as TravelEtape;

                if (etape != null)
                {
                    if (etape.IdEtape > 0)
                    {
                        try
                        {
                            if (System.Windows.Forms.MessageBox.Show("Etes vous certain de vouloir supprimer le trajet : " + etape.Libelle + "?", "Suppression...", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) == System.Windows.Forms.DialogResult.Yes)
                            {
                                // The stage's link events are deleted first, then the stage, then
                                // the grid row. If a call throws, the later steps are skipped and
                                // the row stays in the grid.
                                m_svcLienItemAccessoireEvt.DeleteLienItemAccessoireEventByIdEtape(etape.IdEtape);
                                m_svcTravel.DeleteTravelEtapeById(etape.IdEtape, null);
                                m_lstLigneGridCollection.Remove(etape);

                                MessageBox.Show("Trajet supprimé avec succès");
                            }
                        }
                        catch (Exception ex)
                        {
                            MessageBox.Show("Erreur lors de la suppression du trajet, code erreur : " + ex.ToString());
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Returns the saved stages (IdEtape &gt; 0) in grid display order; unsaved or
        /// non-TravelEtape items are skipped. The result is an empty list when the grid has no
        /// rows.
        /// </summary>
        public TravelEtapeList GetAllTravelEtapePlannifiee()
        {
                TravelEtapeList lst = new TravelEtapeList();
                if (DataGridView1.Items != null && DataGridView1.Items.Count > 0)
                {
                    foreach (object t in DataGridView1.Items)
                    {
                        TravelEtape l = t as TravelEtape;
                        if (l != null && l.IdEtape>0)
                        {
                            lst.Add(l);
                        }
                    }
                }

                return lst;
        }

        #region New Grid models
        /// <summary>
        /// Render a DataGrid programmatically Create columns and then bind values from the collection of TravelEtape
        /// </summary>
        public DataGridTextColumn CreateTextBoxColumn(String headerText, String boundProperty)
        {
            // The binding is created without a Mode, so the column's own default binding mode
            // applies.
            return new DataGridTextColumn() { Binding = new Binding(boundProperty), Header = headerText };
        }

        public DataGridCheckBoxColumn CreateCheckBoxColumn(string headerText, string boundProperty)
        {
            return new DataGridCheckBoxColumn() { Binding = new Binding(boundProperty), Header = headerText };
        }

        /// <summary>
        /// Builds a column whose cell template is a centred CheckBox bound to boundProperty. Each
        /// generated checkbox gets CheckBox_Clicked as its Click handler.
        /// </summary>
        public DataGridTemplateColumn CreateCustomCheckBoxColumn(string headerText, string boundProperty)
        {
            DataGridTemplateColumn col = new DataGridTemplateColumn();
            col.Header = headerText;
            FrameworkElementFactory factoryCheckBox = new FrameworkElementFactory(typeof(CheckBox));
            var binding = new Binding(boundProperty);
            factoryCheckBox.SetBinding(CheckBox.IsCheckedProperty, binding);
            factoryCheckBox.SetValue(CheckBox.HorizontalAlignmentProperty, HorizontalAlignment.Center);
            factoryCheckBox.AddHandler(CheckBox.ClickEvent, new RoutedEventHandler(CheckBox_Clicked));
            DataTemplate checkBoxTemplate = new DataTemplate();
            checkBoxTemplate.VisualTree = factoryCheckBox;
            col.CellTemplate = checkBoxTemplate;

            return col;
        }

        public DataGridTextColumn CreateShortDateColumn(string headerText, string boundProperty)
        {
            DataGridTextColumn currencyColumn = new DataGridTextColumn();
            currencyColumn.Binding = new Binding(boundProperty);

            // StringFormat applies to the displayed text; for example a DateTime of 5 March 2024
            // shows as 05/03/2024.
            currencyColumn.Binding.StringFormat = "dd/MM/yyyy";

            currencyColumn.Header = headerText;
            return currencyColumn;
        }


        public DataGridTextColumn CreateShortDateTimeColumn(string headerText, string boundProperty)
        {
            DataGridTextColumn currencyColumn = new DataGridTextColumn();
            currencyColumn.Binding = new Binding(boundProperty);

            // Same as CreateShortDateColumn but with hours and minutes in 24-hour form, for
            // example 05/03/2024 14:30.
            currencyColumn.Binding.StringFormat = "dd/MM/yyyy HH:mm";

            currencyColumn.Header = headerText;
            return currencyColumn;
        }


        /// <summary>
        /// Render a DataGrid programmatically Create columns and then bind values from the collection of TravelEtape
        /// </summary>
        public void CreateColumns()
        {
            // The id column is a fixed 30 pixels wide and read-only, because ids come from the
            // travel service insert.
            colId = CreateTextBoxColumn("N° trajet", "IdEtape");
            colId.Width = 30;
            
            // TryFindResource returns null when the style key is not found, which leaves the
            // column's default header and cell style.
            colId.HeaderStyle = this.TryFindResource("GridHeaderCenter") as Style;
            colId.CellStyle = this.TryFindResource("GridCellCenter") as Style;

            colId.IsReadOnly = true;

            colLibelle = CreateTextBoxColumn("Libellé", "Libelle");
            // Star width makes the label column take the space left over after the fixed-width
            // columns.
            colLibelle.Width = new DataGridLength(100, DataGridLengthUnitType.Star);
            
            colLibelle.HeaderStyle = this.TryFindResource("GridHeaderCenter") as Style;
            colLibelle.CellStyle = this.TryFindResource("GridCellCenter") as Style;

            

            // Libelle is the only column left editable; edits to it are saved by
            // DataGridView1_CellEditEnding. The date columns use plain text columns, so they are
            // shown in the binding's default text form.
            colDateDepart = CreateTextBoxColumn("Départ", "DateDepart");
            colDateDepart.Width = 120;

            colDateDepart.HeaderStyle = this.TryFindResource("GridHeaderCenter") as Style;
            colDateDepart.CellStyle = this.TryFindResource("GridCellCenter") as Style;

            colDateDepart.IsReadOnly = true;

            colDateArrivee = CreateTextBoxColumn("Arrivée", "DateArrivee");
            colDateArrivee.Width = 120;
            
            colDateArrivee.HeaderStyle = this.TryFindResource("GridHeaderCenter") as Style;
            colDateArrivee.CellStyle = this.TryFindResource("GridCellCenter") as Style;

            colDateArrivee.IsReadOnly = true;


            // The order in which columns are added sets their initial DisplayIndex, which the
            // cell-edit handler compares against.
            DataGridView1.Columns.Add(colId);
            DataGridView1.Columns.Add(colLibelle);
            DataGridView1.Columns.Add(colDateDepart);
            DataGridView1.Columns.Add(colDateArrivee);

        }

        public void CheckBox_Clicked(object sender, RoutedEventArgs e)
        {
            try
            {
                if (sender is CheckBox)
                {
                    TravelEtape classRow = DataGridView1.SelectedItem as TravelEtape; // Or you can use CurrentCell.Item
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Double-clicking a row behaves like the Modifier button: only a selected saved stage is
        /// opened in the editor.
        /// </summary>
        private void Row_DoubleClick(object sender, MouseButtonEventArgs e)
        {
            try
            {
                if (DataGridView1.SelectedItem != null)
                {
                    TravelEtape itemEtape = DataGridView1.SelectedItem as TravelEtape;

                    if (itemEtape != null)
                    {
                        if (itemEtape.IdEtape > 0)
                        {
                            Mofifier(itemEtape);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("Erreur modification trajet" + ex.ToString());
            }
        }

        /// <summary>
        /// Recharger la collection de la grille à partir des lignes affichées
        /// </summary>
        private void RefreshAndGetAllRowItem()
        {
                // Rows are copied into a separate list first, because DataGridView1.Items is a
                // view over m_lstLigneGridCollection; clearing the collection before copying would
                // also empty the items being read.
                TravelEtapeList lst = new TravelEtapeList();
                if (DataGridView1.Items != null)
                {
                    foreach (object t in DataGridView1.Items)
                    {
                        TravelEtape l = t as TravelEtape;
                        if (l != null)
                        {
                            lst.Add(l);
                        }
                    }
                }

                // This assumes ShowTravelEtapes has already created the collection.
                m_lstLigneGridCollection.Clear();

                if (lst != null && lst.Count > 0)
                {
                    foreach (TravelEtape l in lst)
                    {
                        m_lstLigneGridCollection.Add(l);
                    }
                }
            
        }
        #endregion

        /// <summary>
        /// Saves an inline label edit straight away when the edit is committed in the Libelle
        /// column. Other columns, cancelled edits and empty text are ignored, so the old label
        /// stays.
        /// </summary>
        private void DataGridView1_CellEditEnding(object sender, DataGridCellEditEndingEventArgs e)
        {
            try
            {
                // Columns are matched by DisplayIndex, so the comparison follows the column's
                // current on-screen position.
                if (e.EditAction == DataGridEditAction.Commit && e.Column.DisplayIndex == colLibelle.DisplayIndex)
                {
                    // The row being edited is taken from SelectedItem, which is the row that holds
                    // the editing cell.
                    TravelEtape etapeSelect = DataGridView1.SelectedItem as TravelEtape;
                    System.Windows.Controls.TextBox txtLib = e.EditingElement as System.Windows.Controls.TextBox;
                    if (etapeSelect != null && txtLib != null && txtLib.Text != "")
                    {
                        etapeSelect.Libelle = txtLib.Text;
                        // Updates with String.Empty as the second argument, where the other
                        // service calls in this control pass null.
                        m_svcTravel.UpdateTravelEtape(etapeSelect, String.Empty);
                    }
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("Error grid : " + ex.ToString());
            }
        }

        /// <summary>
        /// Chargement de la popup
        /// </summary>
        public void ShowTravelEtapes()
        {
            LoadTravelEtapes();

            if (m_CurrentTravelEtapes != null)
            {
                m_lstLigneGridCollection = new ObservableCollection<TravelEtape>(m_CurrentTravelEtapes);
            }
            else
            {
                m_lstLigneGridCollection = new ObservableCollection<TravelEtape>();
            }

            DataGridView1.ItemsSource = m_lstLigneGridCollection;

        }

        private void LoadTravelEtapes()
        {
            // An unset filter is sent when loading is not restricted to the current master
            // location.
            TravelEtapeFiltre f = new TravelEtapeFiltre();
            // Three cases: no restriction uses the unset filter; a restriction with a master
            // location filters by its IdMasterLoc; a restriction without a master location sets
            // the list to null without calling the service.
            if (m_RestreindreAMasterLocEnCours == false)
            {
                m_CurrentTravelEtapes = m_svcTravel.GetTravelEtapeListByFiltre(f, null);
            }
            else if (m_RestreindreAMasterLocEnCours == true && m_CurrentMasterLocation != null)
            {
                f.IdMasterLoc = m_CurrentMasterLocation.IdMasterLoc;
                m_CurrentTravelEtapes = m_svcTravel.GetTravelEtapeListByFiltre(f, null);
            }
            else
            {
                m_CurrentTravelEtapes = null;
            }

        }
    }
}
