/*
 * Shows the delivery points from the travel service in a code-built grid and lets the user add,
 * edit and delete them. ShowGeopoints loads the list, wraps it in an ObservableCollection and
 * binds that collection as the grid's ItemsSource. Add, edit and delete each open or act on a
 * modal CtrlGeopoint dialog hosted in a WpfContainer, call the service, and then update the bound
 * collection or refresh the grid. A committed edit of the label cell is saved straight away.
 * ShowGeopoints must run before adding or deleting, because those handlers use the bound
 * collection it creates.
 */
using System;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Ink;
using System.Windows.Input;
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.ServiceStd;
using galrarix.soltetia.UiLibForm;
using FormsCursors = System.Windows.Forms.Cursors;
using MessageBox = System.Windows.MessageBox;
using UserControl = System.Windows.Controls.UserControl;

namespace galrarix.soltetia.UiLib
{
    /// <summary>
    /// Liste des points de livraison.
    /// </summary>
    public partial class CtrlGeopoints : UserControl, IContainable
    {
        bool isFormLoaded;
        /// <summary>
        /// Created once in the constructor; every load, insert, update and delete in this control
        /// goes through this one service instance.
        /// </summary>
        ITravelService m_svcTravel;
        /// <summary>
        /// Bound to DataGridView1 by ShowGeopoints and null until then; adding or removing items
        /// here adds or removes grid rows with no manual refresh.
        /// </summary>
        public ObservableCollection<Geopoint> m_lstLigneGridCollection;
        /// <summary>
        /// Holds the list from the most recent LoadGeopoints call; ShowGeopoints copies it into the
        /// bound collection.
        /// </summary>
        public GeopointList m_Geopoints;
        #region DPs


        // AppContext
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)] private ParametrageGeneral m_AppContext;
        /// <summary>
        /// Passed to each CtrlGeopoint dialog opened for an add or an edit.
        /// </summary>
        public ParametrageGeneral AppContext { get { return m_AppContext; } set { m_AppContext = value; } }
        // TitreFormulaire
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)] private string m_TitreFormulaire;
        public string TitreFormulaire { get { return m_TitreFormulaire; } set { m_TitreFormulaire = value; } }
        #endregion
        public CtrlGeopoints()
        {
            // InitializeComponent creates DataGridView1 from the XAML, so it must run before
            // CreateColumns adds columns to that grid.
            InitializeComponent();
            m_svcTravel = ServiceFactory.CreateServiceTravel();
            CreateColumns();
            isFormLoaded = true;
        }
        #region IContainable membres

        ContainableProperties IContainable.Properties 
        {
            get 
            {
                // A new settings object is built on each read, so nothing set on a returned
                // instance carries over to the next read.
                ContainableProperties properties = new ContainableProperties();
                properties.Title = "Points de livraison ... ";
                properties.NoAcceptBouton = true;
                properties.AffichageBoutonFermer = true;
                return properties;
            }
        }

        ContainableEvents IContainable.CustomEvents
        {
            get
            {
                return new ContainableEvents();
            }
        }

        bool IContainable.PerformOK()
        {
            // The host's OK action is accepted or refused by whatever CheckValues returns.
            if (CheckValues()) return true;
            else return false;
        }
        
        bool IContainable.PerformClosing()
        {
            // Closing is never vetoed here.
            return true;
        }
        #endregion
        public void PerformLoad()
        {
            
        }
        #region Méthodes métier


        public bool CheckValues()
        {
            int success = 1;
            StringBuilder errorMessage = new StringBuilder("Certains champs contiennent des erreurs :" +
                Environment.NewLine + Environment.NewLine);


            if (!(success > 0))
            {
                MessageBox.Show(errorMessage.ToString());
            }

            return (success > 0);

        }
        #endregion

        #region Gestion des évènements

        private void BtnAjouter_Click(object sender, RoutedEventArgs e)
        {
            try
            {
               CtrlGeopoint ctrlGeopoint = new CtrlGeopoint();
               ctrlGeopoint.AppContext = m_AppContext;
               ctrlGeopoint.PerformLoad();
               ctrlGeopoint.Width = 1000;
               ctrlGeopoint.Height = 600;
               WpfContainer wpfContainer = new WpfContainer(ctrlGeopoint);
               wpfContainer.ShowDialog();
               // DialogResult is null or false when the dialog is cancelled or closed, and then
               // nothing is inserted.
               if (wpfContainer.DialogResult.HasValue && wpfContainer.DialogResult.Value == true)
               {
                   ctrlGeopoint.UpdateGeopoint();
                   Geopoint newGeopoint = ctrlGeopoint.CurrentGeopoint;
                   // The service returns the stored id, which is written back before the row is
                   // added. The new row therefore shows its number and passes the IdGeoPoint > 0
                   // check that edit and delete require.
                   newGeopoint.IdGeoPoint = m_svcTravel.InsertGeopoint(newGeopoint, null);
                   // Needs the collection built by ShowGeopoints; otherwise the exception lands in
                   // the catch below.
                   m_lstLigneGridCollection.Add(newGeopoint);
                }
          }
          catch (Exception ex)
          {
            MessageBox.Show("Erreur ajout point de livraison" + ex.ToString());
          }
        }

        private void BtnModifier_Click(object sender, RoutedEventArgs e)
        {
            try
            {
              if (DataGridView1.SelectedItem != null)
              {
                Geopoint  oneGeopoint = DataGridView1.SelectedItem as Geopoint;
                // Rows whose id is zero or negative are ignored, so only stored points can be
                // edited.
                if (oneGeopoint != null && oneGeopoint.IdGeoPoint > 0)
                {
                  Mofifier(oneGeopoint);
                }
              }
          }
          catch (Exception ex)
          {
            MessageBox.Show("Erreur modification trajet" + ex.ToString());
          }
        }

        /// <summary>
        /// Shared by the Modifier button and the row double-click. It opens the dialog on the
        /// selected point, and on OK it sends the dialog's point to the service.
        /// </summary>
        private void Mofifier(Geopoint g)
        {
          CtrlGeopoint ctrGeopoint = new CtrlGeopoint();
          ctrGeopoint.AppContext = m_AppContext;
          ctrGeopoint.CurrentGeopoint = g;
          ctrGeopoint.PerformLoad();
          // ShowGeopoint runs after CurrentGeopoint is set and PerformLoad has run, so the dialog
          // fields start from the selected point.
          ctrGeopoint.ShowGeopoint();
          ctrGeopoint.Width = 1000;
          ctrGeopoint.Height = 600;
          WpfContainer wpfContainer = new WpfContainer(ctrGeopoint);
          wpfContainer.ShowDialog();
          if (wpfContainer.DialogResult.HasValue && wpfContainer.DialogResult.Value == true)
          {
            ctrGeopoint.UpdateGeopoint();
            g = ctrGeopoint.CurrentGeopoint;
            try
            {
              // A failure here is rethrown below to the calling handler, which shows the error
              // text.
              m_svcTravel.UpdateGeopoint(g, null);
            }
            catch
            {
              // The bound item already holds the dialog values; reload so the grid matches the store.
              ShowGeopoints();
              throw;
            }
          }
          // Runs after a cancel as well, and rebuilds the row view so the grid re-reads the bound
          // items.
          DataGridView1.Items.Refresh();
        }


        private void BtnSupprimer_Click(object sender, RoutedEventArgs e)
        {
            if (DataGridView1.SelectedItem != null)
            {
                Geopoint oneGeopoint = DataGridView1.SelectedItem as Geopoint;
                if (oneGeopoint != null && oneGeopoint.IdGeoPoint > 0)
                {
                    try
                    {
                        // Ids 1 and 2 can still be edited, but deletion is refused for them before
                        // any confirmation is asked.
                        if (oneGeopoint.IdGeoPoint == 1 || oneGeopoint.IdGeoPoint == 2)
                        {
                            MessageBox.Show("Ce point de livraison peut être modifié mais il ne peut pas être supprimé");
                        }
                        else if (System.Windows.Forms.MessageBox.Show("Etes vous certain de vouloir supprimer le point : " + 
                            oneGeopoint.Libelle + "?", "Suppression...", 
                            System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) == System.Windows.Forms.DialogResult.Yes)
                        {
                            // The service delete comes first. If it throws, the row stays in the
                            // grid and only the error message is shown.
                            m_svcTravel.DeleteGeopointById(oneGeopoint.IdGeoPoint, null);
                            m_lstLigneGridCollection.Remove(oneGeopoint);
                            MessageBox.Show("Point de livraison supprimé avec succès");
                        }
                    }
                    catch (Exception ex)
                    {
                        MessageBox.Show("Erreur lors de la suppression du point de livraison, code erreur : " + ex.ToString());
                    }
                }
            }
        }

        #endregion
 
        #region Gestion des contrôles du grid
        /// <summary>
        /// The column reads and writes the named property of each row item through a plain binding
        /// path, such as "Libelle".
        /// </summary>
        public DataGridTextColumn CreateTextBoxColumn(string headerText, string boundProperty)
        {
            return new DataGridTextColumn
            {
                Binding = new System.Windows.Data.Binding(boundProperty),
                Header = headerText
            };
        }
        public DataGridCheckBoxColumn CreateCheckBoxColumn(string headerText, string boundProperty)
        {
            return new DataGridCheckBoxColumn
            {
                Binding = new System.Windows.Data.Binding(boundProperty),
                Header = headerText
            };
        }
        /// <summary>
        /// FrameworkElementFactory builds one CheckBox per cell from the template, each bound to
        /// the named property and centred in the cell.
        /// </summary>
        public DataGridTemplateColumn CreateCustomCheckBoxColumn(string headerText, string boundProperty)
        {
            DataGridTemplateColumn col = new DataGridTemplateColumn();
            col.Header = headerText;
            FrameworkElementFactory chkFactory = new FrameworkElementFactory(typeof(CheckBox));
            System.Windows.Data.Binding b = new System.Windows.Data.Binding(boundProperty);
            chkFactory.SetBinding(CheckBox.IsCheckedProperty, b);
            chkFactory.SetValue(HorizontalAlignmentProperty, HorizontalAlignment.Center);
            // CheckBox derives from ButtonBase, so registering the Button click event catches the
            // clicks on every cell checkbox.
            chkFactory.AddHandler(Button.ClickEvent, new RoutedEventHandler(CheckBox_Clicked));
            DataTemplate t = new DataTemplate();
            t.VisualTree = chkFactory;
            col.CellTemplate = t;
            return col;
        }
        public DataGridTextColumn CreateShortDateColumn(string headerText, string boundProperty)
        {
            DataGridTextColumn colDate = new DataGridTextColumn();
            colDate.Binding = new System.Windows.Data.Binding(boundProperty);
            // Day and month always show as two digits and the year as four, separated by slashes.
            colDate.Binding.StringFormat = "dd/MM/yyyy";
            colDate.Header = headerText;
            return colDate;
        }
        public DataGridTextColumn CreateShortDateTimeColumn(string headerText, string boundProperty)
        {
            DataGridTextColumn colDate = new DataGridTextColumn();
            colDate.Binding = new System.Windows.Data.Binding(boundProperty);
            // HH is the 24-hour clock, so 14:30 is shown as 14:30.
            colDate.Binding.StringFormat = "dd/MM/yyyy HH:mm";
            colDate.Header = headerText;
            return colDate;
        }
        #endregion

      #region Gestion grid des points de livraison
      private DataGridTextColumn colId;
      private DataGridTextColumn colLibelle;
      private DataGridTextColumn colAdresse;
      private DataGridTextColumn colCP;
      private DataGridTextColumn colVille;


      public void CreateColumns()
      {
        colId = CreateTextBoxColumn("N°", "IdGeoPoint");
        colId.Width = 30;
        // TryFindResource returns null when the key is missing, and then the column keeps the
        // grid's default style.
        colId.HeaderStyle = this.TryFindResource("GridHeaderCenter") as Style;
        colId.CellStyle = this.TryFindResource("GridCellCenter") as Style;
        colId.IsReadOnly = true;
        colLibelle = CreateTextBoxColumn("Libellé", "Libelle");
        // Star widths split the space left after the fixed columns (30 + 100 + 150 = 280 pixels)
        // in the ratio 200:100. With 300 pixels left, Libellé gets 200 and Adresse gets 100.
        colLibelle.Width = new DataGridLength(200, DataGridLengthUnitType.Star);
        colLibelle.HeaderStyle = this.TryFindResource("GridHeaderCenter") as Style;
        colLibelle.CellStyle = this.TryFindResource("GridCellCenter") as Style;
        colAdresse = CreateTextBoxColumn("Adresse","AdresseLigne1");
        colAdresse.Width = new DataGridLength(100, DataGridLengthUnitType.Star);
        colAdresse.HeaderStyle = this.TryFindResource("GridHeaderCenter") as Style;
        colAdresse.CellStyle = this.TryFindResource("GridCellCenter") as Style;
        // Only the Libellé column is left editable, and CellEditEnding saves its changes.
        colAdresse.IsReadOnly = true;
        colCP = CreateTextBoxColumn("CP","CodePostal");
        colCP.Width = 100;
        colCP.HeaderStyle = this.TryFindResource("GridHeaderCenter") as Style;
        colCP.CellStyle = this.TryFindResource("GridCellCenter") as Style;
        colCP.IsReadOnly = true;
        colVille = CreateTextBoxColumn("Ville","Ville");
        colVille.Width = 150;
        colVille.HeaderStyle = this.TryFindResource("GridHeaderCenter") as Style;
        colVille.CellStyle = this.TryFindResource("GridCellCenter") as Style;
        colVille.IsReadOnly = true;
        // The columns appear in the order they are added: N°, Libellé, Adresse, CP, Ville.
        DataGridView1.Columns.Add(colId);
        DataGridView1.Columns.Add(colLibelle);
        DataGridView1.Columns.Add(colAdresse);
        DataGridView1.Columns.Add(colCP);
        DataGridView1.Columns.Add(colVille);
      }
      
      public void CheckBox_Clicked(object sender, RoutedEventArgs e)
      {
        try
        {
          if (sender is CheckBox) 
          {
            Geopoint oneGeopoint = DataGridView1.SelectedItem as galrarix.soltetia.CoreStd.Geopoint;
          }
        }
        catch (Exception ex)
        {
        }
      }
      #endregion
      #region Gestions spécifiques des évènements associés à un grid
      /// <summary>
      /// A double-click opens the same edit dialog as the Modifier button, with the same
      /// positive-id check.
      /// </summary>
      private void Row_DoubleClick(object sender, MouseButtonEventArgs e)
      {
        try
        {
          if (DataGridView1.SelectedItem != null)
          {
            Geopoint oneGeopoint = DataGridView1.SelectedItem as Geopoint;
            if (oneGeopoint != null && oneGeopoint.IdGeoPoint > 0)
            {
              Mofifier(oneGeopoint);
            }
          }
        }
        catch (Exception ex)
        {
          MessageBox.Show("Erreur modification trajet" + ex.ToString());
        }
      }
      #endregion
      #region Actions spécifiques aux grids
      /// <summary>
      /// Parcourt toutes les lignes du grid pour récupérer les objets
      /// et recharger la collection liée au grid.
      /// </summary>
      private void RefreshAndGetAllRowItem()
      {
        galrarix.soltetia.CoreStd.GeopointList geopoint = new galrarix.soltetia.CoreStd.GeopointList();
        if (DataGridView1.Items != null && DataGridView1.Items.Count > 0)
        {
          galrarix.soltetia.CoreStd.Geopoint item;
          foreach (object o in DataGridView1.Items)
          {
            item = o as galrarix.soltetia.CoreStd.Geopoint;
            if (item != null) geopoint.Add(item);
          }
        }
        m_lstLigneGridCollection.Clear();
        if (geopoint != null && geopoint.Count > 0)
        {
          foreach (galrarix.soltetia.CoreStd.Geopoint item in geopoint)
          {
            m_lstLigneGridCollection.Add(item);
          }
        }
      }
      #endregion
      #region Gestion générique des évènements spécifiques à un grid
      /// <summary>
      /// permet de sauvegarder le libellé du point de livraison en cas d'une saisie
      /// </summary>
      /// <param name="sender"></param>
      /// <param name="e"></param>
      private void DataGridView1_CellEditEnding(object sender, DataGridCellEditEndingEventArgs e)
      {
        try
        {
          // Both DisplayIndex values move together when columns are reordered, so this test picks
          // out the Libellé column in any order. Cancelled edits are skipped.
          if (e.EditAction == DataGridEditAction.Commit && e.Column.DisplayIndex == colLibelle.DisplayIndex)
          {
            Geopoint oneGeopoint = DataGridView1.SelectedItem as Geopoint;
            TextBox txtSaisi = e.EditingElement as TextBox;
            // An empty entry is not sent to the service.
            if (oneGeopoint != null && txtSaisi != null && txtSaisi.Text != "")
            {
              oneGeopoint.Libelle = txtSaisi.Text;
              // The label is saved as soon as the cell edit is committed, with no separate save
              // step.
              m_svcTravel.UpdateGeopoint(oneGeopoint, string.Empty);
            }
          }
        }
        catch (Exception ex)
        {
          MessageBox.Show("Error grid : " + ex.ToString());
        }
      }

      #endregion
      #region Action load data du grid 
      public void ShowGeopoints()
      {
        // A filter object with no criteria set here is passed, so the service decides which points
        // come back.
        LoadGeopoints();
        // The ObservableCollection constructor copies the items, so later grid changes don't alter
        // m_Geopoints. A null result gives an empty grid.
        if (m_Geopoints != null) m_lstLigneGridCollection = new ObservableCollection<galrarix.soltetia.CoreStd.Geopoint>(m_Geopoints);
        else m_lstLigneGridCollection = new ObservableCollection<galrarix.soltetia.CoreStd.Geopoint>();
        // Each call replaces the bound collection, so rows added or removed since the last load
        // are replaced by the stored list.
        DataGridView1.ItemsSource = m_lstLigneGridCollection;
      }

      private void LoadGeopoints()
      {
        galrarix.soltetia.CoreStd.GeopointFiltre filtre = new GeopointFiltre();
        m_Geopoints = m_svcTravel.GetGeopointListByFiltre(filtre, null);
      }

      #endregion
    }
}
