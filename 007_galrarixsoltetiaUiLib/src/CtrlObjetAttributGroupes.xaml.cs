/*
 * Shows the object attribute groups in a data grid and lets the user add, edit, delete and rename
 * them through the attribute service, with every change gated by the CanUpdateItem right.
 * ShowObjetAttributGroupe must run first: it fetches the groups, wraps them in an observable
 * collection and binds that to the grid. Add and edit open the single-group editor in a modal
 * WpfContainer and save only when its DialogResult is true, while inline cell edits of the label
 * or description are saved as soon as they are committed. The handlers share
 * m_CurrentObjetAttributGroupe as the working item, and AppContext must be set before any of them,
 * because it is what the rights check receives.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.ServiceStd;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;

namespace galrarix.soltetia.UiLib
{
    /// <summary>
    /// Logique d'interaction pour CtrlObjetAttributGroupes.xaml
    /// </summary>
    public partial class CtrlObjetAttributGroupes : UserControl, IContainable
    {
        /// <summary>
        /// Items source of the grid. LoadGroupes creates a new one on each call, so add and delete
        /// work on the live grid only after ShowObjetAttributGroupe has bound it.
        /// </summary>
        ObservableCollection<ObjetAttributGroupe> m_ObservableCollectionGroupes;
        UtilisateurDroitHelper m_UserDroitHelper;
        /// <summary>
        /// Service result kept alongside its observable copy; a null result from the service is
        /// replaced by an empty list.
        /// </summary>
        ObjetAttributGroupeList m_lstAllGroupe;
        IObjetAttributService m_SvcObjetAttribut;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        ParametrageGeneral m_AppContext;
        /// <summary>
        /// Working item shared by every handler: it is set from the selection, by the button
        /// handlers and by cell edits, and the add handler clears it afterwards.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        ObjetAttributGroupe m_CurrentObjetAttributGroupe;
        /// <summary>
        /// Only the service and the rights helper are created here; nothing is loaded until
        /// ShowObjetAttributGroupe is called.
        /// </summary>
        public CtrlObjetAttributGroupes()
        {
            InitializeComponent();
            m_SvcObjetAttribut = ServiceFactory.CreateServiceObjetAttribut();
            m_UserDroitHelper = new UtilisateurDroitHelper();
        }
        /// <summary>
        /// Host window settings, built anew on each read: fixed title, light blue background, no
        /// accept button, close button shown.
        /// </summary>
        ContainableProperties IContainable.Properties
        {
            get
            {
                ContainableProperties prop = new ContainableProperties()
                {
                    Title = "Groupes de caractéristiques d'objet... ",
                    BackColor = System.Drawing.Color.AliceBlue,
                    NoAcceptBouton = true,
                    AffichageBoutonFermer = true
                };
                return prop;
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
        /// The result is that of CheckValues, which returns true unconditionally, so OK is never
        /// refused.
        /// </summary>
        bool IContainable.PerformOK()
        {
            if (CheckValues())
                return true;
            else
                return false;
        }
        /// <summary>
        /// Closing is never blocked.
        /// </summary>
        bool IContainable.PerformClosing()
        {
            return true;
        }
        public bool CheckValues()
        {
            return true;
        }
        public ParametrageGeneral AppContext { get => m_AppContext; set => m_AppContext = value; }
        public ObjetAttributGroupe CurrentObjetAttributGroupe { get => m_CurrentObjetAttributGroupe; set => m_CurrentObjetAttributGroupe = value; }
        /// <summary>
        /// Empty; the loading is done by ShowObjetAttributGroupe instead.
        /// </summary>
        public void PerformLoad()
        {
        }
        public void LoadGroupes()
        {
            // A null list from the service is turned into an empty one below, so the observable
            // collection is never null after this method.
            m_lstAllGroupe = m_SvcObjetAttribut.GetGroupeAttributList();
            if (m_lstAllGroupe == null)
                m_lstAllGroupe = new ObjetAttributGroupeList();
            m_ObservableCollectionGroupes = new ObservableCollection<ObjetAttributGroupe>(m_lstAllGroupe);
        }
        /// <summary>
        /// Reloads from the service and rebinds, discarding any in-memory changes; the edit handler
        /// also calls it to resync after a failed save.
        /// </summary>
        public void ShowObjetAttributGroupe()
        {
            LoadGroupes();
            dataGrid1.ItemsSource = m_ObservableCollectionGroupes;
        }
        /// <summary>
        /// Opens the editor with no current group. If the dialog result is null or false nothing is
        /// saved; if it is true the form values are pulled into the editor's group, inserted, and
        /// then shown in the grid.
        /// </summary>
        private void btnAdd_Click(object sender, RoutedEventArgs e)
        {
            if (m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanUpdateItem, m_AppContext))
            {
                try
                {
                    CtrlObjetAttributGroupe ctrl = new CtrlObjetAttributGroupe();
                    ctrl.AppContext = m_AppContext;
                    ctrl.Performload();
                    WpfContainer wdw = new WpfContainer(ctrl);
                    wdw.ShowDialog();
                    if (wdw.DialogResult != null)
                    {
                        if (wdw.DialogResult.Value)
                        {
                            //ok
                            ctrl.UpdateObjetAttributGroupe();
                            m_CurrentObjetAttributGroupe = ctrl.CurrentObjetAttributGroupe;
                            // The id returned by the insert is stored before the item joins the
                            // grid; edit and delete ignore rows whose IdGroupe is not above zero.
                            m_CurrentObjetAttributGroupe.IdGroupe = m_SvcObjetAttribut.InsertGroupeAttribut(ctrl.CurrentObjetAttributGroupe);
                            m_ObservableCollectionGroupes.Add(m_CurrentObjetAttributGroupe);
                        }
                    }
                }
                catch (Exception ex)
                {
                    MessageBox.Show("Erreur lors de lacréation de l'élément :" + ex.Message);
                }
                // Cleared whether the add succeeded, failed or was cancelled.
                m_CurrentObjetAttributGroupe = null;
            }
            else
            {
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanUpdateItem));
            }
        }
        /// <summary>
        /// Works on the selected row. Rows with IdGroupe of zero or less are skipped silently, and
        /// a missing selection gets a message.
        /// </summary>
        private void btnEdit_Click(object sender, RoutedEventArgs e)
        {
            if (m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanUpdateItem, m_AppContext))
            {
                if (dataGrid1.SelectedItem != null)
                {
                    m_CurrentObjetAttributGroupe = (ObjetAttributGroupe)dataGrid1.SelectedItem;
                    if (m_CurrentObjetAttributGroupe != null)
                    {
                        if (m_CurrentObjetAttributGroupe.IdGroupe > 0)
                        {
                            try
                            {
                                CtrlObjetAttributGroupe ctrl = new CtrlObjetAttributGroupe();
                                // The group and context are assigned before Performload, and
                                // ShowGroupeObjetAttribut is called after it, all before the
                                // dialog opens.
                                ctrl.CurrentObjetAttributGroupe = m_CurrentObjetAttributGroupe;
                                ctrl.AppContext = m_AppContext;
                                ctrl.Performload();
                                ctrl.ShowGroupeObjetAttribut();
                                WpfContainer wdw = new WpfContainer(ctrl);
                                wdw.ShowDialog();
                                if (wdw.DialogResult != null)
                                {
                                    if (wdw.DialogResult.Value)
                                    {
                                        //ok
                                        ctrl.UpdateObjetAttributGroupe();
                                        m_CurrentObjetAttributGroupe = ctrl.CurrentObjetAttributGroupe;
                                        try
                                        {
                                            m_SvcObjetAttribut.UpdateGroupeAttribut(m_CurrentObjetAttributGroupe);
                                        }
                                        catch
                                        {
                                            // The bound item already holds the dialog values; reload so the grid matches the store.
                                            ShowObjetAttributGroupe();
                                            // Rethrown after the reload so the outer catch shows
                                            // the error; the grid then already reflects the stored
                                            // data.
                                            throw;
                                        }
                                        // Redraws the existing rows so the edited values on the
                                        // same item become visible.
                                        dataGrid1.Items.Refresh();
                                    }
                                }
                            }
                            catch (Exception ex)
                            {
                                MessageBox.Show("Erreur lors de la mise à jour de l'élément :" + ex.Message);
                            }
                        }
                    }
                }
                else
                {
                    MessageBox.Show("Aucun groupe sélectionné");
                }
            }
            else
            {
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanUpdateItem));
            }
        }

        /// <summary>
        /// Deletes the selected group after confirmation. The group whose id equals the Standard
        /// enum value is refused with a message, and rows with IdGroupe of zero or less are
        /// ignored.
        /// </summary>
        private void btnDelete_Click(object sender, RoutedEventArgs e)
        {
            if (m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanUpdateItem, m_AppContext))
            {
                if (dataGrid1.SelectedItem != null)
                {
                    m_CurrentObjetAttributGroupe = (ObjetAttributGroupe)dataGrid1.SelectedItem;
                    if (m_CurrentObjetAttributGroupe != null)
                    {
                        if (m_CurrentObjetAttributGroupe.IdGroupe > 0)
                        {
                            try
                            {
                                if (m_CurrentObjetAttributGroupe.IdGroupe == (int)ObjetAttributGroupeEnum.Standard)
                                {
                                    MessageBox.Show("Il n'est pas possible de supprimer le groupe " + m_CurrentObjetAttributGroupe.Libelle);
                                }
                                else if (System.Windows.Forms.MessageBox.Show("Etes-vous certain de vouloir supprimer le groupe " + m_CurrentObjetAttributGroupe.Libelle + "(tous les attributs de ce groupe qui ont dejà été affectés à un élément louable seront placés dans la catégorie \"Général\") ?",
                                    "Suppression groupe attribut",
                        System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) == System.Windows.Forms.DialogResult.Yes)
                                {
                                    // The service delete runs first, so if it throws, the row
                                    // stays in the grid and only the error is shown.
                                    m_SvcObjetAttribut.DeleteGroupeAttribut(m_CurrentObjetAttributGroupe);
                                    m_ObservableCollectionGroupes.Remove(m_CurrentObjetAttributGroupe);
                                    MessageBox.Show("Suppression effectuée avec succès");
                                }
                            }
                            catch (Exception ex)
                            {
                                // Unlike the other handlers, the full exception text including its
                                // stack is shown, not only the message.
                                MessageBox.Show("Erreur lors de la suppression de l'élément, code erreur : " + ex.ToString());
                            }
                        }
                    }
                }
                else
                {
                    MessageBox.Show("Aucun groupe sélectionné");
                }
            }
            else
            {
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanUpdateItem));
            }
        }
        /// <summary>
        /// Only a non-null selection updates the working item, so clearing the selection leaves the
        /// previous item set; a selected item of another type yields null.
        /// </summary>
        private void dataGridAttributs_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            DataGrid dg = sender as DataGrid;
            if (dg != null)
            {
                if (dg.SelectedItem != null)
                {
                    m_CurrentObjetAttributGroupe = dg.SelectedItem as ObjetAttributGroupe;
                }
            }
        }

        /// <summary>
        /// Stops a cell from entering edit mode without the right, so the CellEditEnding handler
        /// normally sees only authorised edits.
        /// </summary>
        private void DataGrid1_BeginningEdit(object sender, DataGridBeginningEditEventArgs e)
        {
            if (!m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanUpdateItem, m_AppContext))
            {
                e.Cancel = true;
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanUpdateItem));
            }
        }

        /// <summary>
        /// Only committed edits are handled; cancelled ones return early. Columns are matched by
        /// display index, and the value is read from the editing TextBox because the binding has
        /// not yet written it to the item when this event fires.
        /// </summary>
        private void DataGrid1_CellEditEnding(object sender, DataGridCellEditEndingEventArgs e)
        {
            if (!m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanUpdateItem, m_AppContext))
                return;
            if (e.EditAction != DataGridEditAction.Commit)
                return;
            //Libelle
            if (e.Column.DisplayIndex == colLibelle.DisplayIndex)
            {
                if (e.EditingElement != null)
                {
                    // Non-TextBox editors are ignored, so only text columns can reach the save.
                    TextBox tb = e.EditingElement as TextBox;
                    if (tb != null)
                    {
                        DataGrid dg = sender as DataGrid;
                        if (dg != null)
                        {
                            if (dg.SelectedItem != null)
                            {
                                // The row being saved is taken from the grid's selected item, not
                                // from the event arguments.
                                m_CurrentObjetAttributGroupe = dg.SelectedItem as ObjetAttributGroupe;
                                if (m_CurrentObjetAttributGroupe != null)
                                {
                                    m_CurrentObjetAttributGroupe.Libelle = tb.Text;
                                    // Saving happens on every committed cell, with no check that
                                    // the text changed; a service failure is shown and leaves the
                                    // edited text in the row.
                                    try
                                    {
                                        m_SvcObjetAttribut.UpdateGroupeAttribut(m_CurrentObjetAttributGroupe);
                                    }
                                    catch (Exception ex)
                                    {
                                        MessageBox.Show("Erreur lors de la mise à jour de l'élément :" + ex.Message);
                                    }
                                }
                            }
                        }
                    }
                }
            }
            //Description
            if (e.Column.DisplayIndex == ColDescription.DisplayIndex)
            {
                if (e.EditingElement != null)
                {
                    TextBox tb = e.EditingElement as TextBox;
                    if (tb != null)
                    {
                        DataGrid dg = sender as DataGrid;
                        if (dg != null)
                        {
                            if (dg.SelectedItem != null)
                            {
                                m_CurrentObjetAttributGroupe = dg.SelectedItem as ObjetAttributGroupe;
                                if (m_CurrentObjetAttributGroupe != null)
                                {
                                    m_CurrentObjetAttributGroupe.Description = tb.Text;
                                    try
                                    {
                                        m_SvcObjetAttribut.UpdateGroupeAttribut(m_CurrentObjetAttributGroupe);
                                    }
                                    catch (Exception ex)
                                    {
                                        MessageBox.Show("Erreur lors de la mise à jour de l'élément :" + ex.Message);
                                    }
                                }
                            }
                        }
                    }
                }
            }

        }

        /// <summary>
        /// Scrolls the outer scroll viewer by the wheel delta. A wheel-up notch gives a positive
        /// delta such as 120, which lowers the offset by 120 and moves the content up into view;
        /// the event is not marked handled.
        /// </summary>
        private void Grid_PreviewMouseWheel(object sender, MouseWheelEventArgs e)
        {
            ScrollViewerPanelMain.ScrollToVerticalOffset(ScrollViewerPanelMain.VerticalOffset - e.Delta);
        }
    }
}
