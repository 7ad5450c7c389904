/*
 * Holds an Agence record: a label, an Adresse object, SIRET and SIREN, a web site and a colour
 * string. A list type finds agencies by id and reads their colour. The Adresse is created up
 * front, so callers can set its members without a null check.
 */
using System.Collections;
using System.Collections.Generic;
using System.Diagnostics;
using System.Runtime;
using System.Runtime.CompilerServices;
using System.Security.Permissions;
using System.Security.Principal;
using System.Security.AccessControl;
using System.IO.Ports;

using System.Windows;
using System.Windows.Interop;
using System.Windows.Ink;
using System.Windows.Controls;
using System.Windows.Annotations;
using System.Windows.Annotations.Storage;

using MySql.Data;
using MySql.Data.MySqlClient;

using System.Net.Sockets;
using System.Net.Security;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;


using PdfSharp;
using PdfSharp.Drawing;
using PdfSharp.Pdf;

namespace galrarix.soltetia.CoreStd
{
public class Agence
{
	#region DataMembers
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private int m_IdAgence;
	public int IdAgence
	{
		get
		{
			return m_IdAgence;
		}
		set
		{
			m_IdAgence = value;
		}
	}

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_Libelle;
	public string Libelle
	{
		get
		{
			return m_Libelle;
		}
		set
		{
			m_Libelle = value;
		}
	}

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private Adresse m_Adresse = new Adresse();
	public Adresse Adresse
	{
		get
		{
			return m_Adresse;
		}
		set
		{
			m_Adresse = value;
		}
	}

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_SIRET;
	public string SIRET
	{
		get
		{
			return m_SIRET;
		}
		set
		{
			m_SIRET = value;
		}
	}

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_SIREN;
	public string SIREN
	{
		get
		{
			return m_SIREN;
		}
		set
		{
			m_SIREN = value;
		}
	}

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_SiteWeb;
	public string SiteWeb
	{
		get
		{
			return m_SiteWeb;
		}
		set
		{
			m_SiteWeb = value;
		}
	}

	/// <summary>
	/// Default colour, stored as a string. GetCouleurAgence returns this value for an agency whose
	/// colour was never set.
	/// </summary>
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_CouleurAgence = "-4511318";
	public string CouleurAgence
	{
		get
		{
			return m_CouleurAgence;
		}
		set
		{
			m_CouleurAgence = value;
		}
	}
	#endregion

	public Agence()
	{
		this.m_Adresse = new Adresse();
	}
}

public class AgenceList : System.Collections.Generic.List<Agence>
{
	// Constructors
	public AgenceList() : base()
	{}
	
	public AgenceList(IEnumerable<Agence> collection) : base(collection)
	{}
	
	// Methods
	public Agence GetById(int id)
	{
		return this.Find(it => it.IdAgence == id);
	}

	/// <summary>
	/// Returns the matching agency's CouleurAgence, or an empty string when no agency has that id
	/// or the match has an IdAgence of zero or less. For example, GetCouleurAgence(0) is always
	/// empty, even if an agency with IdAgence 0 is in the list. A found agency whose colour was set
	/// to null returns null.
	/// </summary>
	public string GetCouleurAgence(int idAgence)
	{
		string sCouleur = string.Empty;
		Agence _agence = this.Find(it => it.IdAgence == idAgence);
		if (_agence != null && _agence.IdAgence > 0)
		{
			sCouleur = _agence.CouleurAgence;
		}
		return sCouleur;
	}
}
}
