/*
 * A WPF combo box user control that lists geopoints and can be hosted through IContainable.
 * ShowGeopoints() loads geopoints from the travel service with an empty filter, then passes them
 * to the list overload. That overload stores the list, puts an "Aucun" placeholder first when
 * ShowElementAucun is true, and binds the list to Cbo. A selection change stores the chosen item
 * and raises GeopointSelected with Cbo's index. The Select methods move Cbo's selection by id or
 * by fixed position, and the other methods clear it or empty the list.
 */
using galrarix.soltetia.CoreStd;
using System;
using System.Text;
using System.Windows.Controls;

namespace galrarix.soltetia.UiLib
{
  /// <summary>
  /// Logique d'interaction pour CboGeopoint.xaml
  /// </summary>
  public partial class CboGeopoint : UserControl, IContainable
  {
    /// <summary>
    /// AddElementAucun reads this only when a list is shown, so set it before calling
    /// ShowGeopoints.
    /// </summary>
    private bool m_ShowElementAucun = true;

    public ParametrageGeneral AppContext { get => m_AppContext; set => m_AppContext = value; }
    public GeopointList Geopoints { get => m_Geopoints; set => m_Geopoints = value; }
    public ErrorHelper ErrorHelper { get => m_ErrorHelper; set => m_ErrorHelper = value; }
    public bool ShowElementAucun { get => m_ShowElementAucun; set => m_ShowElementAucun = value; }
    /// <summary>
    /// Works on Cbo's selection, not on m_SelectedGeopoint. Selecting the placeholder returns a
    /// Geopoint whose only set field is Libelle, and no selection returns null.
    /// </summary>
    public Geopoint SelectedGeopoint { get => (Geopoint)Cbo.SelectedItem; set => Cbo.SelectedItem = value; }

    public CboGeopoint()
    {
      InitializeComponent();
    }

    ContainableProperties IContainable.Properties => new ContainableProperties
    {
      Title = "Points de livraison",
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

    public delegate void CboGeopointEventHandler(object sender, EventGeopointSelectedEventArgs e);

    public event CboGeopointEventHandler GeopointSelected;
    private Geopoint m_SelectedGeopoint = null;
    private ParametrageGeneral m_AppContext = null;
    private GeopointList m_Geopoints = null;
    private ErrorHelper m_ErrorHelper = null;


    private void Cbo_SelectionChanged(object sender, SelectionChangedEventArgs e)
    {
      m_SelectedGeopoint = (Geopoint)Cbo.SelectedItem;
      // The index counts the placeholder. With ShowElementAucun true, 0 is "Aucun", 1 is the first
      // real point, and -1 means nothing is selected.
      GeopointSelected?.Invoke(this, new EventGeopointSelectedEventArgs(Cbo.SelectedIndex));
    }

    private void AddElementAucun(GeopointList lst)
    {
      if (m_ShowElementAucun)
      {
        Geopoint el = new Geopoint();
        el.Libelle = "Aucun";
        // Insert changes the caller's list in place, so showing the same list twice adds a second
        // "Aucun" item.
        lst.Insert(0, el);
      }
    }
    public void ShowGeopoints()
    {
      GeopointFiltre filtre = new GeopointFiltre();
      // The result replaces m_Geopoints before the overload adds the placeholder and binds it.
      m_Geopoints = ServiceStd.ServiceFactory.CreateServiceTravel().GetGeopointListByFiltre(filtre, null);
      ShowGeopoints(m_Geopoints);
    }
    public void ShowGeopoints(GeopointList lst)
    {
      // A null list becomes an empty one, so the placeholder can still be added and Cbo gets a
      // non-null source.
      if (lst == null)
        lst = new GeopointList();
      m_Geopoints = lst;
      AddElementAucun(m_Geopoints);
      Cbo.ItemsSource = m_Geopoints;
    }
    public void ClearListe()
    {
      // Empties the bound list in place, and Refresh makes Cbo read it again.
      if (m_Geopoints != null)
        m_Geopoints.Clear();
      if (Cbo.Items != null)
        Cbo.Items.Refresh();
    }
    public void SelectGeopointById(int _id)
    {
      // Stops at the first point whose IdGeoPoint matches. If no point matches, the selection is
      // left as it was.
      foreach (Geopoint p in m_Geopoints)
      {
        if (_id == p.IdGeoPoint)
        {
          Cbo.SelectedItem = p;
          return;
        }
      }
    }
    public void SelectFirst()
    {
      if (Cbo.Items != null)
        Cbo.SelectedIndex = 0;
    }

    /// <summary>
    /// Same as SelectFirst: index 0 is the "Aucun" placeholder when it is shown.
    /// </summary>
    public void SelectGeoPointAgence()
    {
      if (Cbo.Items != null)
        Cbo.SelectedIndex = 0;
    }

    public void SelectGeoPointAdresseClient()
    {
      // Needs at least two items, for example "Aucun" plus one point. With fewer items the
      // selection does not change.
      if (Cbo.Items != null && Cbo.Items.Count >= 2)
        Cbo.SelectedIndex = 1;
    }

    public void Unselect()
    {
      // -1 clears the selection, so SelectedGeopoint then returns null.
      Cbo.SelectedIndex = -1;
    }

  }
}
