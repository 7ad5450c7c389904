/*
 * An edit form for a single Geopoint. ShowGeopoint copies each non-null field of CurrentGeopoint
 * into its text box, and UpdateGeopoint writes every box back into CurrentGeopoint, creating one
 * if none is set. The id travels through a hidden text box between these two calls. CheckLibelle
 * reports an empty libellé by adding a message and marking the box through ErrorHelper. Typing in
 * that box clears the mark once the constructor has set m_isFormLoaded.
 */
using galrarix.soltetia.CoreStd;
using System;
using System.Text;
using System.Windows;
using System.Windows.Controls;

namespace galrarix.soltetia.UiLib
{
  /// <summary>
  /// Logique d'interaction pour CtrlGeopoint.xaml
  /// </summary>
  public partial class CtrlGeopoint : System.Windows.Controls.UserControl, IContainable
  {
    /// <summary>
    /// Set last in the constructor, so TxtLibelle_TextChanged does nothing until construction is
    /// done.
    /// </summary>
    bool m_isFormLoaded;
    private Geopoint m_CurrentGeopoint = null;
    ParametrageGeneral m_AppContext;
    private string m_TitreFormulaire = null;

    public Geopoint CurrentGeopoint { get => m_CurrentGeopoint; set => m_CurrentGeopoint = value; }
    public ParametrageGeneral AppContext { get => m_AppContext; set => m_AppContext = value; }
    public string TitreFormulaire { get => m_TitreFormulaire; set => m_TitreFormulaire = value; }
    public ErrorHelper ErrorHelper { get => m_ErrorHelper; set => m_ErrorHelper = value; }

    /// <summary>
    /// Created here so marking and clearing work without a caller. The ErrorHelper setter replaces
    /// it for both.
    /// </summary>
    private ErrorHelper m_ErrorHelper = new ErrorHelper();

    public CtrlGeopoint()
    {
      InitializeComponent();
      lblMessModifInterdite.Visibility = Visibility.Hidden;
      // The id box stays hidden but still carries the id from ShowGeopoint to UpdateGeopoint.
      TxtId.Visibility = Visibility.Hidden;
      LblIdGeopoint.Visibility = Visibility.Hidden;
      m_isFormLoaded = true;
    }

    ContainableProperties IContainable.Properties => new ContainableProperties()
    {
      Title = "Geopoint... ",
      NoAcceptBouton = true,
      AffichageBoutonFermer = false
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

    public void PerformLoad() //au chargement
    {
      // Sets a default country, which ShowGeopoint replaces only when the point's Pays is
      // non-null.
      TxtPays.Text = "FRANCE";
    }

    public bool CheckValues()
    {
      bool lb_ValueOK = true;
      StringBuilder lst_Erreurs = new StringBuilder($"Certains champs contiennent des erreurs :{Environment.NewLine}{Environment.NewLine}");
      if (lb_ValueOK == false)
        MessageBox.Show(lst_Erreurs.ToString());
      return lb_ValueOK;
    }

    private Boolean CheckLibelle(StringBuilder _st)
    {
      // Only the exact empty string fails, so whitespace passes. On failure it adds a line to the
      // caller's builder and marks the box, and the next edit unmarks it.
      if (TxtLibelle.Text != "")
        return true;
      else
      {
        _st.AppendLine(" - Le libellé est obligatoire. ");
        m_ErrorHelper.SetBorderAddErreur(TxtLibelle);
        return false;
      }
    }

    public void ShowGeopoint()
    {
      if (m_CurrentGeopoint == null)
        throw new NullReferenceException("Aucun point assigné au control");
      if (m_CurrentGeopoint != null)
      {
        // An id of 0 or less empties TxtId, so UpdateGeopoint reads id 0.
        if (m_CurrentGeopoint.IdGeoPoint > 0)
          TxtId.Text = m_CurrentGeopoint.IdGeoPoint.ToString();
        else
          TxtId.Text = string.Empty;
        // When a field is null, its box keeps whatever text it already held.
        if (m_CurrentGeopoint.Libelle != null)
          TxtLibelle.Text = m_CurrentGeopoint.Libelle;
        if (m_CurrentGeopoint.AdresseLigne1 != null)
          TxtAdresse1.Text = m_CurrentGeopoint.AdresseLigne1;
        if (m_CurrentGeopoint.AdresseLigne2 != null)
          TxtAdresse2.Text = m_CurrentGeopoint.AdresseLigne2;
        if (m_CurrentGeopoint.CodePostal != null)
          TxtCP.Text = m_CurrentGeopoint.CodePostal;
        if (m_CurrentGeopoint.Ville != null)
          TxtVille.Text = m_CurrentGeopoint.Ville;
        if (m_CurrentGeopoint.Ville != null)
          TxtVille.Text = m_CurrentGeopoint.Ville;
        if (m_CurrentGeopoint.Pays != null)
          TxtPays.Text = m_CurrentGeopoint.Pays;
        if (m_CurrentGeopoint.Latitude != null)
          TxtLatitude.Text = m_CurrentGeopoint.Latitude;
        if (m_CurrentGeopoint.Longitude != null)
          TxtLongitude.Text = m_CurrentGeopoint.Longitude;
        if (m_CurrentGeopoint.Contact != null)
          TxtContact.Text = m_CurrentGeopoint.Contact;
        if (m_CurrentGeopoint.Descriptif != null)
          TxtDescriptif.Text = m_CurrentGeopoint.Descriptif;	
      }
    }

    public void UpdateGeopoint()
    {
      if (m_CurrentGeopoint == null)
        m_CurrentGeopoint = new Geopoint();
      // Reset to 0 first so an empty id box gives 0. Non-numeric text in TxtId would make
      // Int32.Parse throw.
      m_CurrentGeopoint.IdGeoPoint = 0;
      if (TxtId.Text != string.Empty)
        m_CurrentGeopoint.IdGeoPoint = Int32.Parse(TxtId.Text);
      m_CurrentGeopoint.Libelle = TxtLibelle.Text;
      m_CurrentGeopoint.AdresseLigne1 = TxtAdresse1.Text;
      m_CurrentGeopoint.AdresseLigne2 = TxtAdresse2.Text;
      m_CurrentGeopoint.CodePostal = TxtCP.Text;
      m_CurrentGeopoint.Ville = TxtVille.Text;
      // Only the city and country names are kept; their ids are set to 0.
      m_CurrentGeopoint.IdVille = 0;
      m_CurrentGeopoint.Pays = TxtPays.Text;
      m_CurrentGeopoint.IdPays = 0;
      // Horaires has no box on this form, so it is always emptied, and every saved point gets the
      // delivery-point type.
      m_CurrentGeopoint.Horaires = string.Empty;
      m_CurrentGeopoint.IdTypeGeoPoint = (short)GeopointTypeEnum.point_livraison;
      m_CurrentGeopoint.Latitude = TxtLatitude.Text;
      m_CurrentGeopoint.Longitude = TxtLongitude.Text;
      m_CurrentGeopoint.Descriptif = TxtDescriptif.Text;
      m_CurrentGeopoint.Contact = TxtContact.Text;
    }

    private void TxtLibelle_TextChanged(object sender, System.Windows.Controls.TextChangedEventArgs e)
    {
      // Skips the border reset while the constructor is still running.
      if (m_isFormLoaded)
      {
        m_ErrorHelper.SetBorderRemoveErreur(TxtLibelle);
      }
    }

  }
}
