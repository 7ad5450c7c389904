/*
 * Lists every 2018 forfait in a DataGrid and lets the user add, edit, rename and delete them. The
 * constructor builds the four grid columns in code. PerformLoad then sets the amount format, and
 * Showfofaits loads all forfaits through the service into an ObservableCollection that becomes the
 * grid's ItemsSource. Add and edit open a CtrlForfait2018 in a modal WpfContainer and, on
 * acceptance, save through Tarification2018Helper. Delete and inline label edits go straight to
 * ITarification2018Service. Showfofaits has to run before any row action, because those actions
 * read or change the collection it creates.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Data;
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.ServiceStd;

namespace galrarix.soltetia.UiLib {
    /// <summary>
    /// Logique d'interaction pour CtrlForfaits2018.xaml
    /// </summary>
    public partial class CtrlForfaits2018 : UserControl, IContainable {
        private bool isFormLoaded = false;
        /// <summary>
        /// This is the grid's ItemsSource. Adding or removing items here updates the grid through
        /// the collection's change notifications, and it stays null until Showfofaits runs.
        /// </summary>
        public ObservableCollection<CoreStd.Forfait2018> m_lstLigneGridCollection;
        /// <summary>
        /// Holds the list most recently returned by the service in LoadForfait, and it is copied
        /// into the observable collection by Showfofaits.
        /// </summary>
        public Forfait2018List m_Forfaits;

        private ITarification2018Service m_svcForfait;
        private Tarification2018Helper m_helperForfait;

        /// <summary>
        /// These columns are kept as fields so that PerformLoad can change their format later and
        /// CellEditEnding can recognise the label column.
        /// </summary>
        private DataGridTextColumn colId;
        private DataGridTextColumn colLibelle;
        private DataGridTextColumn colMontantHT;
        private DataGridTextColumn colMontantTTC;

        #region Propriétés

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private ParametrageGeneral m_AppContext;
        public ParametrageGeneral AppContext {
            get { return m_AppContext; }
            set { m_AppContext = value; }
        }

        [System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)]
        private String m_TitreFormulaire = String.Empty;
        public String TitreFormulaire {
            get { return m_TitreFormulaire; }
            set { m_TitreFormulaire = value; }
        }


        #endregion

        ContainableProperties IContainable.Properties {
            get {
                return new ContainableProperties() {
                    Title = "Forfaits tarification... ",
                    NoAcceptBouton = true,
                    AffichageBoutonFermer = true
                };
            }
        }



        ContainableEvents IContainable.CustomEvents {
            get {
                return new ContainableEvents();
            }
        }



        bool IContainable.PerformOK() {
            //Vérifier les valeurs
            if (this.CheckValues()) {
                return true;
            }
            return false;
        }

        bool IContainable.PerformClosing() {
            return true;
        }

        /// <summary>
        /// CreateColumns runs after InitializeComponent because it adds columns to DataGridView1
        /// and looks up styles from resources that the XAML defines.
        /// </summary>
        public CtrlForfaits2018() {
            InitializeComponent();
            m_svcForfait = ServiceFactory.CreateTarification2018Service();
            m_helperForfait = new Tarification2018Helper();
            this.CreateColumns();

            isFormLoaded = true;
        }

        /// <summary>
        /// This reads m_AppContext directly, so AppContext must be set before PerformLoad is
        /// called. With the "n2" format, an amount of 1234.5 is shown with two decimals and group
        /// separators.
        /// </summary>
        public void PerformLoad() {
            if (m_AppContext.LimiteA2Decimal) {
                colMontantTTC.Binding.StringFormat = "{0:n2}";
                colMontantHT.Binding.StringFormat = "{0:n2}";
            } else {
                colMontantTTC.Binding.StringFormat = "{0:n2}";
                colMontantHT.Binding.StringFormat = "{0:n2}";
            }
        }

        //Vérifier si les champs sont remplies
        public bool CheckValues() {

            // Nothing in this method clears result, so it returns true and PerformOK accepts.
            bool result = true;
            StringBuilder _sb = new StringBuilder("Certains champs contiennent des erreurs :" + Environment.NewLine + Environment.NewLine);

            if (!result) {
                MessageBox.Show(_sb.ToString());
            }

            return result;
        }

        /// <summary>
        /// This builds a plain text column whose cells are bound by path to boundProperty on each
        /// row item.
        /// </summary>
        public DataGridTextColumn CreateTextBoxColumn(string headerText, string boundProperty) {
            DataGridTextColumn textCol = new DataGridTextColumn();

            textCol.Binding = new Binding(boundProperty);
            textCol.Header = headerText;

            return textCol;
        }

        public DataGridCheckBoxColumn CreateCheckBoxColumn(string headerText, string boundProperty) {
            DataGridCheckBoxColumn chkBoxCol = new DataGridCheckBoxColumn();

            chkBoxCol.Binding = new Binding(boundProperty);
            chkBoxCol.Header = headerText;

            return chkBoxCol;
        }

        /// <summary>
        /// The FrameworkElementFactory describes one CheckBox, and the DataTemplate stamps out a
        /// copy of it in every cell. Each copy is centered, has IsChecked bound to boundProperty
        /// and sends its Click event to CheckBox_Clicked.
        /// </summary>
        public DataGridTemplateColumn CreateCustomCheckBoxColumn(string headerText, string boundProperty) {
            DataGridTemplateColumn custChkBoxCol = new DataGridTemplateColumn();
            custChkBoxCol.Header = headerText;
            FrameworkElementFactory frameworkElement_CheckBox = new FrameworkElementFactory(
                typeof(CheckBox));

            Binding myBinding = new Binding(boundProperty);

            // Binding IsChecked = to boundProperty
            frameworkElement_CheckBox.SetBinding(CheckBox.IsCheckedProperty,
                myBinding);
            frameworkElement_CheckBox.SetValue(CheckBox.HorizontalAlignmentProperty,
                HorizontalAlignment.Center);

            // Call CheckBox_Clicked when the CheckBox is clicked
            frameworkElement_CheckBox.AddHandler(CheckBox.ClickEvent,
                new RoutedEventHandler(CheckBox_Clicked));

            DataTemplate cellTemplate = new DataTemplate();
            cellTemplate.VisualTree = frameworkElement_CheckBox;
            custChkBoxCol.CellTemplate = cellTemplate;

            return custChkBoxCol;
        }

        public DataGridTextColumn CreateShortDateColumn(string headerText, string boundProperty) {
            DataGridTextColumn dateCol = new DataGridTextColumn();
            dateCol.Binding = new Binding(boundProperty);
            // The format shows a two-digit day and month and a four-digit year, separated by
            // slashes.
            dateCol.Binding.StringFormat = "dd/MM/yyyy";
            dateCol.Header = headerText;

            return dateCol;
        }

        public DataGridTextColumn CreateShortDateTimeColumn(string headerText, string boundProperty) {
            DataGridTextColumn dateCol = new DataGridTextColumn();
            dateCol.Binding = new Binding(boundProperty);
            // "HH" is the 24-hour clock, so 14:05 displays as 14:05.
            dateCol.Binding.StringFormat = "dd/MM/yyyy HH:mm";
            dateCol.Header = headerText;

            return dateCol;
        }

        /// <summary>
        /// Add columns to the DataGrid manually using the methods defined above
        /// </summary>
        public void CreateColumns() {

            // The id column is a fixed 30 pixels wide and read-only, because ids come from the
            // store.
            colId = CreateTextBoxColumn("N°", "IdForfait");
            colId.Width = 30;
            // TryFindResource returns null when a style is missing, so the cast leaves the default
            // header or cell style rather than throwing.
            colId.HeaderStyle = TryFindResource("GridHeaderCenter") as System.Windows.Style;
            colId.CellStyle = TryFindResource("GridCellCenter") as System.Windows.Style;
            colId.IsReadOnly = true;

            colLibelle = CreateTextBoxColumn("Libellé", "LibelleForfait");
            // A star width lets the label column take all the space that the three fixed-width
            // columns leave.
            colLibelle.Width = new DataGridLength(100, DataGridLengthUnitType.Star);
            colLibelle.HeaderStyle = TryFindResource("GridHeaderCenter") as System.Windows.Style;
            colLibelle.CellStyle = TryFindResource("GridCellCenter") as System.Windows.Style;

            // Both total columns are read-only because the forfait's totals are computed from its
            // lines in the edit dialog.
            colMontantHT = CreateTextBoxColumn("Montant HT", "TotalForfaitHT");
            colMontantHT.Width = 100;
            colMontantHT.HeaderStyle = TryFindResource("GridHeaderCenter") as System.Windows.Style;
            colMontantHT.CellStyle = TryFindResource("GridCellCenter") as System.Windows.Style;
            colMontantHT.IsReadOnly = true;


            colMontantTTC = CreateTextBoxColumn("Montant TTC", "TotalForfaitTTC");
            colMontantTTC.Width = 100;
            colMontantTTC.HeaderStyle = TryFindResource("GridHeaderCenter") as System.Windows.Style;
            colMontantTTC.CellStyle = TryFindResource("GridCellCenter") as System.Windows.Style;
            colMontantTTC.IsReadOnly = true;

            // The order in which columns are added sets their display order: id, label, HT, TTC.
            this.DataGridView1.Columns.Add(colId);
            this.DataGridView1.Columns.Add(colLibelle);
            this.DataGridView1.Columns.Add(colMontantHT);
            this.DataGridView1.Columns.Add(colMontantTTC);

        }

        public void CheckBox_Clicked(object sender, RoutedEventArgs e) {
            try {
                if (sender is CheckBox) {
                    Forfait2018 _currentFt = this.DataGridView1.SelectedItem as Forfait2018;
                };
            } catch (Exception) {
            }
        }

        /// <summary>
        /// This rebuilds the observable collection from whatever Forfait2018 items the grid
        /// currently shows and skips any other item types. The items are gathered into a separate
        /// list first, because clearing the collection also empties DataGridView1.Items when the
        /// collection is the ItemsSource.
        /// </summary>
        private void RefreshAndGetAllRowItem() {
            //On récupère les enregistrements de la grille
            Forfait2018List _AllrowItem = new Forfait2018List();
            if (this.DataGridView1.Items != null && this.DataGridView1.Items.Count > 0) {
                foreach (Object o in this.DataGridView1.Items) {
                    Forfait2018 forfait = o as Forfait2018;
                    if (forfait != null) {
                        _AllrowItem.Add(forfait);
                    }
                }
            }
            m_lstLigneGridCollection.Clear();
            //On a nos lignes modifiées dans la liste
            if (_AllrowItem != null && _AllrowItem.Count > 0) {
                foreach (Forfait2018 f in _AllrowItem) {
                    m_lstLigneGridCollection.Add(f);
                }
            }
        }

        #region RowItemManagment
        private void BtnAjouter_Click(object sender, RoutedEventArgs e) {
            try {
                // A new control is given no CurrentForfait2018, so its PerformLoad leaves the line
                // grid without an id.
                CtrlForfait2018 _ctrlForfait = new CtrlForfait2018();
                _ctrlForfait.AppContext = m_AppContext;
                _ctrlForfait.PerformLoad();

                //Container
                _ctrlForfait.Width = 1000;
                _ctrlForfait.Height = 600;
                WpfContainer _container = new WpfContainer(_ctrlForfait);
                _container.ShowDialog();

                // DialogResult is false or has no value when the dialog is cancelled or closed,
                // and then nothing is saved.
                if (_container.DialogResult.HasValue) {
                    if (_container.DialogResult.Value) {

                        // The dialog values are copied into the control's forfait only after
                        // acceptance and before the forfait is persisted.
                        _ctrlForfait.UpdateContenuForfait();

                        Forfait2018 currentFt = _ctrlForfait.CurrentForfait2018;
                        // The object returned by CreateForfait2018 is the one added to the grid,
                        // so the row shows whatever that call returns.
                        currentFt = m_helperForfait.CreateForfait2018(currentFt);

                        m_lstLigneGridCollection.Add(currentFt);
                    }
                }
            } catch (Exception ex) {
                MessageBox.Show("Erreur ajout forfait" + ex.ToString());
            }
        }

        private void BtnModifier_Click(object sender, RoutedEventArgs e) {
            try {
                if (this.DataGridView1.SelectedItem != null) {
                    Forfait2018 _currentFt = this.DataGridView1.SelectedItem as Forfait2018;

                    if (_currentFt != null) {
                        // Only forfaits already saved (IdForfait above zero) can be edited.
                        if (_currentFt.IdForfait > 0) {
                            Mofifier(_currentFt);
                        }
                    }
                }
            } catch (Exception ex) {
                MessageBox.Show("Erreur modification forfait" + ex.ToString());
            }
        }
        private void Mofifier(Forfait2018 _currentFt) {

            CtrlForfait2018 _ctrlForfait = new CtrlForfait2018();
            _ctrlForfait.AppContext = m_AppContext;
            // The grid's own selected object is handed to the dialog. UpdateContenuForfait
            // therefore writes the accepted values straight into the bound row.
            _ctrlForfait.CurrentForfait2018 = _currentFt;
            _ctrlForfait.PerformLoad();
            _ctrlForfait.ShowContenuForfait();
            //Container
            _ctrlForfait.Width = 1000;
            _ctrlForfait.Height = 600;
            WpfContainer _container = new WpfContainer(_ctrlForfait);
            _container.ShowDialog();

            if (_container.DialogResult.HasValue) {
                if (_container.DialogResult.Value) {
                    _ctrlForfait.UpdateContenuForfait();
                    _currentFt = _ctrlForfait.CurrentForfait2018;

                    #region update

                    try {
                        // If saving fails, the list is reloaded from the service and the exception
                        // is rethrown to BtnModifier_Click, which shows it to the user.
                        m_helperForfait.UpdateForfait2018(_currentFt);
                    } catch {
                        // The bound item already holds the dialog values; reload so the grid matches the store.
                        this.Showfofaits();
                        throw;
                    }
                    #endregion

                }
            }
            #region Refresh
            // Items.Refresh redraws the rows even when the dialog is cancelled, so the grid shows
            // the item's current property values.
            this.DataGridView1.Items.Refresh();
            #endregion
        }

        private void BtnSupprimer_Click(object sender, RoutedEventArgs e) {
            if (this.DataGridView1.SelectedItem != null) {
                Forfait2018 _currentFt = this.DataGridView1.SelectedItem as Forfait2018;
                if (_currentFt != null) {
                    if (_currentFt.IdForfait > 0) {
                        try {
                            // This confirmation uses the WinForms MessageBox, and only a Yes
                            // answer deletes anything.
                            if ((System.Windows.Forms.MessageBox.Show("Etes vous certain de vouloir supprimer le forfait de tarification : "
                                                + _currentFt.LibelleForfait + "?", "Suppression Forfait", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) == System.Windows.Forms.DialogResult.Yes)) {
                                // The forfait is deleted first and then its lines, both by id. The
                                // row leaves the collection only if both calls succeed, so a
                                // failure keeps it visible and reports the error.
                                m_svcForfait.DeleteForfaitById(_currentFt.IdForfait, null);
                                m_svcForfait.DeleteLigneForfaitByIdForfait(_currentFt.IdForfait, null);
                                m_lstLigneGridCollection.Remove(_currentFt);
                                MessageBox.Show("Forfait supprimé avec succès");

                            }
                        } catch (Exception ex) {
                            MessageBox.Show("Erreur lors de la suppression du forfait, code erreur : " + ex.ToString());
                        }
                    }
                }
            }
        }
        #endregion

        #region Load
        /// <summary>
        /// Méthode permettant d'afficher les forfaits
        /// </summary>
        public void Showfofaits() {
            this.LoadForfait();
            if (m_Forfaits != null) {
                // A new collection is built on every call and assigned as ItemsSource, which drops
                // any unsaved rows and replaces the previous item references.
                m_lstLigneGridCollection = new ObservableCollection<Forfait2018>(m_Forfaits);
            } else {
                m_lstLigneGridCollection = new ObservableCollection<Forfait2018>();
            }
            this.DataGridView1.ItemsSource = m_lstLigneGridCollection;
        }

        private void LoadForfait() {
            // A newly created filter is passed unchanged to GetListForfaitByFiltre.
            Forfait2018Filtre _filtre = new Forfait2018Filtre();

            m_Forfaits = m_svcForfait.GetListForfaitByFiltre(_filtre, null);
        }
        #endregion

        private void DataGridView1_CellEditEnding(object sender, DataGridCellEditEndingEventArgs e) {
            try {
                // Only committed edits in the label column are handled, and the column is
                // identified by comparing its DisplayIndex with colLibelle's.
                if (e.EditAction == DataGridEditAction.Commit && e.Column.DisplayIndex == colLibelle.DisplayIndex) {
                    Forfait2018 _ft = this.DataGridView1.SelectedItem as Forfait2018;
                    TextBox newval = e.EditingElement as TextBox;
                    // An empty label is neither copied nor saved. A non-empty one is written to
                    // the selected item and persisted at once through UpdateForfait.
                    if (_ft != null && newval != null && newval.Text != "") {
                        _ft.LibelleForfait = newval.Text;
                        m_svcForfait.UpdateForfait(_ft, null);
                    }
                }
            } catch (Exception ex) {
                MessageBox.Show("Error grid : " + ex.ToString());
            }

        }

        private void DataGridView1_RowEditEnding(object sender, DataGridRowEditEndingEventArgs e) {
        }

    }
}
