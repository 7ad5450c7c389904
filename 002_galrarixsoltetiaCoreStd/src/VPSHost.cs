/*
 * Holds the description of one VPS server as plain get/set properties with no logic. It covers a
 * numeric id and display order, role flags (backup, free base, test, selectable), a network
 * address and database connection settings, and power level and location as id/label pairs. It
 * also carries display and purchase details such as prices, a description and an image. Instances
 * built by VPSHostEnumTools carry only the id and the address, and every other property keeps its
 * default until a caller assigns it. VPSHostList searches a list of these by id and by three of
 * the role flags, and VPSUserConfig holds two of them as its main and backup servers.
 */
using System.Data.SqlClient;
using System.Diagnostics;
using System.Windows.Media.Imaging;

namespace galrarix.soltetia.CoreStd
{
/// <summary>
/// Classe métier VPSHost - Modele Métier
/// </summary>
public class VPSHost
{
	#region Champs privés
	
	/// <summary>
	/// Set by the factory from the enum value cast to short. VPSHostList.GetById compares against
	/// it and returns the first match, so with duplicate ids only the earliest entry in the list is
	/// ever found.
	/// </summary>
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private short m_IdServeurVPS;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private short m_OrdreAffichage;
	
	/// <summary>
	/// VPSHostList.GetServeurSecours returns the first host with this flag set. When several hosts
	/// have it set, list order decides which one; when none does, the search returns null.
	/// </summary>
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private bool m_EstServeurSecours;
	
	/// <summary>
	/// Searched the same way by GetServeurBaseGratuit: the first true entry wins, and the result is
	/// null if there is none.
	/// </summary>
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private bool m_EstServeurBaseGratuit;
	
	/// <summary>
	/// Searched the same way by GetServeurDeTest.
	/// </summary>
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private bool m_EstServeurDeTest;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private bool m_EstSelectionnable;
	
	/// <summary>
	/// Filled by the factory from the enum switch, then replaced by an application setting when one
	/// exists under that built-in address.
	/// </summary>
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_ServeurAdress;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_ServeurBddName;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_ServeurBddLogin;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_ServeurBddPassword;
	
	/// <summary>
	/// Kept as text. Nothing in this class parses or range-checks it, so a caller gets the port
	/// exactly as it was assigned.
	/// </summary>
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_ServeurBddPort;
	
	/// <summary>
	/// Stored alongside LibellePuissance with nothing keeping the two in step; setting one does not
	/// update the other.
	/// </summary>
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private short m_IdPuissance;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_LibellePuissance;
	
	/// <summary>
	/// The location id and its label are also independent fields, and neither is derived from the
	/// other.
	/// </summary>
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private short m_IdLieuServeur;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_LibelleLieuServeur;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_LibelleCboCompteVPSExistant;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_LibelleCboWpfAchatVPS;
	
	/// <summary>
	/// Starts with a preset colour string, so hosts that never assign a colour still return this
	/// value rather than null.
	/// </summary>
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_CouleurLibelleCboWpf = "#FF0961B9";
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_Provider;
	
	// Typed object so that the class loads without WPF (Mono): the WPF type stays in the property's methods.
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private object m_ImageEval;
	
	/// <summary>
	/// Monthly and yearly prices are stored separately and neither is computed from the other. For
	/// example, a monthly price of 10 and a yearly price of 100 are both kept exactly as given.
	/// </summary>
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private decimal m_PrixMois;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private decimal m_PrixAnnee;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_Descriptif;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_CodeBoutonPaypal;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private bool m_EstComplet;
	
	#endregion Champs privés

	#region Propriétés
	
	public short IdServeurVPS
	{
	     get { return m_IdServeurVPS; }        
	     set { m_IdServeurVPS = value; }
	}
	
	public short OrdreAffichage
	{
	     get { return m_OrdreAffichage; }        
	     set { m_OrdreAffichage = value; }
	}
	
	public bool EstServeurSecours
	{
	     get { return m_EstServeurSecours; }        
	     set { m_EstServeurSecours = value; }
	}
	
	public bool EstServeurBaseGratuit
	{
	     get { return m_EstServeurBaseGratuit; }        
	     set { m_EstServeurBaseGratuit = value; }
	}
	
	public bool EstServeurDeTest
	{
	     get { return m_EstServeurDeTest; }        
	     set { m_EstServeurDeTest = value; }
	}
	
	public bool EstSelectionnable
	{
	     get { return m_EstSelectionnable; }        
	     set { m_EstSelectionnable = value; }
	}
	
	public string ServeurAdress
	{
	     get { return m_ServeurAdress; }        
	     set { m_ServeurAdress = value; }
	}
	
	public string ServeurBddName
	{
	     get { return m_ServeurBddName; }        
	     set { m_ServeurBddName = value; }
	}
	
	public string ServeurBddLogin
	{
	     get { return m_ServeurBddLogin; }        
	     set { m_ServeurBddLogin = value; }
	}
	
	public string ServeurBddPassword
	{
	     get { return m_ServeurBddPassword; }        
	     set { m_ServeurBddPassword = value; }
	}
	
	public string ServeurBddPort
	{
	     get { return m_ServeurBddPort; }        
	     set { m_ServeurBddPort = value; }
	}
	
	public short IdPuissance
	{
	     get { return m_IdPuissance; }        
	     set { m_IdPuissance = value; }
	}
	
	public string LibellePuissance
	{
	     get { return m_LibellePuissance; }        
	     set { m_LibellePuissance = value; }
	}
	
	public short IdLieuServeur
	{
	     get { return m_IdLieuServeur; }        
	     set { m_IdLieuServeur = value; }
	}
	
	public string LibelleLieuServeur
	{
	     get { return m_LibelleLieuServeur; }        
	     set { m_LibelleLieuServeur = value; }
	}
	
	public string LibelleCboCompteVPSExistant
	{
	     get { return m_LibelleCboCompteVPSExistant; }        
	     set { m_LibelleCboCompteVPSExistant = value; }
	}
	
	public string LibelleCboWpfAchatVPS
	{
	     get { return m_LibelleCboWpfAchatVPS; }        
	     set { m_LibelleCboWpfAchatVPS = value; }
	}
	
	public string CouleurLibelleCboWpf
	{
	     get { return m_CouleurLibelleCboWpf; }        
	     set { m_CouleurLibelleCboWpf = value; }
	}
	
	public string Provider
	{
	     get { return m_Provider; }        
	     set { m_Provider = value; }
	}
	
	public BitmapImage ImageEval
	{
	     // The cast back to BitmapImage holds because the setter only accepts that type. An unset
	     // field gives null rather than an exception.
	     get { return (BitmapImage)m_ImageEval; }        
	     set { m_ImageEval = value; }
	}
	
	public decimal PrixMois
	{
	     get { return m_PrixMois; }        
	     set { m_PrixMois = value; }
	}
	
	public decimal PrixAnnee
	{
	     get { return m_PrixAnnee; }        
	     set { m_PrixAnnee = value; }
	}
	
	public string Descriptif
	{
	     get { return m_Descriptif; }        
	     set { m_Descriptif = value; }
	}
	
	public string CodeBoutonPaypal
	{
	     get { return m_CodeBoutonPaypal; }        
	     set { m_CodeBoutonPaypal = value; }
	}
	
	public bool EstComplet
	{
	     get { return m_EstComplet; }        
	     set { m_EstComplet = value; }
	}
	#endregion Propriétés
}
}
