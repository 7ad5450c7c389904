/*
 * Builds a WPF TreeView of checkbox nodes for Chantier, Item, Accessoire and item-group records,
 * shaped by ModeAffichageItemTreeView, and reads the user's ticks back as link records. A caller
 * sets AppContext, the mode, the filter flags and any preloaded lists, then calls ShowTV. ShowTV
 * sends control to one CreerTV_* builder, and each builder first calls ChargeElementNecessaireAuTV
 * to fill whichever lists are still empty. Each checkbox carries its records in CustomValues; in
 * quantity mode the checkbox sits inside a CustomGridQtyItemTreeView next to a quantity TextBox.
 * The Set…Checked methods clear every tick and then pre-tick nodes from ids or link lists, while
 * GetSelectedNode and the Get…CheckedInTV methods walk the tree back into value lists. In the
 * Chantier trees, CheckBox_CheckedChanged passes a tick upward and an untick downward, then raises
 * TVIsClicked.
 */
using galrarix.soltetia.CoreStd;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Media;
using galrarix.soltetia.ServiceStd;
namespace galrarix.soltetia.UiLib
{
    /// <summary>
    /// Interaction logic for CtrlItemTvWpf.xaml
    /// </summary>
    public partial class CtrlItemTvWpf : UserControl,IContainable, System.ComponentModel.INotifyPropertyChanged
    {
        #region Properties
        /// <summary>
        /// Chooses which builder ShowTV calls, which lists ChargeElementNecessaireAuTV loads, and
        /// which tree shape the Set…Checked and Get… methods expect. It defaults to
        /// ItemAndAccessoire. If it changes after ShowTV and the tree is not rebuilt, the readers
        /// walk a tree of the wrong shape and find nothing, or the wrong levels.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private ModeAffichageItemTreeView m_ModeAffichageItemTreeView = ModeAffichageItemTreeView.ItemAndAccessoire;
        /// <summary>
        /// The setter only stores the value; nothing is rebuilt until ShowTV is called again.
        /// </summary>
        public ModeAffichageItemTreeView ModeAffichageItemTreeView
        {
            get { return m_ModeAffichageItemTreeView; }
            set { m_ModeAffichageItemTreeView = value; }
        }

        /// <summary>
        /// Read by ChargeElementNecessaireAuTV for ModeClassementItem when the item list has to be
        /// loaded. It must be assigned before ShowTV in any item mode where ListAllItem is empty.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private ParametrageGeneral m_AppContext;
        /// <summary>
        /// Created with the control and used by the Chantier builders to work out the items
        /// attached to each Chantier. Its AppContext is kept in step by the AppContext setter
        /// below.
        /// </summary>
        private ChantierHelper m_ChantierHelper = new ChantierHelper();
        public ParametrageGeneral AppContext
        {
            get { return m_AppContext; }
            // Assigning through this setter pushes the same context into m_ChantierHelper. Writing
            // m_AppContext directly would leave the helper working with its previous context.
            set { 
                m_AppContext = value;
                m_ChantierHelper.AppContext = value;
            }
        }

        /// <summary>
        /// Consulted only when the group-type list is still empty and
        /// m_AfficherUniquementItemGroupDisplayed is false. True loads GetItemGroupTypes; false
        /// loads GetItemGroupTypesWithoutTousLesElements.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private bool m_AfficheNodeTousLesElements = false;
        public bool AfficheNodeTousLesElements
        {
            get { return m_AfficheNodeTousLesElements; }
            set { m_AfficheNodeTousLesElements = value; }
        }

        /// <summary>
        /// Takes priority over m_AfficheNodeTousLesElements when group types are loaded. When true,
        /// the group types are narrowed to the ones listed by the display-group service, through
        /// GetDisplayedGroupItem.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private bool m_AfficherUniquementItemGroupDisplayed = false;
        /// <summary>
        /// The public name is spelled differently from its backing field; callers and bindings must
        /// use this spelling.
        /// </summary>
        public bool AfficherUniquementIteGroupemDisplayed
        {
            get { return m_AfficherUniquementItemGroupDisplayed; }
            set { m_AfficherUniquementItemGroupDisplayed = value; }
        }

        /// <summary>
        /// Copied into ChantierFiltre.UniquementActif when the Chantier list is fetched (default
        /// true). It has no effect once ListAllChantier already holds rows, because the fetch is
        /// then skipped.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private bool m_AfficherUniquemenChantierActif = true;
        public bool AfficherUniquementItemChantierActif
        {
            get { return m_AfficherUniquemenChantierActif; }
            set { m_AfficherUniquemenChantierActif = value; }
        }

        /// <summary>
        /// Defaults to true, which makes the Chantier builders skip any Chantier whose
        /// attached-item list comes back null or empty. With false, such a Chantier still gets a
        /// root node.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private bool m_AfficherUniquemenChantierAvecItem = true;
        public bool AfficherUniquemenChantierAvecItem
        {
            get { return m_AfficherUniquemenChantierAvecItem; }
            set { m_AfficherUniquemenChantierAvecItem = value; }
        }

        /// <summary>
        /// When true, the Chantier builders keep only the Chantier whose IdChantier equals
        /// CurrentChantier's. If CurrentChantier is null, no Chantier passes the test and the tree
        /// stays empty.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private bool m_AfficherUniquemenItemChantierCourant = false;
        public bool AfficherUniquemenItemChantierCourant
        {
            get { return m_AfficherUniquemenItemChantierCourant; }
            set { m_AfficherUniquemenItemChantierCourant = value; }
        }


        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private bool m_AutorisePro;
        public bool AutorisePro
        {
            get { return m_AutorisePro; }
            set { m_AutorisePro = value; }
        }

        /// <summary>
        /// Compared by IdChantier only, and only while m_AfficherUniquemenItemChantierCourant is
        /// true.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private Chantier m_CurrentChantier;
        public Chantier CurrentChantier
        {
            get { return m_CurrentChantier; }
            set { m_CurrentChantier = value; }

        }

        /// <summary>
        /// GetItemAccessoireChantierCheckedInTV stamps its IdEvenement onto every link it builds; a
        /// null event or a non-positive id gives 0.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private Evenement m_CurrentEvt;
        public Evenement CurrentEvt
        {
            get { return m_CurrentEvt; }
            set { m_CurrentEvt = value; }

        }

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private Item m_CurrentItem;
        public Item CurrentItem
        {
            get
            {
                return m_CurrentItem;
            }
            set
            {

                m_CurrentItem = value;
            }
        }


        /// <summary>
        /// Loaded lazily, only while it is null or empty. Once filled it is reused by later ShowTV
        /// calls, so changing the two group-type flags afterwards has no effect until the list is
        /// cleared. It is the source of the nodes in GroupeItemOnly mode.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private ItemGroupTypeList m_ItemGroupTypes;
        public ItemGroupTypeList ItemGroupTypes
        {
            get { return m_ItemGroupTypes; }
            set { m_ItemGroupTypes = value; }
        }

        /// <summary>
        /// The caller may preset this list. Otherwise it is fetched once in the Chantier modes. The
        /// builders overwrite LstItemRattacher on the Chantier objects in this list on every build.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private ChantierList m_ListAllChantier;
        public ChantierList ListAllChantier
        {
            get { return m_ListAllChantier; }
            set { m_ListAllChantier = value; }
        }
        /// <summary>
        /// This field and the four service fields below are created once in the constructor through
        /// ServiceFactory and kept for the control's lifetime.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private IServiceItem m_svcItem;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private IServiceChantier m_svcChantier;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private IServiceAccessoire m_svcAccessoire;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private IServiceLienItemAccessoire m_svcLienItemAccessoire;
        /// <summary>
        /// Supplies the DisplayItemGroup rows that GetDisplayedGroupItem uses to narrow the group
        /// types.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private IServiceDisplayItemGroup m_svcItemDisplay;


        /// <summary>
        /// Loaded lazily in the item modes when null or empty. A null result from the service is
        /// replaced by an empty list, so the builders' Count checks do not meet null.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private ItemList m_ListAllItem;
        public ItemList ListAllItem
        {
            get { return m_ListAllItem; }
            set { m_ListAllItem = value; }
        }



        /// <summary>
        /// Unlike the item and Chantier lists, this list is fetched again on every build in the
        /// accessory modes. A value assigned through ListAccessoires is therefore replaced at the
        /// next ShowTV in those modes.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private AccessoireList m_ListAccessoires;
        /// <summary>
        /// Item-to-accessory link rows, fetched together with the accessories.
        /// ChargeChildrenAccessoire scans them to find each item's accessories.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private LienItemAccessoireList m_ListLienItemAccessoireTemp;

        public AccessoireList ListAccessoires
        {
            get { return m_ListAccessoires; }
            set { m_ListAccessoires = value; }
        }

        /// <summary>
        /// When non-empty, the Chantier builders keep only attached items whose IdItem is in this
        /// list. When null or empty, nothing is filtered. The ItemAndAccessoire and one-level
        /// builders do not read it.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private List<int> m_lstRestrictionIdItemInTV;
        public List<int> LstRestrictionIdItemInTV
        {
            get { return m_lstRestrictionIdItemInTV; }
            set { m_lstRestrictionIdItemInTV = value; }
        }

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private bool m_InterdireModifTV;
        public bool InterdireModifTV
        {
            get { return m_InterdireModifTV; }
            set { m_InterdireModifTV = value; }
        }


        #endregion

        #region Variables

        /// <summary>
        /// InitializeComponent must run first so that TV_Item exists before any builder or reader
        /// touches it. The services are then created once per control instance.
        /// </summary>
        public CtrlItemTvWpf()
        {
            InitializeComponent();

            m_svcChantier = ServiceFactory.CreateServiceChantier();
            m_svcItem = ServiceFactory.CreateServiceItem();
            m_svcAccessoire = ServiceFactory.CreateServiceAccessoire();
            m_svcLienItemAccessoire = ServiceFactory.CreateServiceLienItemAccessoire();
            m_svcItemDisplay = ServiceFactory.CreateServiceDisplayItemGroup();



        }

        #endregion
        #region Interface IContainable
        /// <summary>
        /// Does nothing when the container loads the control; the tree is built only when the
        /// caller invokes ShowTV.
        /// </summary>
        public void PerformLoad()
        {

        }

        /// <summary>
        /// Builds a new ContainableProperties on each read, with a fixed title and NoAcceptBouton
        /// set to true.
        /// </summary>
        ContainableProperties IContainable.Properties
        {
            get
            {
                ContainableProperties properties = new ContainableProperties();


                properties.Title = "Gestion Elément... ";


                properties.NoAcceptBouton = true;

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
            // retourne TRUE si une fermeture est désirée
            if (CheckValues())
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Closing is never refused.
        /// </summary>
        bool IContainable.PerformClosing()
        {
            return true;
        }
        #endregion
        #region implement INotifyPropertyChanged
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        private void RaisePropertyChanged(string propertyName)
        {
            if (PropertyChanged != null)
            {
                PropertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(
                    propertyName));
            }
        }
        #endregion
        #region Local method
        public bool CheckValues()
        {
            bool l_ValuesOK = true;
            StringBuilder l_txtError = new StringBuilder("Certains champs contiennent des erreurs :" + Environment.NewLine + Environment.NewLine);


            if (l_ValuesOK == false)
            {
                MessageBox.Show(l_txtError.ToString());

            }
            else
            {
                return true;
            }


            return false;
        }

        /// <summary>
        /// Dispatches on the current mode and builds the tree from scratch. ChantierAndItem shares
        /// the three-level builder, which checks the mode itself and leaves out the accessory
        /// level. The four one-level modes share CreerTV_1Level. A mode not listed in the switch
        /// leaves the tree as it was.
        /// </summary>
        public void ShowTV()
        {

            // For example, ChantierAndItemAndAccessoire_WithItemQty gives Chantier roots, then
            // item rows with a quantity box, then accessories. ItemOnly gives one root with one
            // child per item.
            switch (m_ModeAffichageItemTreeView)
            {
                case ModeAffichageItemTreeView.ChantierAndItemAndAccessoire_WithItemQty:
                    CreerTV_ItemAccessoireChantier_WithItemQty();
                    break;
                case ModeAffichageItemTreeView.ChantierAndItemAndAccessoire:
                    CreerTV_ItemAccessoireChantier();
                    break;
                case ModeAffichageItemTreeView.ChantierAndItem:
                    CreerTV_ItemAccessoireChantier();
                    break;
                case ModeAffichageItemTreeView.ItemAndAccessoire:
                    CreerTV_ItemAccessoire();
                    break;
                case ModeAffichageItemTreeView.ItemOnly:
                    CreerTV_1Level();
                    break;
                case ModeAffichageItemTreeView.AccessoireOnly:
                    CreerTV_1Level();
                    break;
                case ModeAffichageItemTreeView.ChantierOnly:
                    CreerTV_1Level();
                    break;
                case ModeAffichageItemTreeView.GroupeItemOnly:
                    CreerTV_1Level();
                    break;
            }
        }

        /// <summary>
        /// Crée un CustomGridQtyItemTreeView contenant la case à cocher de l'élément
        /// et une zone de saisie de la quantité
        /// </summary>
        private CustomGridQtyItemTreeView CreateCustomGridNode_LibelleItemWithTxtQty(CustomCheckboxItemTreeView _chkItem)
        {
            // The quantity shown when the checkbox's CustomValues.QtyItemLouer is not positive.
            int l_QtyItemLouer = 1;
            CustomGridQtyItemTreeView l_Grid = new CustomGridQtyItemTreeView();
            // The checkbox is linked into the grid even before the null check. Readers can always
            // unwrap CustomChkNodeChild, but when the checkbox or its CustomValues is null the
            // grid is returned with no columns and no children.
            l_Grid.CustomChkNodeChild = _chkItem;
            if (_chkItem != null && _chkItem.CustomValues != null)
            {

                l_Grid.HorizontalAlignment = HorizontalAlignment.Stretch;
                l_Grid.VerticalAlignment = VerticalAlignment.Stretch;
                l_Grid.ShowGridLines = false;
                l_Grid.CustomValues = _chkItem.CustomValues;

                ColumnDefinition l_Col0 = new ColumnDefinition();
                ColumnDefinition l_Col1 = new ColumnDefinition();
                ColumnDefinition l_Col2 = new ColumnDefinition();
                // Three fixed columns of 220, 50 and 50 pixels, 320 in all: the label checkbox,
                // the " - Qty " caption and the quantity box.
                l_Col0.Width = new GridLength(220);
                l_Col1.Width = new GridLength(50);
                l_Col2.Width = new GridLength(50);
                l_Grid.ColumnDefinitions.Add(l_Col0);
                l_Grid.ColumnDefinitions.Add(l_Col1);
                l_Grid.ColumnDefinitions.Add(l_Col2);


                RowDefinition l_Row0 = new RowDefinition();
                // A single row, fixed at 20 pixels, holds all three controls.
                l_Row0.Height = new GridLength(20);
                l_Grid.RowDefinitions.Add(l_Row0);

                _chkItem.VerticalAlignment = VerticalAlignment.Center;
                _chkItem.VerticalContentAlignment = VerticalAlignment.Center;

                TextBlock l_txtQty = new TextBlock();
                l_txtQty.Text = " - Qty ";
                l_txtQty.VerticalAlignment = VerticalAlignment.Top;
                l_txtQty.HorizontalAlignment = HorizontalAlignment.Center;
                l_txtQty.Foreground = new SolidColorBrush(Colors.LightBlue);

                // The box width matches the 50-pixel third column.
                TextBox l_TxtBoxQty = new TextBox();
                l_TxtBoxQty.Width = 50;
                l_TxtBoxQty.VerticalAlignment = VerticalAlignment.Top;
                l_TxtBoxQty.Foreground = new SolidColorBrush(Colors.DeepSkyBlue);

                // Clicking the box empties it for fresh typing. The TextChanged handler turns an
                // exact "0" into "1". Text left empty is read back later as quantity 1 by the
                // TryParse fallback in the Get… methods.
                l_TxtBoxQty.PreviewMouseDown += txtQty_Click;
                l_TxtBoxQty.TextChanged += txtQty_TxtChanged;
                // A stored quantity of 3 shows "3"; a stored 0 or a negative value shows the
                // default "1".
                if (_chkItem.CustomValues.QtyItemLouer > 0)
                {
                    l_TxtBoxQty.Text = _chkItem.CustomValues.QtyItemLouer.ToString();
                }
                else
                {
                    l_TxtBoxQty.Text = l_QtyItemLouer.ToString();
                }


                l_TxtBoxQty.VerticalContentAlignment = VerticalAlignment.Center;
                l_TxtBoxQty.HorizontalContentAlignment = HorizontalAlignment.Center;

                #region Position composant

                // The checkbox goes in column 0, the caption in column 1 and the quantity box in
                // column 2, all in row 0.
                Grid.SetRow(_chkItem, 0);
                Grid.SetColumn(_chkItem, 0);

                Grid.SetRow(l_TxtBoxQty, 0);
                Grid.SetColumn(l_txtQty, 1);

                Grid.SetRow(l_TxtBoxQty, 0);
                Grid.SetColumn(l_TxtBoxQty, 2);

                #endregion

                // Readers elsewhere scan Children for the TextBox type. Keeping a single TextBox
                // in the grid makes that scan find only the quantity box.
                l_Grid.Children.Add(_chkItem);
                l_Grid.Children.Add(l_txtQty);
                l_Grid.Children.Add(l_TxtBoxQty);
            }
            return l_Grid;
        }

        /// <summary>
        /// Only the exact text "0" is replaced; "00", "-1" and empty text pass unchanged. Setting
        /// Text raises TextChanged once more with "1", which then falls through, so there is no
        /// loop.
        /// </summary>
        private void txtQty_TxtChanged(object sender, TextChangedEventArgs e)
        {
            TextBox l_qtyTxt = sender as TextBox;
            if (l_qtyTxt != null)
            {
                if (l_qtyTxt.Text == "0")
                {
                    l_qtyTxt.Text = "1";
                }
            }
        }
        /// <summary>
        /// Fires on PreviewMouseDown, so each click into the box wipes what was typed. The emptied
        /// text does not trigger the "0" rule.
        /// </summary>
        private void txtQty_Click(object sender, MouseButtonEventArgs e)
        {
            TextBox l_qtyTxt = sender as TextBox;
            if (l_qtyTxt != null)
            {
                l_qtyTxt.Text = string.Empty;
            }
        }




        /// <summary>
        /// Builds Chantier roots with item children and, in ChantierAndItemAndAccessoire mode,
        /// accessory grandchildren. The lists are loaded first and the tree is cleared. Nothing is
        /// added when the item list is empty, even when m_AfficherUniquemenChantierAvecItem is
        /// false, because the root is built inside the item-list check.
        /// </summary>
        private void CreerTV_ItemAccessoireChantier()
        {
            ChargeElementNecessaireAuTV();

            if (TV_Item.Items != null)
                TV_Item.Items.Clear();

            if (m_ListAllChantier != null && m_ListAllChantier.Count > 0)
            {
                foreach (Chantier l_Chantier in m_ListAllChantier)
                {
                    // With the current-only flag off, every Chantier passes. With it on and
                    // CurrentChantier having IdChantier 7, only the Chantier with id 7 passes.
                    if (!m_AfficherUniquemenItemChantierCourant || (m_AfficherUniquemenItemChantierCourant && m_CurrentChantier != null && l_Chantier.IdChantier == m_CurrentChantier.IdChantier))
                    {

                        if (m_ListAllItem != null && m_ListAllItem.Count > 0)
                        {
                            // Replaces the attached-item list stored on the shared Chantier object
                            // with the helper's result on every build, so the filtering below also
                            // changes what that Chantier holds afterwards.
                            l_Chantier.LstItemRattacher = m_ChantierHelper.ChargeItemDuChantier(l_Chantier, m_ListAllItem);

                            // A Chantier with no attached items is skipped while
                            // m_AfficherUniquemenChantierAvecItem is true. When that flag is
                            // false, the Chantier still gets a root.
                            if ((l_Chantier.LstItemRattacher != null && l_Chantier.LstItemRattacher.Count > 0) || (!m_AfficherUniquemenChantierAvecItem))
                            {
                                // The Chantier checkbox carries no item, no accessory and group 0.
                                // Both Checked and Unchecked go to the propagation handler, so
                                // ticks move between levels of this tree.
                                CustomCheckboxItemTreeView l_chkChantier = new CustomCheckboxItemTreeView();
                                l_chkChantier.Content = l_Chantier.CodeAffaire;
                                l_chkChantier.CustomValues.CurrentChantier = l_Chantier;
                                l_chkChantier.CustomValues.CurrentItem = null;
                                l_chkChantier.CustomValues.CurrentAccessoire = null;
                                l_chkChantier.CustomValues.CurrentItemGroupeType = 0;
                                l_chkChantier.Checked += new System.Windows.RoutedEventHandler(CheckBox_CheckedChanged);
                                l_chkChantier.Unchecked += new System.Windows.RoutedEventHandler(CheckBox_CheckedChanged);

                                TreeViewItem l_stpChantier = new TreeViewItem();
                                l_stpChantier.Header = l_chkChantier;

                                if ((this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.ChantierAndItemAndAccessoire) ||
                                    this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.ChantierAndItem)
                                {
                                    // Keeps only the restricted ids, in their original order. For
                                    // example, attached ids {3, 5, 9} with restriction {5, 9, 12}
                                    // leave {5, 9}. The result is written back to
                                    // LstItemRattacher.
                                    if (m_lstRestrictionIdItemInTV != null && m_lstRestrictionIdItemInTV.Count > 0)
                                    {
                                        ItemList l_lstPurge = new ItemList();
                                        foreach (Item _item2 in l_Chantier.LstItemRattacher)
                                        {
                                            if (m_lstRestrictionIdItemInTV.Contains(_item2.IdItem))
                                            {
                                                l_lstPurge.Add(_item2);
                                            }
                                        }
                                        l_Chantier.LstItemRattacher = l_lstPurge;
                                    }

                                    //enfant item
                                    foreach (Item _item in l_Chantier.LstItemRattacher)
                                    {
                                        // Each item checkbox carries its Chantier, its item and
                                        // the item's IdItemGroup, so a reader can rebuild the full
                                        // link from this node alone.
                                        CustomCheckboxItemTreeView l_chkItem = new CustomCheckboxItemTreeView();
                                        l_chkItem.Content = _item.Libelle;
                                        l_chkItem.CustomValues.CurrentChantier = l_Chantier;
                                        l_chkItem.CustomValues.CurrentItem = _item;
                                        l_chkItem.CustomValues.CurrentAccessoire = null;
                                        l_chkItem.CustomValues.CurrentItemGroupeType = _item.IdItemGroup;
                                        l_chkItem.Checked += new System.Windows.RoutedEventHandler(CheckBox_CheckedChanged);
                                        l_chkItem.Unchecked += new System.Windows.RoutedEventHandler(CheckBox_CheckedChanged);

                                        TreeViewItem l_stpItem = new TreeViewItem();
                                        l_stpItem.Header = l_chkItem;

                                        // The accessory level is added only in this mode;
                                        // ChantierAndItem stops at items.
                                        if (this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.ChantierAndItemAndAccessoire)
                                        {
                                            foreach (Accessoire _accessoire in ChargeChildrenAccessoire(_item))
                                            {
                                                CustomCheckboxItemTreeView l_chkAccessoire = new CustomCheckboxItemTreeView();
                                                l_chkAccessoire.Content = _accessoire.Libelle;
                                                l_chkAccessoire.CustomValues.CurrentChantier = l_Chantier;
                                                l_chkAccessoire.CustomValues.CurrentItem = _item;
                                                l_chkAccessoire.CustomValues.CurrentAccessoire = _accessoire;
                                                l_chkAccessoire.CustomValues.CurrentItemGroupeType = _item.IdItemGroup;
                                                l_chkAccessoire.Checked += new System.Windows.RoutedEventHandler(CheckBox_CheckedChanged);
                                                l_chkAccessoire.Unchecked += new System.Windows.RoutedEventHandler(CheckBox_CheckedChanged);

                                                TreeViewItem l_stpAccessoire = new TreeViewItem();
                                                l_stpAccessoire.Header = l_chkAccessoire;
                                                // Accessory nodes are expanded, item nodes are
                                                // collapsed and Chantier roots are expanded, so the
                                                // user first sees Chantier and item rows.
                                                l_stpAccessoire.IsExpanded = true;

                                                l_stpItem.Items.Add(l_stpAccessoire);
                                            }
                                        }
                                        l_stpItem.IsExpanded = false;
                                        l_stpChantier.Items.Add(l_stpItem);
                                    }
                                }
                                l_stpChantier.IsExpanded = true;
                                // The Chantier root is attached only after all its children are
                                // built.
                                TV_Item.Items.Add(l_stpChantier);
                            }
                        }
                    }
                }
            }



        }



        /// <summary>
        /// Same layout and filters as CreerTV_ItemAccessoireChantier, but each item header is a
        /// CustomGridQtyItemTreeView holding the item checkbox and a quantity box. Chantier and
        /// accessory headers stay plain checkboxes. The mode checks inside also admit this mode, so
        /// accessories are added here.
        /// </summary>
        private void CreerTV_ItemAccessoireChantier_WithItemQty()
        {
            ChargeElementNecessaireAuTV();

            if (TV_Item.Items != null)
                TV_Item.Items.Clear();

            if (m_ListAllChantier != null && m_ListAllChantier.Count > 0)
            {
                foreach (Chantier l_Chantier in m_ListAllChantier)
                {
                    if (!m_AfficherUniquemenItemChantierCourant || (m_AfficherUniquemenItemChantierCourant && m_CurrentChantier != null && l_Chantier.IdChantier == m_CurrentChantier.IdChantier))
                    {

                        if (m_ListAllItem != null && m_ListAllItem.Count > 0)
                        {
                            l_Chantier.LstItemRattacher = m_ChantierHelper.ChargeItemDuChantier(l_Chantier, m_ListAllItem);
                            if ((l_Chantier.LstItemRattacher != null && l_Chantier.LstItemRattacher.Count > 0) || (!m_AfficherUniquemenChantierAvecItem))
                            {
                                CustomCheckboxItemTreeView l_chkChantier = new CustomCheckboxItemTreeView();
                                l_chkChantier.Content = l_Chantier.CodeAffaire;
                                l_chkChantier.CustomValues.CurrentChantier = l_Chantier;
                                l_chkChantier.CustomValues.CurrentItem = null;
                                l_chkChantier.CustomValues.CurrentAccessoire = null;
                                l_chkChantier.CustomValues.CurrentItemGroupeType = 0;
                                l_chkChantier.Checked += new System.Windows.RoutedEventHandler(CheckBox_CheckedChanged);
                                l_chkChantier.Unchecked += new System.Windows.RoutedEventHandler(CheckBox_CheckedChanged);

                                TreeViewItem l_stpChantier = new TreeViewItem();
                                l_stpChantier.Header = l_chkChantier;



                                //enfant item
                                foreach (Item _item in l_Chantier.LstItemRattacher)
                                {
                                    CustomCheckboxItemTreeView l_chkItem = new CustomCheckboxItemTreeView();
                                    l_chkItem.Content = _item.Libelle;
                                    l_chkItem.CustomValues.CurrentChantier = l_Chantier;
                                    l_chkItem.CustomValues.CurrentItem = _item;
                                    l_chkItem.CustomValues.CurrentAccessoire = null;
                                    l_chkItem.CustomValues.CurrentItemGroupeType = _item.IdItemGroup;
                                    l_chkItem.Checked += new System.Windows.RoutedEventHandler(CheckBox_CheckedChanged);
                                    l_chkItem.Unchecked += new System.Windows.RoutedEventHandler(CheckBox_CheckedChanged);

                                    // The item checkbox becomes a child of the grid, not of the
                                    // TreeViewItem. The propagation handler and every reader
                                    // therefore unwrap the grid through CustomChkNodeChild or
                                    // climb through its Parent.
                                    CustomGridQtyItemTreeView l_gridItem = CreateCustomGridNode_LibelleItemWithTxtQty(l_chkItem);

                                    TreeViewItem l_stpItem = new TreeViewItem();
                                    l_stpItem.Header = l_gridItem;

                                    if ((this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.ChantierAndItemAndAccessoire_WithItemQty) ||
                                        (this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.ChantierAndItemAndAccessoire)
                                        ||
                                        (this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.ChantierAndItem))
                                    {
                                        if (m_lstRestrictionIdItemInTV != null && m_lstRestrictionIdItemInTV.Count > 0)
                                        {
                                            ItemList l_lstPurge = new ItemList();
                                            foreach (Item _item2 in l_Chantier.LstItemRattacher) {
                                                if (m_lstRestrictionIdItemInTV.Contains(_item2.IdItem)) {
                                                    l_lstPurge.Add(_item2);
                                                }
                                            }
                                            l_Chantier.LstItemRattacher = l_lstPurge;
                                        }

                                        // Accessories are added for both three-level modes; only
                                        // their headers are plain checkboxes.
                                        if ((this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.ChantierAndItemAndAccessoire_WithItemQty)
                                            ||
                                            (this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.ChantierAndItemAndAccessoire))
                                        {
                                            foreach (Accessoire _accessoire in ChargeChildrenAccessoire(_item))
                                            {
                                                CustomCheckboxItemTreeView l_chkAccessoire = new CustomCheckboxItemTreeView();
                                                l_chkAccessoire.Content = _accessoire.Libelle;
                                                l_chkAccessoire.CustomValues.CurrentChantier = l_Chantier;
                                                l_chkAccessoire.CustomValues.CurrentItem = _item;
                                                l_chkAccessoire.CustomValues.CurrentAccessoire = _accessoire;
                                                l_chkAccessoire.CustomValues.CurrentItemGroupeType = _item.IdItemGroup;
                                                l_chkAccessoire.Checked += new System.Windows.RoutedEventHandler(CheckBox_CheckedChanged);
                                                l_chkAccessoire.Unchecked += new System.Windows.RoutedEventHandler(CheckBox_CheckedChanged);

                                                TreeViewItem l_stpAccessoire = new TreeViewItem();
                                                l_stpAccessoire.Header = l_chkAccessoire;
                                                l_stpAccessoire.IsExpanded = true;

                                                l_stpItem.Items.Add(l_stpAccessoire);
                                            }
                                        }
                                        l_stpItem.IsExpanded = false;
                                        l_stpChantier.Items.Add(l_stpItem);
                                    }
                                }
                                l_stpChantier.IsExpanded = true;
                                TV_Item.Items.Add(l_stpChantier);
                            }
                        }
                    }
                }
            }



        }






        /// <summary>
        /// Builds one root labelled with a plain string, with one child per item and, under each
        /// item, its accessories. No Checked handlers are wired here, so ticks do not propagate and
        /// TVIsClicked is not raised from this tree. The root is added even when there are no
        /// items.
        /// </summary>
        private void CreerTV_ItemAccessoire()
        {
            ChargeElementNecessaireAuTV();

            if (TV_Item.Items != null)
                TV_Item.Items.Clear();

            //Item
            TreeViewItem l_stpRoot = new TreeViewItem();
            // The root header is text, not a checkbox. Readers such as GetSelectedNode_2LevelNode
            // start from the children of Items[0] to skip it.
            l_stpRoot.Header = "Liste des éléments...";

            if (this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.ItemAndAccessoire && m_ListAllItem != null && m_ListAllItem.Count > 0)
            {
                foreach (Item _item in m_ListAllItem)
                {
                    CustomCheckboxItemTreeView l_chkItem = new CustomCheckboxItemTreeView();
                    l_chkItem.Content = _item.Libelle;
                    l_chkItem.CustomValues.CurrentChantier = null;
                    l_chkItem.CustomValues.CurrentItem = _item;
                    l_chkItem.CustomValues.CurrentAccessoire = null;
                    l_chkItem.CustomValues.CurrentItemGroupeType = _item.IdItemGroup;

                    TreeViewItem l_stpItem = new TreeViewItem();
                    l_stpItem.Header = l_chkItem;
                    // Item nodes are expanded so their accessories show at once.
                    l_stpItem.IsExpanded = true;


                    foreach (Accessoire _accessoire in ChargeChildrenAccessoire(_item))
                    {
                        CustomCheckboxItemTreeView l_chkAccessoire = new CustomCheckboxItemTreeView();
                        l_chkAccessoire.Content = _accessoire.Libelle;
                        l_chkAccessoire.CustomValues.CurrentChantier = null;
                        l_chkAccessoire.CustomValues.CurrentItem = _item;
                        l_chkAccessoire.CustomValues.CurrentAccessoire = _accessoire;
                        l_chkItem.CustomValues.CurrentItemGroupeType = _item.IdItemGroup;

                        TreeViewItem l_stpAccessoire = new TreeViewItem();
                        l_stpAccessoire.Header = l_chkAccessoire;
                        l_stpAccessoire.IsExpanded = true;

                        l_stpItem.Items.Add(l_stpAccessoire);
                    }

                    l_stpRoot.Items.Add(l_stpItem);
                }
            }
            // The root is attached in every case, so after this build Items[0] exists for the
            // readers.
            TV_Item.Items.Add(l_stpRoot);
        }


        /// <summary>
        /// Builds one root whose children each hold one record: a Chantier, an item, an accessory
        /// or a group type, depending on the mode. When the selected list is null or empty, a root
        /// with no header and no children is still added. No propagation handlers are wired on
        /// these checkboxes.
        /// </summary>
        private void CreerTV_1Level()
        {
            ChargeElementNecessaireAuTV();

            if (TV_Item.Items != null)
                TV_Item.Items.Clear();

            TreeViewItem l_stpRoot = new TreeViewItem();

            // Only one branch of this else-if chain runs, chosen by the mode; the list checks
            // decide whether any children are added.
            if (this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.ChantierOnly && m_ListAllChantier != null && m_ListAllChantier.Count > 0)
            {
                l_stpRoot.Header = "Chantier";

                foreach (Chantier _Chantier in m_ListAllChantier)
                {
                    CustomCheckboxItemTreeView l_chk = new CustomCheckboxItemTreeView();
                    l_chk.Content = _Chantier.CodeAffaire;
                    l_chk.CustomValues.CurrentChantier = _Chantier;
                    l_chk.CustomValues.CurrentItem = null;
                    l_chk.CustomValues.CurrentAccessoire = null;
                    l_chk.CustomValues.CurrentItemGroupeType = 0;

                    TreeViewItem l_stp = new TreeViewItem();
                    l_stp.Header = l_chk;
                    l_stpRoot.Items.Add(l_stp);
                }
            }
            else if (this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.ItemOnly && m_ListAllItem != null && m_ListAllItem.Count > 0)
            {
                l_stpRoot.Header = "Eléments à louer";

                foreach (Item item in m_ListAllItem)
                {
                    CustomCheckboxItemTreeView l_chk = new CustomCheckboxItemTreeView();
                    l_chk.Content = item.Libelle;
                    l_chk.CustomValues.CurrentChantier = null;
                    l_chk.CustomValues.CurrentItem = item;
                    l_chk.CustomValues.CurrentAccessoire = null;
                    l_chk.CustomValues.CurrentItemGroupeType = item.IdItemGroup;

                    TreeViewItem l_stp = new TreeViewItem();
                    l_stp.Header = l_chk;
                    l_stpRoot.Items.Add(l_stp);
                }
            }
            else if (this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.AccessoireOnly && m_ListAccessoires != null && m_ListAccessoires.Count > 0)
            {
                l_stpRoot.Header = "Accessoires";

                foreach (Accessoire item in m_ListAccessoires)
                {
                    CustomCheckboxItemTreeView l_chk = new CustomCheckboxItemTreeView();
                    l_chk.Content = item.Libelle;
                    l_chk.CustomValues.CurrentChantier = null;
                    l_chk.CustomValues.CurrentItem = null;
                    l_chk.CustomValues.CurrentAccessoire = item;
                    l_chk.CustomValues.CurrentItemGroupeType = 0;

                    TreeViewItem l_stp = new TreeViewItem();
                    l_stp.Header = l_chk;
                    l_stpRoot.Items.Add(l_stp);

                    // Only the accessory root is expanded, and it is set inside the loop, so it
                    // stays collapsed when there are no accessories. The other one-level roots
                    // stay collapsed.
                    l_stpRoot.IsExpanded = true;
                }
            }
            else if (this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.GroupeItemOnly)
            {
                l_stpRoot.Header = "Type d'éléments";

                // m_ItemGroupTypes was filled by ChargeElementNecessaireAuTV at the start of this
                // method.
                foreach (ItemGroupType item in m_ItemGroupTypes)
                {
                    CustomCheckboxItemTreeView l_chk = new CustomCheckboxItemTreeView();
                    l_chk.Content = item.Libelle;
                    l_chk.CustomValues.CurrentChantier = null;
                    l_chk.CustomValues.CurrentItem = null;
                    l_chk.CustomValues.CurrentAccessoire = null;
                    // A group-type node carries the group id in CurrentItemGroupeType and no item,
                    // Chantier or accessory, so only that field identifies it when read back.
                    l_chk.CustomValues.CurrentItemGroupeType = item.IdItemGroupType;

                    TreeViewItem l_stp = new TreeViewItem();
                    l_stp.Header = l_chk;
                    l_stpRoot.Items.Add(l_stp);
                }
            }
            TV_Item.Items.Add(l_stpRoot);
        }




        /// <summary>
        /// Fills whatever the current mode needs before a build. Group types are considered in
        /// every mode. Items are loaded for the three Chantier-with-item modes, ItemAndAccessoire
        /// and ItemOnly. Chantiers are loaded for the three Chantier-with-item modes and
        /// ChantierOnly. Accessories and their links are loaded for WithItemQty,
        /// ChantierAndItemAndAccessoire, ItemAndAccessoire and AccessoireOnly. Item, Chantier and
        /// group-type lists are fetched only when empty; the accessory data is fetched every time.
        /// </summary>
        private void ChargeElementNecessaireAuTV()
        {

            //Récupération du TypeItemGroup (Equipe, Chantier, Item)
            if (m_ItemGroupTypes == null || m_ItemGroupTypes.Count == 0)
            {
                // The displayed-only flag wins over the all-elements flag. For example, both true
                // gives the filtered list from GetDisplayedGroupItem.
                if (m_AfficherUniquementItemGroupDisplayed)
                {
                    m_ItemGroupTypes = GetDisplayedGroupItem();
                }
                else if (m_AfficheNodeTousLesElements)
                {
                    m_ItemGroupTypes = ItemGroupTypeEnumTools.GetItemGroupTypes();
                }
                else
                {
                    m_ItemGroupTypes = ItemGroupTypeEnumTools.GetItemGroupTypesWithoutTousLesElements();
                }
            }


            if (ModeAffichageItemTreeView == ModeAffichageItemTreeView.ChantierAndItemAndAccessoire_WithItemQty ||
            ModeAffichageItemTreeView == ModeAffichageItemTreeView.ChantierAndItemAndAccessoire
            || ModeAffichageItemTreeView == ModeAffichageItemTreeView.ChantierAndItem
            || ModeAffichageItemTreeView == ModeAffichageItemTreeView.ItemAndAccessoire
            || ModeAffichageItemTreeView == ModeAffichageItemTreeView.ItemOnly)
            {
                if (m_ListAllItem == null || m_ListAllItem.Count == 0)
                {
                    // Needs m_AppContext to be set, because ModeClassementItem is read from it. An
                    // empty result leaves Count at 0, so the service is queried again on the next
                    // build.
                    m_ListAllItem = m_svcItem.GetItemList(m_AppContext.ModeClassementItem);

                    // A null reply becomes an empty list, so the builders' Count tests work
                    // without further null checks.
                    if (m_ListAllItem == null)
                    {
                        m_ListAllItem = new ItemList();
                    }
                }
            }

            if (ModeAffichageItemTreeView == ModeAffichageItemTreeView.ChantierAndItemAndAccessoire_WithItemQty ||
            ModeAffichageItemTreeView == ModeAffichageItemTreeView.ChantierAndItemAndAccessoire
            || ModeAffichageItemTreeView == ModeAffichageItemTreeView.ChantierAndItem
            || ModeAffichageItemTreeView == ModeAffichageItemTreeView.ChantierOnly)
            {
                if (m_ListAllChantier == null || m_ListAllChantier.Count == 0)
                {

                    //CHARGEMENT ET FILTRAGE
                    ChantierFiltre l_filter = new ChantierFiltre();
                    // The active-only flag reaches the service through the filter, so changing it
                    // later only matters if ListAllChantier is cleared first.
                    l_filter.UniquementActif = m_AfficherUniquemenChantierActif;


                    m_ListAllChantier = m_svcChantier.GetChantierList(l_filter);

                    if (m_ListAllChantier == null)
                    {
                        m_ListAllChantier = new ChantierList();
                    }
                }
            }


            if (ModeAffichageItemTreeView == ModeAffichageItemTreeView.ChantierAndItemAndAccessoire_WithItemQty ||
            ModeAffichageItemTreeView == ModeAffichageItemTreeView.ChantierAndItemAndAccessoire
            || ModeAffichageItemTreeView == ModeAffichageItemTreeView.ItemAndAccessoire
            || ModeAffichageItemTreeView == ModeAffichageItemTreeView.AccessoireOnly)
            {
                {
                    // Accessories and link rows are fetched again here with no emptiness check.
                    // Only the accessory list is replaced by an empty list on null.
                    m_ListAccessoires = m_svcAccessoire.GetAccessoireList();
                    m_ListLienItemAccessoireTemp = m_svcLienItemAccessoire.GetLienItemAccessoireList();

                    if (m_ListAccessoires == null)
                    {
                        m_ListAccessoires = new AccessoireList();
                    }
                }
            }

        }


        /// <summary>
        /// Returns the group types that appear in the display-group table, in the order of the full
        /// list. When the display table is null or empty the result is empty, and since an empty
        /// group list is reloaded on the next build, the service is queried again then. Two display
        /// rows with the same IdGroup add that group type twice.
        /// </summary>
        private ItemGroupTypeList GetDisplayedGroupItem()
        {
            ItemGroupTypeList l_ItemGroupTypesDisplayed = new ItemGroupTypeList();


            ItemGroupTypeList l_TotalItemGroupTypes = ItemGroupTypeEnumTools.GetItemGroupTypes();
            DisplayItemGroupList l_lstDisplay = m_svcItemDisplay.GetDisplayItemGroupList();



            if (l_lstDisplay != null && l_lstDisplay.Count > 0)
            {
                foreach (ItemGroupType _itgpType in l_TotalItemGroupTypes)
                {
                    foreach (DisplayItemGroup _disp in l_lstDisplay)
                    {
                        // A nested scan, so the cost grows with group types times display rows.
                        if (_itgpType.IdItemGroupType == _disp.IdGroup)
                        {
                            l_ItemGroupTypesDisplayed.Add(_itgpType);
                        }
                    }
                }
            }

            return l_ItemGroupTypesDisplayed;
        }

        /// <summary>
        /// Collects the accessories linked to the item, in the order of the link rows. The result
        /// is empty when no accessories are loaded. Each matching link adds one entry, so duplicate
        /// links produce duplicate accessory nodes.
        /// </summary>
        private AccessoireList ChargeChildrenAccessoire(Item _item)
        {
            AccessoireList l_lstAccesOfItem = new AccessoireList();

            if (m_ListAccessoires != null && m_ListAccessoires.Count > 0)
            {
                //get lien
                foreach (LienItemAccessoire _lienItemAccesoire in m_ListLienItemAccessoireTemp)
                {
                    // Links are matched on IdItem only; the Chantier plays no part in which
                    // accessories an item shows.
                    if (_lienItemAccesoire.IdItem == _item.IdItem)
                    {
                        l_lstAccesOfItem.Add(m_ListAccessoires.GetByIdAccessoire(_lienItemAccesoire.IdAccessoire));
                    }
                }
            }

            return l_lstAccesOfItem;
        }


        /// <summary>
        /// Clears every tick first, then, only in ItemOnly mode, ticks the top-level nodes whose
        /// item id is in the list. In every other mode, or with a null or empty id list, the call
        /// only clears.
        /// </summary>
        public void SetItemACheckedByListId(List<int> _lstIdItem)
        {
            UnCheckAllNode();

            if (this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.ItemOnly)
            {
                if (TV_Item.Items != null && TV_Item.Items.Count > 0 && _lstIdItem != null && _lstIdItem.Count > 0)
                {
                    foreach (TreeViewItem _firstLevelItem in TV_Item.Items)
                    {
                        if (_firstLevelItem.Items != null)
                        {
                            // Headers may be a plain checkbox or a quantity grid; the grid is
                            // unwrapped to its inner checkbox.
                            CustomCheckboxItemTreeView l_chk = _firstLevelItem.Header as CustomCheckboxItemTreeView;
                            if (l_chk == null)
                            {
                                CustomGridQtyItemTreeView l_gChk = _firstLevelItem.Header as CustomGridQtyItemTreeView;
                                if (l_gChk != null)
                                {
                                    l_chk = l_gChk.CustomChkNodeChild;
                                }
                            }

                            if (l_chk != null)
                            {
                                // Item ids of 0 or below are never matched, even if the list
                                // contains them.
                                if (l_chk.CustomValues != null && l_chk.CustomValues.CurrentItem != null && l_chk.CustomValues.CurrentItem.IdItem > 0 && _lstIdItem.Contains(l_chk.CustomValues.CurrentItem.IdItem))
                                {
                                    l_chk.IsChecked = true;
                                }
                            }



                        }

                    }
                }
            }
        }





        /// <summary>
        /// Clears every tick, then, when _idItem is positive, ticks that item under the matching
        /// Chantier nodes and ticks its listed accessories. The walk depends on the mode.
        /// _idChantier 0 means every Chantier. A non-positive _idItem only clears.
        /// </summary>
        public void SetItemAccessoireACheckedByIdItem(int _idItem, List<int> _lstIdAccessoire, int _idChantier)
        {
            UnCheckAllNode();

            if (TV_Item.Items != null && TV_Item.HasItems)
            {
                if (_idItem > 0)
                {
                    // Quantity tree: Chantier headers are checkboxes and item headers are grids.
                    if (this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.ChantierAndItemAndAccessoire_WithItemQty)
                    {
                        foreach (TreeViewItem _firstLevelChantier in TV_Item.Items)
                        {
                            if (_firstLevelChantier != null)
                            {
                                CustomCheckboxItemTreeView l_chkL0 = _firstLevelChantier.Header as CustomCheckboxItemTreeView;
                                if (l_chkL0 != null && l_chkL0.CustomValues != null && l_chkL0.CustomValues.CurrentChantier != null && l_chkL0.CustomValues.CurrentChantier.IdChantier > 0)
                                {
                                    // With _idChantier 0, every Chantier root is searched. With
                                    // 12, only the root whose Chantier id is 12 is searched.
                                    if (_idChantier == 0 || l_chkL0.CustomValues.CurrentChantier.IdChantier == _idChantier)
                                    {
                                        foreach (TreeViewItem _firstLevelItem in _firstLevelChantier.Items)
                                        {
                                            if (_firstLevelItem != null)
                                            {
                                                CustomCheckboxItemTreeView l_chk = _firstLevelItem.Header as CustomCheckboxItemTreeView;

                                                if (l_chk == null)
                                                {
                                                    CustomGridQtyItemTreeView l_gChk = _firstLevelItem.Header as CustomGridQtyItemTreeView;
                                                    if (l_gChk != null)
                                                    {
                                                        l_chk = l_gChk.CustomChkNodeChild;
                                                        // While walking, every item grid under a matching
                                                        // Chantier has its box reset to "1" and its
                                                        // QtyItemLouer set to 1, whether or not it is the
                                                        // requested item. This happens before the match
                                                        // test.
                                                        foreach (var item in l_gChk.Children)
                                                        {
                                                            TextBox l_txtQty = item as TextBox;
                                                            if (l_txtQty != null)
                                                            {
                                                                l_txtQty.Text = "1";
                                                                l_chk.CustomValues.QtyItemLouer = 1;
                                                            }
                                                        }
                                                    }
                                                }


                                                if (l_chk != null && l_chk.CustomValues != null && l_chk.CustomValues.CurrentItem != null && l_chk.CustomValues.CurrentItem.IdItem > 0 && l_chk.CustomValues.CurrentItem.IdItem == _idItem)
                                                {
                                                    // Setting IsChecked fires CheckBox_CheckedChanged,
                                                    // which also ticks the parent Chantier node.
                                                    l_chk.IsChecked = true;

                                                    #region Parcours des accessoires de cet element

                                                    // Accessories are ticked only when the id list is
                                                    // non-empty. Each accessory whose positive id is in
                                                    // the list gets ticked, which in turn ticks its item
                                                    // through the handler.
                                                    if (_firstLevelItem.Items != null && _firstLevelItem.Items.Count > 0 && _lstIdAccessoire != null && _lstIdAccessoire.Count > 0)
                                                    {
                                                        foreach (TreeViewItem _childAcc in _firstLevelItem.Items)
                                                        {
                                                            if (_childAcc != null)
                                                            {
                                                                CustomCheckboxItemTreeView l_chkAcc = _childAcc.Header as CustomCheckboxItemTreeView;
                                                                if (l_chkAcc != null && l_chkAcc.CustomValues != null && l_chkAcc.CustomValues.CurrentAccessoire != null && l_chkAcc.CustomValues.CurrentAccessoire.idAcccessoire > 0 && _lstIdAccessoire.Contains(l_chkAcc.CustomValues.CurrentAccessoire.idAcccessoire))
                                                                {
                                                                    l_chkAcc.IsChecked = true;
                                                                }
                                                            }

                                                        }
                                                    }

                                                    #endregion
                                                }

                                            }

                                        }
                                    }
                                }

                            }

                        }
                    }

                    // The same walk for the plain three-level tree, where item headers are
                    // checkboxes and no quantity boxes exist.
                    if (this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.ChantierAndItemAndAccessoire)
                    {
                        foreach (TreeViewItem _firstLevelChantier in TV_Item.Items)
                        {
                            if (_firstLevelChantier != null)
                            {
                                CustomCheckboxItemTreeView l_chkL0 = _firstLevelChantier.Header as CustomCheckboxItemTreeView;
                                if (l_chkL0 != null && l_chkL0.CustomValues != null && l_chkL0.CustomValues.CurrentChantier != null && l_chkL0.CustomValues.CurrentChantier.IdChantier > 0)
                                {
                                    if (_idChantier == 0 || l_chkL0.CustomValues.CurrentChantier.IdChantier == _idChantier)
                                    {
                                        foreach (TreeViewItem _firstLevelItem in _firstLevelChantier.Items)
                                        {
                                            if (_firstLevelItem != null)
                                            {
                                                CustomCheckboxItemTreeView l_chk = _firstLevelItem.Header as CustomCheckboxItemTreeView;

                                                if (l_chk != null && l_chk.CustomValues != null && l_chk.CustomValues.CurrentItem != null && l_chk.CustomValues.CurrentItem.IdItem > 0 && l_chk.CustomValues.CurrentItem.IdItem == _idItem)
                                                {
                                                    l_chk.IsChecked = true;

                                                    #region Parcours des accessoires de cet element

                                                    if (_firstLevelItem.Items != null && _firstLevelItem.Items.Count > 0 && _lstIdAccessoire != null && _lstIdAccessoire.Count > 0)
                                                    {
                                                        foreach (TreeViewItem _childAcc in _firstLevelItem.Items)
                                                        {
                                                            if (_childAcc != null)
                                                            {
                                                                CustomCheckboxItemTreeView l_chkAcc = _childAcc.Header as CustomCheckboxItemTreeView;
                                                                if (l_chkAcc != null && l_chkAcc.CustomValues != null && l_chkAcc.CustomValues.CurrentAccessoire != null && l_chkAcc.CustomValues.CurrentAccessoire.idAcccessoire > 0 && _lstIdAccessoire.Contains(l_chkAcc.CustomValues.CurrentAccessoire.idAcccessoire))
                                                                {
                                                                    l_chkAcc.IsChecked = true;
                                                                }
                                                            }

                                                        }
                                                    }

                                                    #endregion
                                                }

                                            }

                                        }
                                    }
                                }

                            }

                        }
                    }

                    // Walks the top-level nodes as items and their children as accessories.
                    if (this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.ItemAndAccessoire)
                    {
                        foreach (TreeViewItem _firstLevelItem in TV_Item.Items)
                        {
                            if (_firstLevelItem != null)
                            {
                                CustomCheckboxItemTreeView l_chk = _firstLevelItem.Header as CustomCheckboxItemTreeView;

                                if (l_chk != null && l_chk.CustomValues != null && l_chk.CustomValues.CurrentItem != null && l_chk.CustomValues.CurrentItem.IdItem > 0 && l_chk.CustomValues.CurrentItem.IdItem == _idItem)
                                {
                                    l_chk.IsChecked = true;

                                    #region Parcours des accessoires de cet element

                                    if (_firstLevelItem.Items != null && _firstLevelItem.Items.Count > 0 && _lstIdAccessoire != null && _lstIdAccessoire.Count > 0)
                                    {
                                        foreach (TreeViewItem _childAcc in _firstLevelItem.Items)
                                        {
                                            if (_childAcc != null)
                                            {
                                                CustomCheckboxItemTreeView l_chkAcc = _childAcc.Header as CustomCheckboxItemTreeView;
                                                if (l_chkAcc != null && l_chkAcc.CustomValues != null && l_chkAcc.CustomValues.CurrentAccessoire != null && l_chkAcc.CustomValues.CurrentAccessoire.idAcccessoire > 0 && _lstIdAccessoire.Contains(l_chkAcc.CustomValues.CurrentAccessoire.idAcccessoire))
                                                {
                                                    l_chkAcc.IsChecked = true;
                                                }
                                            }

                                        }
                                    }

                                    #endregion
                                }

                            }

                        }
                    }
                }
            }
        }

        /// <summary>
        /// Clears every tick, then, only in AccessoireOnly mode, ticks each child of the single
        /// root whose accessory id is positive and in the list. A null or empty list only clears.
        /// </summary>
        public void SetAccessoireACheckedByListId(List<int> _lstIdAcc)
        {
            UnCheckAllNode();

            if (this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.AccessoireOnly)
            {
                if (_lstIdAcc != null && _lstIdAcc.Count > 0)
                {

                    if (TV_Item.Items != null && TV_Item.HasItems)
                    {
                        // Items[0] is the one root that CreerTV_1Level adds; its children hold the
                        // records.
                        TreeViewItem _itemFirstLevel = TV_Item.Items[0] as TreeViewItem;

                        if (_itemFirstLevel != null && _itemFirstLevel.HasItems)
                        {
                            foreach (TreeViewItem _childItem in _itemFirstLevel.Items)
                            {
                                if (_childItem != null)
                                {
                                    CustomCheckboxItemTreeView l_chk = _childItem.Header as CustomCheckboxItemTreeView;
                                    if (l_chk != null && l_chk.CustomValues != null && l_chk.CustomValues.CurrentAccessoire != null && l_chk.CustomValues.CurrentAccessoire.idAcccessoire > 0 && _lstIdAcc.Contains(l_chk.CustomValues.CurrentAccessoire.idAcccessoire))
                                    {
                                        l_chk.IsChecked = true;
                                    }
                                }
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Clears every tick, then, only in ChantierOnly mode, ticks each child of the single root
        /// whose Chantier id is positive and in the list.
        /// </summary>
        public void SetChantierACheckedByListId(List<int> _lstIdChantier)
        {
            UnCheckAllNode();

            if (this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.ChantierOnly)
            {
                if (_lstIdChantier != null && _lstIdChantier.Count > 0)
                {

                    if (TV_Item.Items != null && TV_Item.HasItems)
                    {
                        TreeViewItem _itemFirstLevel = TV_Item.Items[0] as TreeViewItem;

                        if (_itemFirstLevel != null && _itemFirstLevel.HasItems)
                        {
                            foreach (TreeViewItem _childItem in _itemFirstLevel.Items)
                            {
                                if (_childItem != null)
                                {
                                    CustomCheckboxItemTreeView l_chk = _childItem.Header as CustomCheckboxItemTreeView;
                                    if (l_chk != null && l_chk.CustomValues != null && l_chk.CustomValues.CurrentChantier != null && l_chk.CustomValues.CurrentChantier.IdChantier > 0 && _lstIdChantier.Contains(l_chk.CustomValues.CurrentChantier.IdChantier))
                                    {
                                        l_chk.IsChecked = true;
                                    }
                                }
                            }
                        }
                    }
                }
            }
        }




        /// <summary>
        /// Clears every tick, then restores ticks from saved link rows with the walker that matches
        /// the tree shape. In the one-level modes, or when the list is null or empty, the call only
        /// clears.
        /// </summary>
        public void SetItemAccessoireACheckedByLstLien(LienItemAccessoireChantierEventEtapeList _lstLien)
        {
            UnCheckAllNode();



            if (TV_Item.Items != null && TV_Item.HasItems && _lstLien != null && _lstLien.Count > 0)
            {
                if (this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.ChantierAndItemAndAccessoire_WithItemQty)
                {
                    SetItemAccessoireChantierAChecked_WidthQty(_lstLien);
                }
                else if (this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.ChantierAndItemAndAccessoire ||
                         this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.ChantierAndItem)
                    {
                    SetItemAccessoireChantierAChecked(_lstLien);
                }
                else if (this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.ItemAndAccessoire)
                {
                    SetItemAccessoireAChecked(_lstLien);

                }

            }
        }

        /// <summary>
        /// TreeView en Item-Accessoire-Chantier
        /// </summary>
        private void SetItemAccessoireChantierAChecked_WidthQty(LienItemAccessoireChantierEventEtapeList _lst)
        {
            // For each Chantier root that has children and a positive id, and each item node under
            // it, every link naming both that Chantier and that item ticks the two nodes, copies
            // the link's quantity into the box and into CustomValues, and ticks the accessory
            // named by the link.
            if (TV_Item != null && TV_Item.HasItems)
            {
                foreach (TreeViewItem _firstLevelItem in TV_Item.Items)
                {
                    if (_firstLevelItem != null && _firstLevelItem.HasItems)
                    {
                        CustomCheckboxItemTreeView l_chkL0 = _firstLevelItem.Header as CustomCheckboxItemTreeView;

                        if (l_chkL0 != null && l_chkL0.CustomValues != null && l_chkL0.CustomValues.CurrentChantier != null && l_chkL0.CustomValues.CurrentChantier.IdChantier > 0)
                        {
                            foreach (TreeViewItem _childItem in _firstLevelItem.Items)
                            {
                                if (_childItem != null)
                                {
                                    CustomCheckboxItemTreeView l_chk = _childItem.Header as CustomCheckboxItemTreeView;
                                    CustomGridQtyItemTreeView l_Grid = null;
                                    if (l_chk == null)
                                    {
                                        l_Grid = _childItem.Header as CustomGridQtyItemTreeView;

                                        if (l_Grid != null)
                                        {
                                            l_chk = l_Grid.CustomChkNodeChild;
                                        }
                                    }



                                    if (l_chk != null && l_chk.CustomValues != null && l_chk.CustomValues.CurrentItem != null && l_chk.CustomValues.CurrentItem.IdItem > 0)
                                    {
                                        foreach (LienItemAccessoireChantierEtapeEvent lien in _lst)
                                        {
                                            // For example, a link (Chantier 4, item 10, accessory
                                            // 2, quantity 3) ticks Chantier 4 and item 10, shows
                                            // "3" and ticks accessory 2. Several links for the
                                            // same pair tick each named accessory, and the
                                            // quantity ends as the last link's value.
                                            if (lien.IdChantier == l_chkL0.CustomValues.CurrentChantier.IdChantier && lien.IdItem == l_chk.CustomValues.CurrentItem.IdItem)
                                            {
                                                l_chk.IsChecked = true;
                                                l_chkL0.IsChecked = true;

                                                //update TXT
                                                if (l_Grid != null && l_Grid.Children.Count > 0)
                                                {
                                                    foreach (var _ele in l_Grid.Children)
                                                    {
                                                        TextBox l_txtQty = _ele as TextBox;
                                                        if (l_txtQty != null)
                                                        {
                                                            // A stored quantity of 0 is written as "0" and
                                                            // turned into "1" in the box by the TextChanged
                                                            // handler, while CustomValues keeps 0 until the next
                                                            // read.
                                                            l_txtQty.Text = lien.QtyItemLouerInEvt.ToString();
                                                            l_chk.CustomValues.QtyItemLouer = lien.QtyItemLouerInEvt;
                                                        }
                                                    }
                                                }

                                                #region Parcours des accessoires de cet element
                                                if (_childItem.Items != null && _childItem.Items.Count > 0)
                                                {
                                                    foreach (TreeViewItem _childAcc in _childItem.Items)
                                                    {
                                                        CustomCheckboxItemTreeView l_chkAcc = _childAcc.Header as CustomCheckboxItemTreeView;
                                                        if (l_chk == null)
                                                        {
                                                            CustomGridQtyItemTreeView l_GridChild = _childAcc.Header as CustomGridQtyItemTreeView;
                                                            if (l_GridChild != null)
                                                            {
                                                                l_chkAcc = l_GridChild.CustomChkNodeChild;
                                                            }
                                                        }

                                                        if (l_chkAcc != null && l_chkAcc.CustomValues != null && l_chkAcc.CustomValues.CurrentAccessoire != null && l_chkAcc.CustomValues.CurrentAccessoire.idAcccessoire > 0 && lien.IdAccessoire == l_chkAcc.CustomValues.CurrentAccessoire.idAcccessoire)
                                                        {
                                                            l_chkAcc.IsChecked = true;
                                                        }
                                                    }
                                                }

                                                #endregion
                                            }
                                        }
                                    }

                                }
                            }
                        }
                    }
                }
            }
        }


        /// <summary>
        /// TreeView en Item-Accessoire-Chantier
        /// </summary>
        private void SetItemAccessoireChantierAChecked(LienItemAccessoireChantierEventEtapeList _lst)
        {
            // Same matching as the quantity walker, on a tree whose item headers are plain
            // checkboxes, so no quantity is restored.
            if (TV_Item != null && TV_Item.HasItems)
            {
                foreach (TreeViewItem _firstLevelItem in TV_Item.Items)
                {
                    if (_firstLevelItem != null && _firstLevelItem.HasItems)
                    {
                        CustomCheckboxItemTreeView l_chkL0 = _firstLevelItem.Header as CustomCheckboxItemTreeView;

                        if (l_chkL0 != null && l_chkL0.CustomValues != null && l_chkL0.CustomValues.CurrentChantier != null && l_chkL0.CustomValues.CurrentChantier.IdChantier > 0)
                        {
                            foreach (TreeViewItem _childItem in _firstLevelItem.Items)
                            {
                                if (_childItem != null)
                                {
                                    CustomCheckboxItemTreeView l_chk = _childItem.Header as CustomCheckboxItemTreeView;
                                    if (l_chk != null && l_chk.CustomValues != null && l_chk.CustomValues.CurrentItem != null && l_chk.CustomValues.CurrentItem.IdItem > 0)
                                    {
                                        foreach (LienItemAccessoireChantierEtapeEvent lien in _lst)
                                        {
                                            // Both Chantier id and item id must match; a link
                                            // whose Chantier is not in the tree ticks nothing.
                                            if (lien.IdChantier == l_chkL0.CustomValues.CurrentChantier.IdChantier && lien.IdItem == l_chk.CustomValues.CurrentItem.IdItem)
                                            {
                                                l_chk.IsChecked = true;
                                                l_chkL0.IsChecked = true;

                                                #region Parcours des accessoires de cet element
                                                if (_childItem.Items != null && _childItem.Items.Count > 0)
                                                {


                                                    foreach (TreeViewItem _childAcc in _childItem.Items)
                                                    {

                                                        CustomCheckboxItemTreeView l_chkAcc = _childAcc.Header as CustomCheckboxItemTreeView;
                                                        if (l_chkAcc != null && l_chkAcc.CustomValues != null && l_chkAcc.CustomValues.CurrentAccessoire != null && l_chkAcc.CustomValues.CurrentAccessoire.idAcccessoire > 0 && lien.IdAccessoire == l_chkAcc.CustomValues.CurrentAccessoire.idAcccessoire)
                                                        {
                                                            l_chkAcc.IsChecked = true;
                                                        }

                                                    }
                                                }

                                                #endregion
                                            }
                                        }
                                    }

                                }
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Walks the children of the single root built by CreerTV_ItemAccessoire. The caller has
        /// already confirmed that the tree has items, so Items[0] exists.
        /// </summary>
        private void SetItemAccessoireAChecked(LienItemAccessoireChantierEventEtapeList _lst)
        {

            TreeViewItem _firstLevelItem = TV_Item.Items[0] as TreeViewItem;

            if (_firstLevelItem != null && _firstLevelItem.HasItems)
            {
                foreach (TreeViewItem _childItem in _firstLevelItem.Items)
                {
                    if (_childItem != null)
                    {
                        CustomCheckboxItemTreeView l_chk = _childItem.Header as CustomCheckboxItemTreeView;
                        if (l_chk != null && l_chk.CustomValues != null && l_chk.CustomValues.CurrentItem != null && l_chk.CustomValues.CurrentItem.IdItem > 0)
                        {
                            foreach (LienItemAccessoireChantierEtapeEvent lien in _lst)
                            {
                                // Matched on item id only; the links' IdChantier is not used in
                                // this tree shape.
                                if (lien.IdItem == l_chk.CustomValues.CurrentItem.IdItem)
                                {
                                    l_chk.IsChecked = true;

                                    #region Parcours des accessoires de cet element
                                    if (_childItem.Items != null && _childItem.Items.Count > 0)
                                    {
                                        foreach (TreeViewItem _childAcc in _childItem.Items)
                                        {
                                            CustomCheckboxItemTreeView l_chkAcc = _childAcc.Header as CustomCheckboxItemTreeView;
                                            if (l_chkAcc != null && l_chkAcc.CustomValues != null && l_chkAcc.CustomValues.CurrentAccessoire != null && l_chkAcc.CustomValues.CurrentAccessoire.idAcccessoire > 0 && lien.IdAccessoire == l_chkAcc.CustomValues.CurrentAccessoire.idAcccessoire)
                                            {
                                                l_chkAcc.IsChecked = true;
                                            }

                                        }
                                    }

                                    #endregion
                                }
                            }
                        }

                    }
                }
            }
        }


        /// <summary>
        /// Chooses the reader by tree shape. The worksite modes pass (false, true): a worksite
        /// ticked alone yields nothing, and an item ticked without accessories yields one row;
        /// ChantierAndItem has worksite roots like the three-level modes, only without accessories.
        /// For a mode not listed the result stays null, and the Get…CheckedInTV methods then
        /// return an empty list.
        /// </summary>
        public List<CustomNodeItemTreeViewValue> GetSelectedNode()
        {
            List<CustomNodeItemTreeViewValue> l_lstValueNodeSelected = null;
            if (this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.ItemOnly ||
            this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.AccessoireOnly ||
            this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.ChantierOnly ||
            this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.GroupeItemOnly)
            {
                l_lstValueNodeSelected = GetSelectedNode_1LevelNode();
            }
            else if (this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.ItemAndAccessoire)
            {
                l_lstValueNodeSelected = GetSelectedNode_2LevelNode();
            }
            else if (this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.ChantierAndItemAndAccessoire_WithItemQty)
            {
                // ChantierAndItem builds no accessory level, so through the (false, true) flags
                // each ticked item yields one row with no accessory.
                l_lstValueNodeSelected = GetSelectedNode_3LevelNode(false, true);
            }
            else if (this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.ChantierAndItemAndAccessoire ||
                     this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.ChantierAndItem)
            {
                l_lstValueNodeSelected = GetSelectedNode_3LevelNode(false, true);
            }
            return l_lstValueNodeSelected;
        }

        /// <summary>
        /// Retourne un objet list<CustomValue>
        /// </summary>
        private List<CustomNodeItemTreeViewValue> GetSelectedNode_1LevelNode()
        {
            // Reads only the children of the first root. A child header may be a checkbox or a
            // quantity grid. For a grid, the typed quantity is parsed back into CustomValues
            // before the tick is tested.
            List<CustomNodeItemTreeViewValue> l_lstValueNodeSelected = new List<CustomNodeItemTreeViewValue>();

            if (TV_Item.Items != null && TV_Item.HasItems)
            {
                TreeViewItem _itemFirstLevel = TV_Item.Items[0] as TreeViewItem;

                if (_itemFirstLevel != null && _itemFirstLevel.HasItems)
                {
                    foreach (TreeViewItem child in _itemFirstLevel.Items)
                    {
                        CustomCheckboxItemTreeView l_chkChild = child.Header as CustomCheckboxItemTreeView;

                        CustomGridQtyItemTreeView l_GridChild = null;

                        if (l_chkChild == null)
                        {
                            l_GridChild = child.Header as CustomGridQtyItemTreeView;
                            if (l_GridChild != null)
                            {
                                l_chkChild = l_GridChild.CustomChkNodeChild;

                                //UMAJ DE LA QTY
                                if (l_GridChild.Children.Count > 0)
                                {
                                    foreach (var item2 in l_GridChild.Children)
                                    {
                                        TextBox l_txtQty = item2 as TextBox;
                                        if (l_txtQty != null)
                                        {
                                            int l_qty = 0;
                                            // Empty or non-numeric text makes TryParse return
                                            // false and leaves 0, which then becomes 1. "5" gives
                                            // 5. "-2" is kept as -2, because only 0 is replaced.
                                            int.TryParse(l_txtQty.Text, out l_qty);
                                            if (l_qty == 0)
                                            {
                                                l_qty = 1;
                                            }
                                            l_chkChild.CustomValues.QtyItemLouer = l_qty;

                                        }
                                    }
                                }
                            }
                        }

                        if (l_chkChild != null && l_chkChild.CustomValues != null)
                        {
                            // IsChecked is a nullable bool; comparing with true skips both
                            // unticked and indeterminate boxes.
                            if (l_chkChild.IsChecked == true)
                            {
                                // A new value object is built from the checkbox's fields, so the
                                // list does not hold the tree's own CustomValues object.
                                l_lstValueNodeSelected.Add( new CustomNodeItemTreeViewValue()
                                {
                                    CurrentItem = l_chkChild.CustomValues.CurrentItem,
                                    CurrentAccessoire = l_chkChild.CustomValues.CurrentAccessoire,
                                    CurrentChantier = l_chkChild.CustomValues.CurrentChantier,
                                    CurrentItemGroupeType = l_chkChild.CustomValues.CurrentItemGroupeType,
                                    QtyItemLouer = l_chkChild.CustomValues.QtyItemLouer
                                });

                            }
                        }
                    }
                }
            }

            return l_lstValueNodeSelected;
        }

        /// <summary>
        /// Retourne un objet list<customValue>
        /// </summary>
        private List<CustomNodeItemTreeViewValue> GetSelectedNode_2LevelNode()
        {
            // Reads the root → item → accessory tree. A row is added only for a ticked accessory
            // under a ticked item. An item ticked with none of its accessories ticked, or with no
            // accessories, yields no row.
            List<CustomNodeItemTreeViewValue> l_lstValueNodeSelected = new List<CustomNodeItemTreeViewValue>();

            if (TV_Item.Items != null && TV_Item.HasItems)
            {
                TreeViewItem _itemFirstLevel = TV_Item.Items[0] as TreeViewItem;

                if (_itemFirstLevel != null && _itemFirstLevel.HasItems)
                {
                    foreach (TreeViewItem _child in _itemFirstLevel.Items)
                    {
                        if (_child.Items != null)
                        {
                            CustomCheckboxItemTreeView l_chkChild = _child.Header as CustomCheckboxItemTreeView;

                            CustomGridQtyItemTreeView l_GridChild = null;
                            if (l_chkChild == null)
                            {
                                l_GridChild = _child.Header as CustomGridQtyItemTreeView;
                                if (l_GridChild != null)
                                {
                                    l_chkChild = l_GridChild.CustomChkNodeChild;


                                    //UMAJ DE LA QTY
                                    if (l_GridChild.Children.Count > 0)
                                    {
                                        foreach (var item2 in l_GridChild.Children)
                                        {
                                            TextBox l_txtQty = item2 as TextBox;
                                            if (l_txtQty != null)
                                            {
                                                int l_qty = 0;
                                                int.TryParse(l_txtQty.Text, out l_qty);
                                                if (l_qty == 0)
                                                {
                                                    l_qty = 1;
                                                }
                                                l_chkChild.CustomValues.QtyItemLouer = l_qty;

                                            }
                                        }
                                    }
                                }
                            }

                            if (l_chkChild != null && l_chkChild.CustomValues != null)
                            {
                                // Children are examined only under ticked items; ticked
                                // accessories under an unticked item are ignored.
                                if (l_chkChild.IsChecked == true && _child.Items != null && _child.Items.Count > 0)
                                {
                                    foreach (TreeViewItem l_stpSecondLevel in _child.Items)
                                    {
                                        CustomCheckboxItemTreeView l_chkSecondLevel = l_stpSecondLevel.Header as CustomCheckboxItemTreeView;

                                        if (l_chkSecondLevel == null)
                                        {
                                            CustomGridQtyItemTreeView l_GridSecondLevel = l_stpSecondLevel.Header as CustomGridQtyItemTreeView;
                                            if (l_GridSecondLevel != null)
                                            {
                                                l_chkSecondLevel = l_GridSecondLevel.CustomChkNodeChild;

                                                //UMAJ DE LA QTY
                                                if (l_GridSecondLevel.Children.Count > 0)
                                                {
                                                    foreach (var item2 in l_GridSecondLevel.Children)
                                                    {
                                                        TextBox l_txtQty = item2 as TextBox;
                                                        if (l_txtQty != null)
                                                        {
                                                            int l_qty = 0;
                                                            int.TryParse(l_txtQty.Text, out l_qty);
                                                            if (l_qty==0) {
                                                                l_qty = 1;
                                                            }
                                                            l_chkSecondLevel.CustomValues.QtyItemLouer = l_qty;

                                                        }
                                                    }
                                                }
                                            }
                                        }

                                        if (l_chkSecondLevel != null && l_chkSecondLevel.CustomValues != null)
                                        {
                                            if (l_chkSecondLevel.IsChecked == true)
                                            {
                                                if (this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.ItemAndAccessoire)
                                                {
                                                    // The row takes its item, group and quantity from
                                                    // the item node and only the accessory from the
                                                    // child node. The Chantier stays null because this
                                                    // tree has no Chantier level.
                                                    l_lstValueNodeSelected.Add( new CustomNodeItemTreeViewValue()
                                                    {
                                                        CurrentItem = l_chkChild.CustomValues.CurrentItem,
                                                        CurrentAccessoire = l_chkSecondLevel.CustomValues.CurrentAccessoire,
                                                        CurrentChantier = null,
                                                        CurrentItemGroupeType = l_chkChild.CustomValues.CurrentItemGroupeType,
                                                        QtyItemLouer = l_chkChild.CustomValues.QtyItemLouer
                                                    });

                                                }
                                                else if (this.ModeAffichageItemTreeView == ModeAffichageItemTreeView.ChantierAndItem)
                                                {
                                                    l_lstValueNodeSelected.Add( new CustomNodeItemTreeViewValue()
                                                    {
                                                        CurrentItem = l_chkSecondLevel.CustomValues.CurrentItem,
                                                        CurrentAccessoire = null,
                                                        CurrentChantier = l_chkChild.CustomValues.CurrentChantier,
                                                        CurrentItemGroupeType = l_chkSecondLevel.CustomValues.CurrentItemGroupeType,
                                                        QtyItemLouer = l_chkSecondLevel.CustomValues.QtyItemLouer
                                                    });
                                                }
                                            }
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
            }
            return l_lstValueNodeSelected;
        }

        /// <summary>
        /// Walks Chantier → item → accessory, using two flags to decide when a shorter row stands
        /// in for missing deeper ticks. l_Lvl0Checked is set by a ticked Chantier and cleared by
        /// any ticked item under it. l_Lvl1Checked is set by a ticked item and cleared by any
        /// ticked accessory under it. Example with (false, true): Chantier 4 ticked, item 10 with
        /// accessory 2 ticked, and item 11 with nothing below ticked give rows (4,10,2) and
        /// (4,11,none). A Chantier ticked alone gives no row.
        /// </summary>
        private List<CustomNodeItemTreeViewValue> GetSelectedNode_3LevelNode(bool _GenereLienForNodeLevel_0_Seul, bool _GenereLienForNodeLevel_1_Seul)
        {
            List<CustomNodeItemTreeViewValue> l_lstValueNodeSelected = new List<CustomNodeItemTreeViewValue>();
            bool l_Lvl0Checked = false;
            bool l_Lvl1Checked = false;

            if (this.TV_Item.Items != null && TV_Item.HasItems)
            {
                foreach (TreeViewItem _firstLevelChantier in TV_Item.Items)
                {
                    if (_firstLevelChantier != null)
                    {
                        CustomCheckboxItemTreeView l_chkfirstLevelChantier = _firstLevelChantier.Header as CustomCheckboxItemTreeView;

                        CustomGridQtyItemTreeView l_Grid = null;
                        if (l_chkfirstLevelChantier == null)
                        {
                            l_Grid = _firstLevelChantier.Header as CustomGridQtyItemTreeView;
                            if (l_Grid != null)
                            {
                                l_chkfirstLevelChantier = l_Grid.CustomChkNodeChild;
                                //UMAJ DE LA QTY
                                if (l_Grid.Children.Count > 0)
                                {
                                    foreach (var item2 in l_Grid.Children)
                                    {
                                        TextBox l_txtQty = item2 as TextBox;
                                        if (l_txtQty != null)
                                        {
                                            // The same parse rule as elsewhere: text that is
                                            // unparsable, empty or "0" is stored as quantity 1.
                                            int l_qty = 0;
                                            int.TryParse(l_txtQty.Text, out l_qty);
                                            if (l_qty == 0)
                                            {
                                                l_qty = 1;
                                            }
                                            l_chkfirstLevelChantier.CustomValues.QtyItemLouer = l_qty;

                                        }
                                    }
                                }
                            }
                        }


                        if (l_chkfirstLevelChantier != null && l_chkfirstLevelChantier.CustomValues != null)
                        {
                            // Unticked Chantier roots are skipped with all their children. The
                            // propagation handler normally keeps a root ticked when any child is
                            // ticked.
                            if (l_chkfirstLevelChantier.IsChecked == true)
                            {
                                l_Lvl0Checked = true;
                                //A l'élément suivant

                                if (_firstLevelChantier.Items != null && _firstLevelChantier.Items.Count > 0)
                                {
                                    foreach (TreeViewItem _secondLevelItem in _firstLevelChantier.Items)
                                    {
                                        if (_secondLevelItem != null)
                                        {
                                            CustomCheckboxItemTreeView l_chkSecondLevelEquipment = _secondLevelItem.Header as CustomCheckboxItemTreeView;

                                            CustomGridQtyItemTreeView l_GridSecond = null;

                                            if (l_chkSecondLevelEquipment == null)
                                            {
                                                l_GridSecond = _secondLevelItem.Header as CustomGridQtyItemTreeView;
                                                if (l_GridSecond != null)
                                                {
                                                    l_chkSecondLevelEquipment = l_GridSecond.CustomChkNodeChild;


                                                    //UMAJ DE LA QTY
                                                    if (l_GridSecond.Children.Count > 0)
                                                    {
                                                        foreach (var item2 in l_GridSecond.Children)
                                                        {
                                                            TextBox l_txtQty = item2 as TextBox;
                                                            if (l_txtQty != null)
                                                            {
                                                                int l_qty = 0;
                                                                int.TryParse(l_txtQty.Text, out l_qty);
                                                                if (l_qty == 0)
                                                                {
                                                                    l_qty = 1;
                                                                }
                                                                l_chkSecondLevelEquipment.CustomValues.QtyItemLouer = l_qty;

                                                            }
                                                        }
                                                    }
                                                }
                                            }

                                            if (l_chkSecondLevelEquipment != null && l_chkSecondLevelEquipment.CustomValues != null)
                                            {
                                                if (l_chkSecondLevelEquipment.IsChecked == true)
                                                {
                                                    // A ticked item means this Chantier is covered by
                                                    // item rows, so the Chantier-only row is cancelled,
                                                    // and the item-only row is armed until an accessory
                                                    // row is found.
                                                    l_Lvl0Checked = false;
                                                    l_Lvl1Checked = true;
                                                    //A l'élément suivant

                                                    if (_secondLevelItem.Items != null && _secondLevelItem.Items.Count > 0)
                                                    {
                                                        foreach (TreeViewItem _thirdLevelItem in _secondLevelItem.Items)
                                                        {
                                                            if (_thirdLevelItem != null)
                                                            {
                                                                CustomCheckboxItemTreeView l_chkThirdLevel = _thirdLevelItem.Header as CustomCheckboxItemTreeView;
                                                                if (l_chkThirdLevel == null)
                                                                {
                                                                    CustomGridQtyItemTreeView l_GridThird = _thirdLevelItem.Header as CustomGridQtyItemTreeView;
                                                                    if (l_GridThird != null)
                                                                    {
                                                                        l_chkThirdLevel = l_GridThird.CustomChkNodeChild;
                                                                    }
                                                                }

                                                                if (l_chkThirdLevel != null && l_chkThirdLevel.CustomValues != null)
                                                                {
                                                                    if (l_chkThirdLevel.IsChecked == true)
                                                                    {
                                                                        l_Lvl1Checked = false;
                                                                        // The accessory row carries the item's quantity and
                                                                        // group, not any value from the accessory node.
                                                                        l_lstValueNodeSelected.Add( new CustomNodeItemTreeViewValue()
                                                                        {

                                                                            CurrentItem = l_chkSecondLevelEquipment.CustomValues.CurrentItem,
                                                                            CurrentAccessoire = l_chkThirdLevel.CustomValues.CurrentAccessoire,
                                                                            CurrentChantier = l_chkfirstLevelChantier.CustomValues.CurrentChantier,
                                                                            CurrentItemGroupeType = l_chkSecondLevelEquipment.CustomValues.CurrentItemGroupeType,
                                                                            QtyItemLouer = l_chkSecondLevelEquipment.CustomValues.QtyItemLouer
                                                                        });
                                                                    }
                                                                }
                                                            }
                                                        }
                                                    }

                                                    //Finalement le 24-08-2021 On peut sélectionner l'item sans les accessoires...
                                                    if (l_Lvl1Checked)
                                                    {
                                                        // Adds the item row with no accessory only when no
                                                        // accessory under this item was ticked, and only if
                                                        // the caller asked for level-1 rows.
                                                        if (_GenereLienForNodeLevel_1_Seul)
                                                        {
                                                            l_lstValueNodeSelected.Add( new CustomNodeItemTreeViewValue()
                                                            {
                                                                CurrentItem = l_chkSecondLevelEquipment.CustomValues.CurrentItem,
                                                                CurrentAccessoire = null,
                                                                CurrentChantier = l_chkfirstLevelChantier.CustomValues.CurrentChantier,
                                                                CurrentItemGroupeType = l_chkSecondLevelEquipment.CustomValues.CurrentItemGroupeType,
                                                                QtyItemLouer = l_chkSecondLevelEquipment.CustomValues.QtyItemLouer
                                                            });
                                                        }
                                                    }
                                                }
                                            }
                                        }
                                    }
                                }

                                //Finalement le 24-08-2021 On peut sélectionner le chantier seul
                                if (l_Lvl0Checked)
                                {
                                    // Adds a Chantier-only row with quantity 0 and group 0 when
                                    // the Chantier was ticked, no item under it was, and the
                                    // caller asked for level-0 rows.
                                    if (_GenereLienForNodeLevel_0_Seul)
                                    {
                                        l_lstValueNodeSelected.Add( new CustomNodeItemTreeViewValue()
                                        {
                                            CurrentItem = null,
                                            CurrentAccessoire = null,
                                            CurrentChantier = l_chkfirstLevelChantier.CustomValues.CurrentChantier,
                                            CurrentItemGroupeType = 0,
                                            QtyItemLouer = 0
                                        });
                                    }
                                }
                            }
                        }


                    }
                }
            }
            return l_lstValueNodeSelected;
        }



        /// <summary>
        /// Converts the selected values into Chantier/item/accessory/event link rows, writing 0 for
        /// any part that is missing or has a non-positive id. The quantity is copied only when an
        /// item is present. A row is kept when at least one of its four ids is non-zero.
        /// </summary>
        public LienItemAccessoireChantierEventEtapeList GetItemAccessoireChantierCheckedInTV()
        {
            List<CustomNodeItemTreeViewValue> l_lstValue = GetSelectedNode();


            LienItemAccessoireChantierEventEtapeList l_LstLien = new LienItemAccessoireChantierEventEtapeList();
            if (l_lstValue != null && l_lstValue.Count > 0)
            {
                foreach (CustomNodeItemTreeViewValue _CustomValue in l_lstValue)
                {
                    if (_CustomValue != null)
                    {
                        LienItemAccessoireChantierEtapeEvent l_lien = new LienItemAccessoireChantierEtapeEvent();

                        if (_CustomValue.CurrentItem != null && _CustomValue.CurrentItem.IdItem > 0)
                        {
                            l_lien.IdItem = _CustomValue.CurrentItem.IdItem;
                            l_lien.QtyItemLouerInEvt = _CustomValue.QtyItemLouer;
                        }
                        else
                        {
                            l_lien.IdItem = 0;
                        }

                        if (_CustomValue.CurrentChantier != null && _CustomValue.CurrentChantier.IdChantier > 0)
                        {
                            l_lien.IdChantier = _CustomValue.CurrentChantier.IdChantier;
                        }
                        else
                        {
                            l_lien.IdChantier = 0;
                        }

                        if (_CustomValue.CurrentAccessoire != null && _CustomValue.CurrentAccessoire.idAcccessoire > 0)
                        {
                            l_lien.IdAccessoire = _CustomValue.CurrentAccessoire.idAcccessoire;
                        }
                        else
                        {
                            l_lien.IdAccessoire = 0;
                        }

                        // The same event id is written on every row; with no current event it is
                        // 0.
                        if (m_CurrentEvt != null && m_CurrentEvt.IdEvenement > 0)
                        {
                            l_lien.IdEvenement = m_CurrentEvt.IdEvenement;
                        }
                        else
                        {
                            l_lien.IdEvenement = 0;
                        }
                        //Inscription obligatoire dans la base
                        if (l_lien.IdItem != 0 || l_lien.IdChantier != 0 || l_lien.IdAccessoire != 0 || l_lien.IdEvenement != 0)
                        {
                            l_LstLien.Add(l_lien);
                        }

                    }
                }
            }
            return l_LstLien;
        }




        /// <summary>
        /// Keeps only values that carry a positive item id and turns each into an item/accessory
        /// link, without quantity or Chantier. The same item and accessory ticked under two
        /// Chantiers therefore gives two equal links.
        /// </summary>
        public LienItemAccessoireList GetItemAccessoireCheckedInTV()
        {
            List<CustomNodeItemTreeViewValue> l_lstValue = GetSelectedNode();

            LienItemAccessoireList l_LstLien = new LienItemAccessoireList();
            if (l_lstValue != null && l_lstValue.Count > 0)
            {
                foreach (CustomNodeItemTreeViewValue _CustomValue in l_lstValue)
                {
                    if (_CustomValue != null)
                    {
                        if (_CustomValue.CurrentItem != null && _CustomValue.CurrentItem.IdItem > 0)
                        {
                            LienItemAccessoire lien = new LienItemAccessoire();
                            lien.IdItem = _CustomValue.CurrentItem.IdItem;

                            if (_CustomValue.CurrentAccessoire != null && _CustomValue.CurrentAccessoire.idAcccessoire > 0)
                            {
                                lien.IdAccessoire = _CustomValue.CurrentAccessoire.idAcccessoire;
                            }
                            else
                            {
                                lien.IdAccessoire = 0;
                            }
                            l_LstLien.Add(lien);
                        }

                    }
                }
            }
            return l_LstLien;
        }

        /// <summary>
        /// Same as GetItemAccessoireCheckedInTV, except that each link also carries the quantity
        /// read from the tree.
        /// </summary>
        public LienItemAccessoireList GetItemAccessoireCheckedInTV_WithQty()
        {
            List<CustomNodeItemTreeViewValue> l_lstValue = GetSelectedNode();

            LienItemAccessoireList l_LstLien = new LienItemAccessoireList();
            if (l_lstValue != null && l_lstValue.Count > 0)
            {
                foreach (CustomNodeItemTreeViewValue _CustomValue in l_lstValue)
                {
                    if (_CustomValue != null)
                    {
                        if (_CustomValue.CurrentItem != null && _CustomValue.CurrentItem.IdItem > 0)
                        {
                            LienItemAccessoire lien = new LienItemAccessoire();
                            lien.IdItem = _CustomValue.CurrentItem.IdItem;
                            lien.QtyItem = _CustomValue.QtyItemLouer;

                            if (_CustomValue.CurrentAccessoire != null && _CustomValue.CurrentAccessoire.idAcccessoire > 0)
                            {
                                lien.IdAccessoire = _CustomValue.CurrentAccessoire.idAcccessoire;
                            }
                            else
                            {
                                lien.IdAccessoire = 0;
                            }
                            l_LstLien.Add(lien);
                        }

                    }
                }
            }
            return l_LstLien;
        }


        /// <summary>
        /// Unticks every checkbox down to four levels deep. For each quantity grid, QtyItemLouer is
        /// reset to 1 and its box shows "1" before the box is unticked. On nodes that have the
        /// propagation handler, each untick also unticks the node's descendants and raises
        /// TVIsClicked, so one call can raise that event many times.
        /// </summary>
        public void UnCheckAllNode()
        {
            if (TV_Item.Items != null && TV_Item.Items.Count > 0)
            {
                foreach (TreeViewItem _firstLevelChantier in TV_Item.Items)
                {
                    if (_firstLevelChantier != null)
                    {
                        CustomCheckboxItemTreeView l_chkfirstLevelChantier = _firstLevelChantier.Header as CustomCheckboxItemTreeView;
                        CustomGridQtyItemTreeView l_Grid = null;
                        if (l_chkfirstLevelChantier == null)
                        {
                             l_Grid = _firstLevelChantier.Header as CustomGridQtyItemTreeView;
                            if (l_Grid != null)
                            {
                                l_chkfirstLevelChantier = l_Grid.CustomChkNodeChild;
                                // The quantity is reset before unticking, so a grid left unticked
                                // always shows "1" rather than an older entry.
                                l_chkfirstLevelChantier.CustomValues.QtyItemLouer = 1;
                                foreach (var item2 in l_Grid.Children)
                                {
                                    TextBox l_txtQty = item2 as TextBox;
                                    if (l_txtQty != null)
                                    {
                                        l_txtQty.Text = l_chkfirstLevelChantier.CustomValues.QtyItemLouer.ToString();
                                    }
                                }
                            }
                        }
                        if (l_chkfirstLevelChantier != null)
                        {
                            l_chkfirstLevelChantier.IsChecked = false;
                        }

                        if (_firstLevelChantier.HasItems)
                        {
                            foreach (TreeViewItem _secondLevelItem in _firstLevelChantier.Items)
                            {
                                if (_secondLevelItem != null)
                                {
                                    CustomCheckboxItemTreeView l_chkSecondLevelEquipment = _secondLevelItem.Header as CustomCheckboxItemTreeView;

                                    if (l_chkSecondLevelEquipment == null)
                                    {
                                        CustomGridQtyItemTreeView l_Grid2 = _secondLevelItem.Header as CustomGridQtyItemTreeView;
                                        if (l_Grid2 != null)
                                        {
                                            l_chkSecondLevelEquipment = l_Grid2.CustomChkNodeChild;
                                            l_chkSecondLevelEquipment.CustomValues.QtyItemLouer = 1;
                                            foreach (var item2 in l_Grid2.Children)
                                            {
                                                TextBox l_txtQty = item2 as TextBox;
                                                if (l_txtQty != null)
                                                {
                                                    l_txtQty.Text = l_chkSecondLevelEquipment.CustomValues.QtyItemLouer.ToString();
                                                }
                                            }
                                        }
                                    }
                                    if (l_chkSecondLevelEquipment != null)
                                    {
                                        l_chkSecondLevelEquipment.IsChecked = false;
                                    }


                                    if (_secondLevelItem.HasItems)
                                    {
                                        foreach (TreeViewItem _thirdLevelItem in _secondLevelItem.Items)
                                        {
                                            if (_thirdLevelItem != null)
                                            {
                                                CustomCheckboxItemTreeView l_chkThirdLevel = _thirdLevelItem.Header as CustomCheckboxItemTreeView;
                                                if (l_chkThirdLevel == null)
                                                {
                                                    CustomGridQtyItemTreeView l_Grid2 = _thirdLevelItem.Header as CustomGridQtyItemTreeView;
                                                    if (l_Grid2 != null)
                                                    {
                                                        l_chkThirdLevel = l_Grid2.CustomChkNodeChild;
                                                        l_chkThirdLevel.CustomValues.QtyItemLouer = 1;
                                                        foreach (var item2 in l_Grid2.Children)
                                                        {
                                                            TextBox l_txtQty = item2 as TextBox;
                                                            if (l_txtQty != null)
                                                            {
                                                                l_txtQty.Text = l_chkThirdLevel.CustomValues.QtyItemLouer.ToString();
                                                            }
                                                        }
                                                    }
                                                }
                                                if (l_chkThirdLevel != null)
                                                {
                                                    l_chkThirdLevel.IsChecked = false;
                                                }

                                                if (_thirdLevelItem.HasItems)
                                                {
                                                    foreach (TreeViewItem _fourthLevelItem in _thirdLevelItem.Items)
                                                    {
                                                        if (_fourthLevelItem != null)
                                                        {
                                                            CustomCheckboxItemTreeView l_chkFourthLevel = _fourthLevelItem.Header as CustomCheckboxItemTreeView;
                                                            if (l_chkFourthLevel == null)
                                                            {
                                                                CustomGridQtyItemTreeView l_Grid3 = _fourthLevelItem.Header as CustomGridQtyItemTreeView;
                                                                if (l_Grid3 != null)
                                                                {
                                                                    l_chkFourthLevel = l_Grid3.CustomChkNodeChild;
                                                                    l_chkFourthLevel.CustomValues.QtyItemLouer = 1;
                                                                    foreach (var item2 in l_Grid3.Children)
                                                                    {
                                                                        TextBox l_txtQty = item2 as TextBox;
                                                                        if (l_txtQty != null)
                                                                        {
                                                                            l_txtQty.Text = l_chkFourthLevel.CustomValues.QtyItemLouer.ToString();
                                                                        }
                                                                    }
                                                                }
                                                            }
                                                            if (l_chkFourthLevel != null)
                                                            {
                                                                l_chkFourthLevel.IsChecked = false;
                                                            }
                                                        }
                                                    }
                                                }
                                            }
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
            }
        }
        #endregion

        /// <summary>
        /// Raised at the end of every CheckBox_CheckedChanged, including changes made by code such
        /// as the Set… methods, UnCheckAllNode and the cascade itself. Only the Chantier trees wire
        /// that handler, so the other trees never raise it.
        /// </summary>
        public event EventHandler TVIsClicked;
        #region Event local
        /// <summary>
        /// Finds the TreeViewItem that owns the checkbox, climbing through a quantity grid when
        /// there is one. A tick then ticks the parent and grandparent node checkboxes; an untick
        /// unticks the children and grandchildren. Each IsChecked change fires this handler again
        /// for that node, but a dependency property notifies only when its value actually changes,
        /// so the cascade stops at nodes already in the target state. For example, ticking
        /// accessory 2 ticks its item and its Chantier; unticking a Chantier unticks its items and
        /// their accessories.
        /// </summary>
        private void CheckBox_CheckedChanged(object sender, RoutedEventArgs e)
        {
            TreeViewItem _treeItemL2 = null;
            TreeViewItem _treeItemL1 = null;
            TreeViewItem _treeItemL0 = null;

            CustomCheckboxItemTreeView _CustomchkItemL2 = null;
            CustomCheckboxItemTreeView _CustomchkItemL1 = null;
            CustomGridQtyItemTreeView _CustomGridItemL1 = null;
            CustomGridQtyItemTreeView _CustomGridItemL0 = null;

            TreeViewItem _treeItemL2chil = null;
            TreeViewItem _treeItemL1child = null;
            CustomCheckboxItemTreeView _CustomchkItemL2child = null;
            CustomCheckboxItemTreeView _CustomchkItemL1child = null;
            CustomGridQtyItemTreeView _CustomGridItemL2child = null;
            CustomGridQtyItemTreeView _CustomGridItemL1child = null;

            CustomCheckboxItemTreeView _CustomchkItem = sender as CustomCheckboxItemTreeView;

            if (_CustomchkItem != null)
            {
                // A plain checkbox header has the TreeViewItem as its Parent. A checkbox inside a
                // quantity grid has the grid as its Parent, and the grid's Parent is the
                // TreeViewItem.
                _treeItemL2 = _CustomchkItem.Parent as TreeViewItem;
                if (_treeItemL2 == null)
                {
                    CustomGridQtyItemTreeView l_Grid = _CustomchkItem.Parent as CustomGridQtyItemTreeView;
                    if (l_Grid != null)
                    {
                        _treeItemL2 = l_Grid.Parent as TreeViewItem;
                    }
                }

                if (_treeItemL2 != null)
                {

                    if (_CustomchkItem.IsChecked == true)
                    {
                        // A nested TreeViewItem's Parent is the TreeViewItem that holds it. For a
                        // root, the Parent is the TreeView itself, so the cast gives null and the
                        // upward walk stops.
                        _treeItemL1 = _treeItemL2.Parent as TreeViewItem;
                        if (_treeItemL1 != null)
                        {
                            _CustomchkItemL2 = _treeItemL1.Header as CustomCheckboxItemTreeView;
                            if (_CustomchkItemL2 == null)
                            {
                                _CustomGridItemL1 = _treeItemL1.Header as CustomGridQtyItemTreeView;
                                if (_CustomGridItemL1 != null)
                                {
                                    _CustomchkItemL2 = _CustomGridItemL1.CustomChkNodeChild;
                                }
                            }

                            if (_CustomchkItemL2 != null)
                            {
                                _CustomchkItemL2.IsChecked = true;
                                _treeItemL0 = _treeItemL1.Parent as TreeViewItem;
                                if (_treeItemL0 != null)
                                {
                                    _CustomchkItemL1 = _treeItemL0.Header as CustomCheckboxItemTreeView;
                                    if (_CustomchkItemL1 == null)
                                    {
                                        _CustomGridItemL0 = _treeItemL0.Header as CustomGridQtyItemTreeView;
                                        if (_CustomGridItemL0 != null)
                                        {
                                            _CustomchkItemL1 = _CustomGridItemL0.CustomChkNodeChild;
                                        }
                                    }

                                    if (_CustomchkItemL1 != null)
                                    {
                                        if (_CustomchkItemL2.IsChecked == true)
                                        {
                                            _CustomchkItemL1.IsChecked = true;
                                        }
                                    }
                                }
                            }
                        }

                    }

                    // Evaluated after the tick branch. Only an untick sends the walk downward, two
                    // levels below the node.
                    if (_CustomchkItem.IsChecked == false)
                    {
                        if (_treeItemL2.HasItems && _treeItemL2.Items.Count > 0)
                        {
                            foreach (var item in _treeItemL2.Items)
                            {
                                _treeItemL2chil = item as TreeViewItem;
                                if (_treeItemL2chil != null)
                                {
                                    _CustomchkItemL2child = _treeItemL2chil.Header as CustomCheckboxItemTreeView;
                                    if (_CustomchkItemL2child == null)
                                    {
                                        _CustomGridItemL2child = _treeItemL2chil.Header as CustomGridQtyItemTreeView;
                                        if (_CustomGridItemL2child != null)
                                        {
                                            _CustomchkItemL2child = _CustomGridItemL2child.CustomChkNodeChild;
                                        }
                                    }
                                    if (_CustomchkItemL2child  != null)
                                    {
                                        _CustomchkItemL2child.IsChecked = false;
                                    }

                                    if (_treeItemL2chil.HasItems && _treeItemL2chil.Items.Count > 0)
                                    {
                                        foreach (var item2 in _treeItemL2chil.Items)
                                        {
                                            _treeItemL1child = item2 as TreeViewItem;
                                            if (_treeItemL2chil != null)
                                            {
                                                _CustomchkItemL1child = _treeItemL1child.Header as CustomCheckboxItemTreeView;
                                                if (_CustomchkItemL1child == null)
                                                {
                                                    _CustomGridItemL1child = _treeItemL1child.Header as CustomGridQtyItemTreeView;
                                                    if (_CustomGridItemL1child != null)
                                                    {
                                                        _CustomchkItemL1child = _CustomGridItemL1child.CustomChkNodeChild;
                                                    }
                                                }
                                                if (_CustomchkItemL1child != null)
                                                {
                                                    _CustomchkItemL1child.IsChecked = false;
                                                }
                                            }

                                        }
                                    }
                                }
                            }
                        }
                    }
                }
            }
            // Raised after either branch, and also when the sender is not one of the custom
            // checkboxes.
            TVIsClicked?.Invoke(this, EventArgs.Empty);
        }
        #endregion
    }
}
