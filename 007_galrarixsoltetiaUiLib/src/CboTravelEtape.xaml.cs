/*
 * A combo box user control for travel steps, built on the same pattern as the geopoint combo and
 * usable as an IContainable. ShowTravelEtapes() gets every step matching an empty filter from the
 * travel service. The list overload stores the list, adds an "Aucun" first entry when
 * ShowElementAucun allows it, and makes it Cbo's source. Each selection change keeps the chosen
 * step and raises TravelEtapeSelected with the position, which includes the placeholder.
 */
using galrarix.soltetia.CoreStd;
using System;
using System.Text;
using System.Windows.Controls;

namespace galrarix.soltetia.UiLib
{
  /// <summary>
  /// Logique d'interaction pour CboTravelEtape.xaml
  /// </summary>
  public partial class CboTravelEtape : UserControl, IContainable
  {
    /// <summary>
    /// Read only while a list is being shown, so a change affects the next ShowTravelEtapes call.
    /// </summary>
    private bool m_ShowElementAucun = true;

    public ParametrageGeneral AppContext { get => m_AppContext; set => m_AppContext = value; }
    public TravelEtapeList TravelEtapes { get => m_TravelEtapes; set => m_TravelEtapes = value; }
    public ErrorHelper ErrorHelper { get => m_ErrorHelper; set => m_ErrorHelper = value; }
    public bool ShowElementAucun { get => m_ShowElementAucun; set => m_ShowElementAucun = value; }
    /// <summary>
    /// Reads and writes Cbo directly. It returns the placeholder step when "Aucun" is chosen and
    /// null when nothing is.
    /// </summary>
    public TravelEtape SelectedTravelEtape { get => (TravelEtape)Cbo.SelectedItem; set => Cbo.SelectedItem = value; }

    public CboTravelEtape()
    {
      InitializeComponent();
    }

    ContainableProperties IContainable.Properties => new ContainableProperties
    {
      Title = "Trajets...",
      BackColor = System.Drawing.Color.AliceBlue,
      NoAcceptBouton = true
    };

    ContainableEvents IContainable.CustomEvents => new ContainableEvents();

    bool IContainable.PerformOK() //Bouton ok
    {
      if (CheckValues())
        return true;
      else
        return false;
    }
    bool IContainable.PerformClosing() //la fiche se ferme
    {
      return true;
    }
    public void Performload() //au chargement
    {
    }
    public bool CheckValues()
    {
      bool lb = true;
      StringBuilder ls = new StringBuilder($"Certains champs contiennent des erreurs :{Environment.NewLine}{Environment.NewLine}");
      if (lb == false)
        System.Windows.MessageBox.Show(ls.ToString());
      return lb;
    }

    public delegate void CboTravelEtapeEventHandler(object sender, EventTravelEtapeSelectedEventArgs e);

    public event CboTravelEtapeEventHandler TravelEtapeSelected;
    private TravelEtape m_SelectedTravelEtape = null;
    private ParametrageGeneral m_AppContext = null;
    private TravelEtapeList m_TravelEtapes = null;
    private ErrorHelper m_ErrorHelper = null;

    private void Cbo_SelectionChanged(object sender, SelectionChangedEventArgs e)
    {
      m_SelectedTravelEtape = (TravelEtape)Cbo.SelectedItem;
      // With the placeholder shown, index 0 is "Aucun" and real steps start at 1. Unselect
      // produces -1.
      TravelEtapeSelected?.Invoke(this, new EventTravelEtapeSelectedEventArgs(Cbo.SelectedIndex));
    }

    private void AddElementAucun(TravelEtapeList lst)
    {
      if (m_ShowElementAucun)
      {
        TravelEtape el = new TravelEtape();
        el.Libelle = "Aucun";
        // The placeholder goes into the caller's own list, which is also what TravelEtapes
        // returns.
        lst.Insert(0, el);
      }
    }
    public void ShowTravelEtapes()
    {
      TravelEtapeFiltre filtre = new TravelEtapeFiltre();
      // Fetches the steps, then reuses the overload so the placeholder and binding are applied the
      // same way.
      m_TravelEtapes = ServiceStd.ServiceFactory.CreateServiceTravel().GetTravelEtapeListByFiltre(filtre, null);
      ShowTravelEtapes(m_TravelEtapes);
    }
    public void ShowTravelEtapes(TravelEtapeList lst)
    {
      // Replacing null with an empty list lets the placeholder be added and keeps Cbo bound.
      if (lst == null)
        lst = new TravelEtapeList();
      m_TravelEtapes = lst;
      AddElementAucun(m_TravelEtapes);
      Cbo.ItemsSource = m_TravelEtapes;
    }
    public void ClearListe()
    {
      // Clears the shared list itself, then refreshes Cbo so it drops the removed items.
      if (m_TravelEtapes != null)
        m_TravelEtapes.Clear();
      if (Cbo.Items != null)
        Cbo.Items.Refresh();
    }

    public void SelectTravelEtapeById(int _id)
    {
      // Compares IdEtape and selects the first match. An unknown id changes nothing.
      foreach (TravelEtape p in m_TravelEtapes)
      {
        if (_id == p.IdEtape)
        {
          Cbo.SelectedItem = p;
          return;
        }
      }
    }
    public void SelectFirst()
    {
      // Picks index 0, which is the "Aucun" entry when it is shown.
      if (Cbo.Items != null)
        Cbo.SelectedIndex = 0;
    }

    public void Unselect()
    {
      // Clearing the selection makes SelectedTravelEtape null.
      Cbo.SelectedIndex = -1;
    }

  }
}
