/*
 * Shows clients in a WPF data grid and lets the user add, edit, view and delete them through a
 * modal dialog that hosts a single-client control. The constructor gets the client and installer
 * services and builds three grid columns in code. The host then sets AppContext, calls PerformLoad
 * to read the pro authorization, and calls ShowClients to fetch the list and bind it to an
 * ObservableCollection. Add, edit and delete call the service and then change that bound
 * collection, so the grid follows without a full reload. Without pro authorization, adding stops
 * once the service holds as many clients as the free limit.
 */
using galrarix.soltetia.ServiceStd;
using galrarix.soltetia.CoreStd;
using System.Collections.ObjectModel;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Data;
using System.Windows.Markup;
using System.Windows;
using System;
using System.Collections.Generic;

namespace galrarix.soltetia.UiLib
{
    public partial class CtrlClientsWpf : System.Windows.Controls.UserControl, IContainable
    {
        /// <summary>
        /// Free-version cap on the total client count. With 5, adding is refused as soon as the
        /// service already holds 5 clients, so the fifth client is the last one allowed.
        /// </summary>
        private int m_nbClientrMaxVersionFree = 5;
        private bool isFormLoaded = false;
        /// <summary>
        /// Both services come from ServiceFactory in the constructor. Every read, write and pro
        /// check in this control goes through them.
        /// </summary>
        private IServiceClient m_svcClient = null;
        private IServiceInstaller m_svcInstaller = null;
        /// <summary>
        /// Must be set before PerformLoad, because AppliqueRestrictionPro reads CurrentUserRegister
        /// from it. It is also passed to each child dialog and to the create-right check.
        /// </summary>
        private ParametrageGeneral m_AppContext = null;
        /// <summary>
        /// Holds the last list fetched by LoadClients and is used only to seed the bound collection
        /// in ShowClients.
        /// </summary>
        private ClientList m_Clients = null;
        private string m_TitreFormulaire = null;
        private UtilisateurDroitHelper m_UserDroitHelper = new UtilisateurDroitHelper();
        /// <summary>
        /// Stays false until PerformLoad asks the installer service. While false, adding goes
        /// through the free-version count check.
        /// </summary>
        private bool m_AutoriserPro = false;
        private Client m_CurrentClient = null;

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

        public string TitreFormulaire
        {
            get
            {
                return this.m_TitreFormulaire;
            }
            set
            {
                this.m_TitreFormulaire = value;
            }
        }


        public bool AutoriserPro
        {
            get
            {
                return this.m_AutoriserPro;
            }
            set
            {
                this.m_AutoriserPro = value;
            }
        }

        public Client CurrentClient
        {
            get
            {
                return this.m_CurrentClient;
            }
            set
            {
                this.m_CurrentClient = value;
            }
        }



        /// <summary>
        /// The grid's ItemsSource. ShowClients replaces this instance, so code must go through the
        /// field rather than keep an older reference. Items added before ShowClients runs are not
        /// shown, because nothing binds this first instance.
        /// </summary>
        public ObservableCollection<Client> m_lstLigneGridCollection = new ObservableCollection<Client>();

        public CtrlClientsWpf()
        {
            // Must run before CreateColumns, which adds columns to DataGridView1 and looks up
            // styles from this control's resources.
            InitializeComponent();
            // Binding Service Layer
            this.m_svcClient = ServiceFactory.CreateServiceClient();
            this.m_svcInstaller = ServiceFactory.CreateServiceInstaller();
            // Creation des colonnes
            CreateColumns();
            isFormLoaded = true;
        }

        /// <summary>
        /// Call after AppContext is set; with a null AppContext, AppliqueRestrictionPro fails on
        /// the null dereference.
        /// </summary>
        public void PerformLoad()
        {
            AppliqueRestrictionPro();
        }

        /// <summary>
        /// Builds a new object on each read, giving the host container its title and button flags.
        /// </summary>
        ContainableProperties IContainable.Properties
        {
            get
            {
                ContainableProperties p = new ContainableProperties();
                p.Title = "Gestion Client ... ";
                p.NoAcceptBouton = true;
                p.AffichageBoutonFermer = true;
                return p;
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
        /// Accepts the dialog only when CheckValues returns true.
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

        bool IContainable.PerformClosing()
        {
            return true;
        }


        public bool CheckValues()
        {
            int checkValue = 1;
            System.Text.StringBuilder errorBuilder = new System.Text.StringBuilder("Certains champs contiennent des erreurs :" + System.Environment.NewLine + System.Environment.NewLine);

            if (checkValue == 0)
            {
                MessageBox.Show(errorBuilder.ToString());
            }
            return checkValue == 1;
        }



        #region Gestion de création des columns
        // List of all the columns in the grid for later use
        private DataGridTextColumn colId;
        private DataGridTextColumn colLibelle;
        private DataGridTextColumn colTypeClient;

        // Méthode générique pour créer une colonne TextBox
        public DataGridTextColumn CreateTextBoxColumn(string headerText, string boundProperty)
        {
            // The binding path is resolved against each row's item, so boundProperty must name a
            // property of Client.
            return new DataGridTextColumn
            {
                Binding = new Binding(boundProperty),
                Header = headerText,
            };
        }


        public DataGridCheckBoxColumn CreateCheckBoxColumn(string headerText, string boundProperty)
        {
            return new DataGridCheckBoxColumn()
            {
                Binding = new Binding(boundProperty),
                Header = headerText,
            };
        }


        public DataGridTextColumn CreateShortDateColumn(string headerText, string boundProperty)
        {
            DataGridTextColumn col = new DataGridTextColumn();
            col.Binding = new Binding(boundProperty);
            // In a .NET custom format the "/" is the culture's date separator placeholder, not a
            // literal slash; the pattern gives a two-digit day, a two-digit month and a four-digit
            // year.
            col.Binding.StringFormat = "dd/MM/yyyy";
            col.Header = headerText;
            return col;
        }

        public DataGridTextColumn CreateShortDateTimeColumn(string headerText, string boundProperty)
        {
            DataGridTextColumn col = new DataGridTextColumn();
            col.Binding = new Binding(boundProperty);
            // HH uses the 24-hour clock and mm is minutes; an uppercase MM here would mean the
            // month.
            col.Binding.StringFormat = "dd/MM/yyyy HH:mm";
            col.Header = headerText;
            return col;
        }

        // Create controls here and execute other initializations
        public void CreateColumns()
        {
            // ligne Id
            this.colId = this.CreateTextBoxColumn("N° client", "idClient");
            // Fixed width in device-independent units, while Libelle takes a star size and absorbs
            // the remaining width.
            this.colId.Width = 30;
            // TryFindResource returns null when the key is missing, and the "as" cast keeps that
            // null, so a missing style leaves the default look instead of throwing.
            this.colId.HeaderStyle = this.TryFindResource("GridHeaderCenter") as Style;
            this.colId.CellStyle = this.TryFindResource("GridCellCenter") as Style;
            this.colId.IsReadOnly = true;

            // ligne Libellé
            this.colLibelle = this.CreateTextBoxColumn("Libellé", "Libelle");
            // Libelle is the only star-sized column, so it takes all width left after the two
            // fixed columns, whatever the factor.
            this.colLibelle.Width = new DataGridLength(100, DataGridLengthUnitType.Star);
            this.colLibelle.HeaderStyle = this.TryFindResource("GridHeaderCenter") as Style;
            this.colLibelle.CellStyle = this.TryFindResource("GridCellCenter") as Style;

            // ligne Type Client
            this.colTypeClient = this.CreateTextBoxColumn("Type Client", "LibelleTypeClient");
            this.colTypeClient.Width = 120;
            this.colTypeClient.HeaderStyle = this.TryFindResource("GridHeaderCenter") as Style;
            this.colTypeClient.CellStyle = this.TryFindResource("GridCellCenter") as Style;
            this.colTypeClient.IsReadOnly = true;

            // The order of the Add calls sets the left-to-right column order.
            this.DataGridView1.Columns.Add(this.colId);
            this.DataGridView1.Columns.Add(this.colLibelle);
            this.DataGridView1.Columns.Add(this.colTypeClient);
        }
        #endregion

        // Récupération de la ligne
        private void Row_DoubleClick(object sender, MouseButtonEventArgs e)
        {
            // Follows the same path as BtnModifier_Click. Only a Client with a positive idClient
            // opens the editor. Exceptions, including the one Modifier rethrows after a failed
            // save, end in a message box.
            try
            {
                // modification du client directement
                if (DataGridView1.SelectedItem != null)
                {
                    galrarix.soltetia.CoreStd.Client t = DataGridView1.SelectedItem as galrarix.soltetia.CoreStd.Client;
                    // Modifier_Requette
                    if (t != null && t.idClient > 0)
                    {
                        Modifier(t);
                    }
                }
            }
            catch (System.Exception exp)
            {
                MessageBox.Show("Erreur modification element" + exp.ToString());
            }
        }

        /// <summary>
        /// Copies the grid items into a separate list first. When the grid is bound to
        /// m_lstLigneGridCollection, Items is a view of that collection, and clearing it would
        /// empty Items before they could be re-read.
        /// </summary>
        private void RefreshAndGetAllRowItem()
        {
            ClientList lstNew = new ClientList();

            if (DataGridView1.Items != null && DataGridView1.Items.Count > 0)
            {
                foreach (object singleItem in DataGridView1.Items)
                {
                    galrarix.soltetia.CoreStd.Client newItem = singleItem as galrarix.soltetia.CoreStd.Client;
                    if (newItem != null)
                    {
                        lstNew.Add(newItem);
                    }
                }
            }

            m_lstLigneGridCollection.Clear();

            if (lstNew != null && lstNew.Count > 0)
            {
                foreach (galrarix.soltetia.CoreStd.Client t in lstNew)
                {
                    m_lstLigneGridCollection.Add(t);
                }
            }

        }



        // A la fin du rajout d'une ligne dans le datagrid
        private void DataGridView1_CellEditEnding(object sender, DataGridCellEditEndingEventArgs e)
        {

        }


        private void BtnAjouter_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // The create right is checked first, so the free-version limit is only consulted
                // for users allowed to create clients.
                if (m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanCreateClient, m_AppContext))
                {
                    // Ajout Client
                    if (m_AutoriserPro)
                    {
                        // Ajouter
                        Ajouter();
                    }
                    else
                    {
                        // The limit counts clients returned by the service, not rows currently in
                        // the grid.
                        if (!VerifiyLimiteNbClientAutorisationFree())
                        {
                            MessageBox.Show("Nombre maximum de client autorisé par la version gratuite atteint.");
                        }
                        else
                        {
                            // Ajouter
                            Ajouter();
                        }
                    }
                }
                else
                {
                    MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanCreateClient));
                }
            }
            catch (System.Exception exp)
            {
                MessageBox.Show("Erreur ajout client" + exp.ToString());
            }
        }

        /// <summary>
        /// Opens the editor modally. A DialogResult of false or null does nothing. On true it pulls
        /// the form values into CurrentClient and inserts the client.
        /// </summary>
        private void Ajouter()
        {
            try
            {
                CtrlClientWpf ctrl = new CtrlClientWpf();
                // Passage du model dans le contrôle d'affichage
                ctrl.AppContext = this.m_AppContext;
                ctrl.PerformLoad();

                WpfContainer frm = new WpfContainer(ctrl);
                frm.ShowDialog();

                if (frm.DialogResult.HasValue)
                {
                    if (frm.DialogResult.Value == true)
                    {
                        // maj client model
                        ctrl.UpdateClient();
                        Client cl = ctrl.CurrentClient;
                        // The id returned by the insert is stored on the object before it joins
                        // the grid. Edit, view and delete all require idClient > 0, so without it
                        // the new row would be ignored. If InsertClient throws, the client is not
                        // added to the grid.
                        cl.idClient = this.m_svcClient.InsertClient(cl);
                        m_lstLigneGridCollection.Add(cl);
                    }
                }
            }
            catch (System.Exception exp)
            {
                MessageBox.Show("Erreur ajout client" + exp.ToString());
            }
        }


        private void BtnModifier_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // modification du client directement
                if (DataGridView1.SelectedItem != null)
                {
                    galrarix.soltetia.CoreStd.Client t = DataGridView1.SelectedItem as galrarix.soltetia.CoreStd.Client;
                    // Modifier_Requette
                    if (t != null && t.idClient > 0)
                    {
                        Modifier(t);
                    }
                }
            }
            catch (System.Exception exp)
            {
                MessageBox.Show("Erreur modification client " + exp.ToString());
            }
        }
        /// <summary>
        /// Edits an existing client in the same dialog, preloaded with ShowClient. Only a true
        /// DialogResult leads to UpdateClient and the save.
        /// </summary>
        private void Modifier(galrarix.soltetia.CoreStd.Client t)
        {
            CtrlClientWpf ctrl = new CtrlClientWpf();
            // Passage du model dans le contrôle d'affichage
            ctrl.AppContext = this.m_AppContext;
            ctrl.CurrentClient = t;
            ctrl.PerformLoad();
            ctrl.ShowClient();

            WpfContainer frm = new WpfContainer(ctrl);
            frm.ShowDialog();

            if (frm.DialogResult.HasValue)
            {
                if (frm.DialogResult.Value == true)
                {
                    // maj client model
                    ctrl.UpdateClient();
                    // The object saved is the dialog control's CurrentClient after UpdateClient,
                    // which replaces the t parameter.
                    t = ctrl.CurrentClient;
                    try
                    {
                        this.m_svcClient.UpdateClient(t);
                    }
                    catch
                    {
                        // The bound item already holds the dialog values; reload so the grid matches the store.
                        ShowClients();
                        // Rethrows after the reload, so the caller's catch shows the error and the
                        // Items.Refresh below is skipped; ShowClients has already rebound the
                        // grid.
                        throw;
                    }
                }
            }

            // Rebuilds the rows from the current items so edited values appear. This also runs
            // after a cancelled dialog.
            DataGridView1.Items.Refresh();
        }

        private void BtnSupprimer_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if (DataGridView1.SelectedItem != null)
                {
                    galrarix.soltetia.CoreStd.Client t = DataGridView1.SelectedItem as galrarix.soltetia.CoreStd.Client;
                    if (t != null && t.idClient > 0)
                    {
                        Supprimer(t);
                    }
                }
            }
            catch (System.Exception exp)
            {
                MessageBox.Show("Erreur suppression client " + exp.ToString());
            }
        }

        private void Supprimer(galrarix.soltetia.CoreStd.Client t)
        {
            if (t != null && t.idClient > 0)
            {
                try
                {
                    // Uses the Windows Forms message box for its Yes/No buttons, unlike the WPF
                    // MessageBox used elsewhere. Only Yes continues.
                    if (System.Windows.Forms.MessageBox.Show("Etes vous certain de vouloir supprimer le client : " + t.Libelle + "?", "Suppression...", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) == System.Windows.Forms.DialogResult.Yes)
                    {
                        // The store is changed before the grid. If DeleteClient throws, the row
                        // stays and the catch below reports the error.
                        m_svcClient.DeleteClient(t);
                        m_lstLigneGridCollection.Remove(t);
                        MessageBox.Show("Client supprimé avec succès");
                    }
                }
                catch (Exception exp)
                {
                    MessageBox.Show("Erreur lors de la suppression du client, code erreur : " + exp.ToString());
                }
            }
        }

        private void BtnVisualiser_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if (DataGridView1.SelectedItem != null)
                {
                    galrarix.soltetia.CoreStd.Client t = DataGridView1.SelectedItem as galrarix.soltetia.CoreStd.Client;
                    if (t != null && t.idClient > 0)
                    {
                        Visualiser(t);
                    }
                }
            }
            catch (System.Exception exp)
            {
                MessageBox.Show("Erreur modification client " + exp.ToString());
            }
        }

        /// <summary>
        /// Opens the same dialog preloaded with the client, but ignores its result. Neither
        /// UpdateClient nor the service is called afterwards.
        /// </summary>
        private void Visualiser(galrarix.soltetia.CoreStd.Client t)
        {
            CtrlClientWpf ctrl = new CtrlClientWpf();
            // Passage du model dans le contrôle d'affichage
            ctrl.AppContext = this.m_AppContext;
            ctrl.CurrentClient = t;
            ctrl.PerformLoad();
            ctrl.ShowClient();

            WpfContainer frm = new WpfContainer(ctrl);
            frm.ShowDialog();
        }

        /// <summary>
        /// Returns false only when the limit is reached, and always returns true with pro
        /// authorization. Example with the cap at 5: 4 clients gives 4 &gt;= 5 false, so adding is
        /// allowed; 5 clients is refused. A null list counts as allowed.
        /// </summary>
        private bool VerifiyLimiteNbClientAutorisationFree()
        {
            if (!this.m_AutoriserPro)
            {
                ClientList clSearch = m_svcClient.GetClientList();

                if (clSearch != null && clSearch.Count >= this.m_nbClientrMaxVersionFree)
                {
                    return false;
                }
            }
            return true;

        }

        private void AppliqueRestrictionPro()
        {
            // Overwrites any value set earlier through the AutoriserPro property.
            this.m_AutoriserPro = m_svcInstaller.GetAutaurisationPro(m_AppContext.CurrentUserRegister);
        }

        /// <summary>
        /// Builds a new collection on each call and rebinds the grid, dropping the previous
        /// instance. A null list from the service leaves an empty grid.
        /// </summary>
        public void ShowClients()
        {
            LoadClients();

            if (m_Clients != null)
            {
                m_lstLigneGridCollection = new ObservableCollection<Client>(m_Clients);

            }
            else
            {
                m_lstLigneGridCollection = new ObservableCollection<Client>();
            }
            DataGridView1.ItemsSource = m_lstLigneGridCollection;
        }

        /// <summary>
        /// Fetches the full client list from the service on every call, with no filter.
        /// </summary>
        private void LoadClients()
        {
            this.m_Clients = this.m_svcClient.GetClientList();
        }

    }
}
