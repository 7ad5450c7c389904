/*
 * Works as a picker of attribute groups (ObjetAttributGroupe) built on the combo box Cbo, and can
 * be hosted through IContainable. A list comes either from the attribute service (the
 * parameterless ShowObjetAttributGroupes) or from the caller. In both cases it passes through
 * AddElementAucun, which may put an "Aucun" entry at index 0, and then becomes the combo's
 * ItemsSource. Loading, clearing and selection by id all share the list field, so a list must be
 * shown before SelectObjetAttributGroupeById is called. Each selection change is passed on to
 * subscribers through GroupeAttributSelected.
 */
namespace galrarix.soltetia.UiLib 
{
    using galrarix.soltetia.CoreStd;
    using galrarix.soltetia.ServiceStd;
    using System;
    using System.Text;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Controls.Primitives;

    public partial class CboGroupeObjetAttribut : UserControl, IContainable
    {
        #region Variables Locales
        private ParametrageGeneral m_AppContext;
        /// <summary>
        /// AddElementAucun reads this on each list load, so changing it only affects lists shown
        /// afterwards.
        /// </summary>
        private bool m_ShowElementAucun = true; //Valeur par défaut

        /// <summary>
        /// This is the same list object bound as Cbo.ItemsSource, so clearing or inserting into it
        /// in place changes what the combo holds.
        /// </summary>
        private ObjetAttributGroupeList m_ObjetAttributGroupes;
        private ObjetAttributGroupe m_SelectedObjetAttributGroupe;

        private ErrorHelper m_ErrorHelper;
        #endregion

        #region Constructeur
        public CboGroupeObjetAttribut()
        {
            InitializeComponent();
        }
        #endregion

        #region Propriétés
        public ParametrageGeneral AppContext
        {
            get 
            {
                return m_AppContext;
            }
            set
            {
                m_AppContext = value;
            }
        }

        public ObjetAttributGroupeList ObjetAttributGroupes
        {
            get { return m_ObjetAttributGroupes; }
            set { m_ObjetAttributGroupes = value; }
        }

        public ErrorHelper ErrorHelper
        {
            get 
            { 
                return m_ErrorHelper; 
            }
            set 
            { 
                m_ErrorHelper = value; 
            }
        }
        #endregion

        #region Méthodes iContainable
        /// <summary>
        /// Builds a new ContainableProperties on every read, giving the host a title and a
        /// background colour, with NoAcceptBouton set to true.
        /// </summary>
        ContainableProperties IContainable.Properties
        {
            get
            {
                return new ContainableProperties {
                    Title ="Groupe d'attibut Objet",
                    BackColor = System.Drawing.Color.AliceBlue,
                    NoAcceptBouton = true
                };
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

        public void Performload()
        {
            
        }
        #endregion

        #region methodes de validation
        public bool CheckValues()
        {
            bool valid = true;

            System.Text.StringBuilder sb_Messages = new System.Text.StringBuilder("Certains champs contiennent des erreurs :" + System.Environment.NewLine + System.Environment.NewLine); 

            if (!valid)
            {
                System.Windows.MessageBox.Show(sb_Messages.ToString());
            }
            return valid;
        }
        #endregion

        #region Evenements
        /// <summary>
        /// Raised after every selection change. The EventArgs is an EventSimpleIntegerEventArgs
        /// holding Cbo.SelectedIndex, so handlers must cast e to read it. The index counts the
        /// "Aucun" entry when it is shown, which puts the first real group at 1, and it is -1 when
        /// nothing is selected.
        /// </summary>
        public event System.EventHandler GroupeAttributSelected;
        private void Cbo_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            this.m_SelectedObjetAttributGroupe = (ObjetAttributGroupe )this.Cbo.SelectedItem;

            GroupeAttributSelected?.Invoke(this, new galrarix.soltetia.CoreStd.EventSimpleIntegerEventArgs(Cbo.SelectedIndex));
        }
        #endregion

        #region Comportements Liste
        public bool ShowElementAucun
        {
            get { return m_ShowElementAucun; }
            set { m_ShowElementAucun = value; }
        }

        /// <summary>
        /// Changes the list passed in rather than a copy. The placeholder is a new
        /// ObjetAttributGroupe with only Libelle set. Each call inserts another one, so showing the
        /// same list twice with ShowElementAucun true leaves two "Aucun" entries.
        /// </summary>
        private void AddElementAucun(ObjetAttributGroupeList lst)
        {
            if (m_ShowElementAucun) 
            {
                ObjetAttributGroupe obj = new ObjetAttributGroupe();
                obj.Libelle = "Aucun";

                lst.Insert(0, obj);
            }
        }
        #endregion

        #region publics methods
        public void ShowObjetAttributGroupes() 
        {
            // Replaces the field with a new list from the service; the overload then binds that
            // same list and adds the placeholder.
            m_ObjetAttributGroupes = ServiceFactory.CreateServiceObjetAttribut().GetGroupeAttributList();

            ShowObjetAttributGroupes(m_ObjetAttributGroupes);
        }

        public void ShowObjetAttributGroupes(ObjetAttributGroupeList lst)
        {
            // A null list is replaced by an empty one, so the combo is bound to an empty list
            // (plus the placeholder if enabled) rather than to null.
            if (lst == null)
                lst = new ObjetAttributGroupeList();
            
            m_ObjetAttributGroupes = lst;
            AddElementAucun(m_ObjetAttributGroupes);
            Cbo.ItemsSource = m_ObjetAttributGroupes;
        }

        public void ClearListFactures()
        {
            // Empties the bound list in place. The ItemsSource reference itself does not change,
            // so Refresh rebuilds the combo's view to show the removal.
            if (m_ObjetAttributGroupes != null)
                m_ObjetAttributGroupes.Clear();

            if (Cbo.Items != null)
                Cbo.Items.Refresh();
        }

        /// <summary>
        /// Linear search that selects the first group whose IdGroupe equals _id; if none matches,
        /// the current selection stays as it is. A list must already be loaded, because foreach
        /// over a null field throws NullReferenceException.
        /// </summary>
        public void SelectObjetAttributGroupeById(Int32 _id)
        {
            foreach (ObjetAttributGroupe item in m_ObjetAttributGroupes) 
            {
                if (_id == item.IdGroupe) 
                {
                    Cbo.SelectedItem = item;
                    return;
                }
            }
        }

        /// <summary>
        /// Reads Cbo.SelectedItem directly, so it can return the "Aucun" placeholder.
        /// </summary>
        public ObjetAttributGroupe SelectedObjetAttributGroupe 
        {
            get { return (ObjetAttributGroupe)Cbo.SelectedItem; }
            set { Cbo.SelectedItem = value; }
        }
        

        /// <summary>
        /// Index 0 is the "Aucun" entry when ShowElementAucun is true, otherwise it is the first
        /// real group.
        /// </summary>
        public void SelectFirst() 
        {
            if (Cbo.Items != null) 
            {
                Cbo.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// If something was selected, this also raises GroupeAttributSelected with index -1.
        /// </summary>
        public void Unselect()
        {
            Cbo.SelectedIndex = -1;
        }
        #endregion
    }
}
