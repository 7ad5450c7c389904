/*
 * Holds one user's VPS account as plain get/set properties. It stores ids and a label; payment,
 * renewal, licence and e-mail state; and a main and a backup server, each given both as a short id
 * and as a VPSHost object. It also keeps database login, password, port and name for each of the
 * two servers, plus creation, expiry, licence-sending and deletion dates. No property computes or
 * checks another, so ids, host objects, flags and dates stay exactly as callers write them.
 * VPSUserConfigList searches a list of these by IdVpsConfig.
 */
using System;
using System.Data.SqlClient;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
/// <summary>
/// Classe métier VPSUserConfig - Modele Métier
/// </summary>
public class VPSUserConfig
{
	#region Champs privés
	
	/// <summary>
	/// VPSUserConfigList.GetById matches on this value and returns the first entry that has it, or
	/// null.
	/// </summary>
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private int m_IdVpsConfig;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_Libelle;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private int m_IdUserLogiciel;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private bool m_EnAttentePaiement;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private bool m_EstNonRenouvelable;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_Licence;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_Email;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private bool m_EmailConfirmee;
	
	/// <summary>
	/// Stored separately from ServeurVPSUtiliser. Assigning one does not change the other's
	/// IdServeurVPS, so the two can disagree.
	/// </summary>
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private short m_IdServeurVPS;
	
	/// <summary>
	/// Starts as an empty VPSHost rather than null, so reading its properties on a new config does
	/// not throw. The setter still accepts null.
	/// </summary>
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private VPSHost m_ServeurVPSUtiliser = new VPSHost();
	
	/// <summary>
	/// Has the same relation to ServeurSecoursVPSUtiliser as the main server id has to its host.
	/// </summary>
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private short m_IdServeurSecoursVPS;
	
	/// <summary>
	/// Also starts as an empty host instead of null.
	/// </summary>
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private VPSHost m_ServeurSecoursVPSUtiliser = new VPSHost();
	
	/// <summary>
	/// Main-server database settings live here, apart from the ServeurBdd fields on the VPSHost.
	/// Nothing copies values between the two sets.
	/// </summary>
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_Login_bdd;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_Password_bdd;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_Port_bdd;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_Name_bdd;
	
	/// <summary>
	/// The same four settings, for the backup server.
	/// </summary>
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_LoginSecours_bdd;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_PasswordSecours_bdd;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_PortSecours_bdd;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_NameSecours_bdd;
	
	/// <summary>
	/// These dates are nullable, so null marks a date that was never recorded, distinct from any
	/// real date.
	/// </summary>
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private DateTime? m_DateCreation;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private DateTime? m_DateExpiration;
	
	/// <summary>
	/// A stored flag that starts false. It is not derived from DateExpiration, so a past expiry
	/// date leaves it false until a caller sets it.
	/// </summary>
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private bool m_EstExpirer = false;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private DateTime? m_DateEnvoiLicence;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_Remarque;
	
	/// <summary>
	/// The flag and DateSuppressionCompte are independent: setting the flag does not fill the date.
	/// </summary>
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private bool m_CompteSupprimer;
	
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private DateTime? m_DateSuppressionCompte;
	
	#endregion Champs privés

	#region Propriétés
	
	public int IdVpsConfig
	{
	     get { return m_IdVpsConfig; }        
	     set { m_IdVpsConfig = value; }
	}
	
	public string Libelle
	{
	     get { return m_Libelle; }        
	     set { m_Libelle = value; }
	}
	
	public int IdUserLogiciel
	{
	     get { return m_IdUserLogiciel; }        
	     set { m_IdUserLogiciel = value; }
	}
	
	public bool EnAttentePaiement
	{
	     get { return m_EnAttentePaiement; }        
	     set { m_EnAttentePaiement = value; }
	}
	
	public bool EstNonRenouvelable
	{
	     get { return m_EstNonRenouvelable; }        
	     set { m_EstNonRenouvelable = value; }
	}
	
	public string Licence
	{
	     get { return m_Licence; }        
	     set { m_Licence = value; }
	}
	
	public string Email
	{
	     get { return m_Email; }        
	     set { m_Email = value; }
	}
	
	public bool EmailConfirmee
	{
	     get { return m_EmailConfirmee; }        
	     set { m_EmailConfirmee = value; }
	}
	
	public short IdServeurVPS
	{
	     get { return m_IdServeurVPS; }        
	     set { m_IdServeurVPS = value; }
	}
	
	public VPSHost ServeurVPSUtiliser
	{
	     get { return m_ServeurVPSUtiliser; }        
	     set { m_ServeurVPSUtiliser = value; }
	}
	
	public short IdServeurSecoursVPS
	{
	     get { return m_IdServeurSecoursVPS; }        
	     set { m_IdServeurSecoursVPS = value; }
	}
	
	public VPSHost ServeurSecoursVPSUtiliser
	{
	     get { return m_ServeurSecoursVPSUtiliser; }        
	     set { m_ServeurSecoursVPSUtiliser = value; }
	}
	
	public string Login_bdd
	{
	     get { return m_Login_bdd; }        
	     set { m_Login_bdd = value; }
	}
	
	public string Password_bdd
	{
	     get { return m_Password_bdd; }        
	     set { m_Password_bdd = value; }
	}
	
	public string Port_bdd
	{
	     get { return m_Port_bdd; }        
	     set { m_Port_bdd = value; }
	}
	
	public string Name_bdd
	{
	     get { return m_Name_bdd; }        
	     set { m_Name_bdd = value; }
	}
	
	public string LoginSecours_bdd
	{
	     get { return m_LoginSecours_bdd; }        
	     set { m_LoginSecours_bdd = value; }
	}
	
	public string PasswordSecours_bdd
	{
	     get { return m_PasswordSecours_bdd; }        
	     set { m_PasswordSecours_bdd = value; }
	}
	
	public string PortSecours_bdd
	{
	     get { return m_PortSecours_bdd; }        
	     set { m_PortSecours_bdd = value; }
	}
	
	public string NameSecours_bdd
	{
	     get { return m_NameSecours_bdd; }        
	     set { m_NameSecours_bdd = value; }
	}
	
	public DateTime? DateCreation
	{
	     get { return m_DateCreation; }        
	     set { m_DateCreation = value; }
	}
	
	public DateTime? DateExpiration
	{
	     get { return m_DateExpiration; }        
	     set { m_DateExpiration = value; }
	}
	
	public bool EstExpirer
	{
	     get { return m_EstExpirer; }        
	     set { m_EstExpirer = value; }
	}
	
	public DateTime? DateEnvoiLicence
	{
	     get { return m_DateEnvoiLicence; }        
	     set { m_DateEnvoiLicence = value; }
	}
	
	public string Remarque
	{
	     get { return m_Remarque; }        
	     set { m_Remarque = value; }
	}
	
	public bool CompteSupprimer
	{
	     get { return m_CompteSupprimer; }        
	     set { m_CompteSupprimer = value; }
	}
	
	public DateTime? DateSuppressionCompte
	{
	     get { return m_DateSuppressionCompte; }        
	     set { m_DateSuppressionCompte = value; }
	}
	#endregion Propriétés
}
}
