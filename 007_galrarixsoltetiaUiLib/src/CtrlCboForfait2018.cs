/*
 * A combo-box user control that lists Forfait2018 entries, optionally headed by an "Aucun"
 * placeholder, and raises Forfait2018Selected when the selection changes. ShowForfait2018s either
 * loads every entry through the tarification service with an empty filter or takes a list from the
 * caller. Both paths store the list in m_Forfait2018s, insert the placeholder and bind the list as
 * the combo's ItemsSource. ShowElementAucun has to be set before a Show call to affect it, and the
 * selection and clearing methods work on the list shown last.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.ServiceStd;
using System;
using System.Drawing;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace galrarix.soltetia.UiLib
{
  public partial class CtrlCboForfait2018 : UserControl, IContainable
  {
    [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
    private ParametrageGeneral m_AppContext;
    [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
    private Forfait2018List m_Forfait2018s;
    [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
    private ErrorHelper m_ErrorHelper;
    [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
    private Forfait2018 m_SelectedForfait2018;
    [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
    private bool m_ShowElementAucun = true;

    public CtrlCboForfait2018()
    {
      InitializeComponent();
    }

    public ParametrageGeneral AppContext { get => m_AppContext; set => m_AppContext = value; }
    public Forfait2018List Forfait2018s { get => m_Forfait2018s; set => m_Forfait2018s = value; }
    public ErrorHelper ErrorHelper { get => m_ErrorHelper; set => m_ErrorHelper = value; }
    public bool ShowElementAucun { get => m_ShowElementAucun; set => m_ShowElementAucun = value; }
    /// <summary>
    /// Reads and writes the combo directly rather than m_SelectedForfait2018; the getter's cast
    /// yields null when nothing is selected.
    /// </summary>
    public Forfait2018 SelectedForfait2018 
    {
      get { return (Forfait2018)Cbo.SelectedItem; }
      set { Cbo.SelectedItem = value; }
    }

    #region Interface IContainable
    ContainableProperties IContainable.Properties
    {
      get
      {
        ContainableProperties oProperties = new ContainableProperties();
        oProperties.Title = "Forfaits tarification";
        oProperties.BackColor = System.Drawing.Color.AliceBlue;
        oProperties.NoAcceptBouton = true;
        return oProperties;
      }
    }

    ContainableEvents IContainable.CustomEvents
    {
      get { return new ContainableEvents(); }
    }

    bool IContainable.PerformOK()
    {
      if (CheckValues())
        return true;
      return false;
    }

    bool IContainable.PerformClosing()
    {
      return true;
    }
    #endregion

    public void Performload()
    {
     }

    public bool CheckValues()
    {
      int OK = 1;
      StringBuilder m_Message = new StringBuilder("Certains champs contiennent des erreurs :" + Environment.NewLine + Environment.NewLine);
      if (OK == 0)
        MessageBox.Show(m_Message.ToString());
      return (OK != 0);

    }

    public event EventHandler Forfait2018Selected;

    /// <summary>
    /// Sends the index, not the item; with the placeholder present real entries start at index 1,
    /// and Unselect makes it -1.
    /// </summary>
    private void Cbo_SelectionChanged(object sender, SelectionChangedEventArgs e)
    {
      m_SelectedForfait2018 = (Forfait2018)Cbo.SelectedItem;
      Forfait2018Selected?.Invoke(this, new EventSimpleIntegerEventArgs(Cbo.SelectedIndex));
    }

    private void Cbo_SelectionChanged_1(object sender, SelectionChangedEventArgs e)
    {

    }
    /// <summary>
    /// Inserts into the given list object itself, so a caller's list gains the placeholder at index
    /// 0 and each call on the same list adds another one.
    /// </summary>
    private void AddElementAucun(Forfait2018List lst)
    {
      if (m_ShowElementAucun)
      {
        Forfait2018 oForfait = new Forfait2018();
        oForfait.LibelleForfait = "Aucun";
        lst.Insert(0, oForfait);
      }
    }
    public void ShowForfait2018s()
    {
      Forfait2018Filtre oFilter = new Forfait2018Filtre();
      m_Forfait2018s = ServiceFactory.CreateTarification2018Service().GetListForfaitByFiltre(oFilter, null);
      ShowForfait2018s(m_Forfait2018s);
    }

    public void ShowForfait2018s(Forfait2018List lst)
    {

      // A null list becomes an empty one, so the combo shows only the placeholder, or nothing when
      // ShowElementAucun is false.
      if (lst == null)
      {
        lst = new Forfait2018List();
      }

      m_Forfait2018s = lst;
      AddElementAucun(m_Forfait2018s);
      Cbo.ItemsSource = m_Forfait2018s;
    }
    /// <summary>
    /// Empties the bound list in place, then Refresh makes the combo re-read its items from it.
    /// </summary>
    public void ClearListe()
    {
      if (m_Forfait2018s != null)
        m_Forfait2018s.Clear();
      if (Cbo.Items != null)
        Cbo.Items.Refresh();
    }
    /// <summary>
    /// Needs a list shown first: with m_Forfait2018s null the foreach throws. The first match is
    /// selected, and with no match the selection is left as it was.
    /// </summary>
    public void SelectForfait2018ById(int _id)
    {
      foreach (Forfait2018 oForfait in m_Forfait2018s)
      {
        if (_id == oForfait.IdForfait)
        {
          Cbo.SelectedItem = oForfait;
          break;
        }
      }
    }

    /// <summary>
    /// When the placeholder is shown, index 0 selects "Aucun" rather than a real entry.
    /// </summary>
    public void SelectFirst()
    {
      if (Cbo.Items != null)
        Cbo.SelectedIndex = 0;
    }

    public void Unselect()
    {
      Cbo.SelectedIndex = -1;
    }
  }
}
