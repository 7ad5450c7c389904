/*
 * Carries a reduced copy of a user's VPS configuration for JSON exchange through Newtonsoft.Json:
 * its id, label, server id, and database host, login, password, port and name. Each property has a
 * JsonProperty name. That name, not the C# name, is the key written on serialization and read on
 * deserialization.
 */
using System.Data.SqlClient;
using System.Diagnostics;
using galrarix.soltetia.CoreStd;
using Newtonsoft.Json;

namespace galrarix.soltetia.CoreStd
{
	/// <summary>
	/// Classe métier VPSUserConfigLight
	/// </summary>
	public class VPSUserConfigLight
	{
		#region Champs privés
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdConfigVPS;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_LibelleCbo;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_IdServeurVPS;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_bddHost;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_BddLogin;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_BddPassword;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_BddPort;
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_BddName;
		
		#endregion Champs privés

		#region Propriétés
		
		/// <summary>
		/// The JSON key differs from the property name. It is idVpsConfig, matching VPSUserConfig's
		/// naming, while the C# property is IdConfigVPS.
		/// </summary>
		[JsonProperty(PropertyName = "idVpsConfig")]
		public int IdConfigVPS
		{
		     get { return m_IdConfigVPS; }        
		     set { m_IdConfigVPS = value; }
		}
		
		/// <summary>
		/// Written and read as libelle, not LibelleCbo.
		/// </summary>
		[JsonProperty(PropertyName = "libelle")]
		public string LibelleCbo
		{
		     get { return m_LibelleCbo; }        
		     set { m_LibelleCbo = value; }
		}
		
		/// <summary>
		/// Written and read as idServeur.
		/// </summary>
		[JsonProperty(PropertyName = "idServeur")]
		public short IdServeurVPS
		{
		     get { return m_IdServeurVPS; }        
		     set { m_IdServeurVPS = value; }
		}
		
		/// <summary>
		/// VPSUserConfig has no host string of its own; its server address sits on a VPSHost object
		/// instead.
		/// </summary>
		[JsonProperty(PropertyName = "bddHost")]
		public string BddHost
		{
		     get { return m_bddHost; }        
		     set { m_bddHost = value; }
		}
		
		[JsonProperty(PropertyName = "bddLogin")]
		public string BddLogin
		{
		     get { return m_BddLogin; }        
		     set { m_BddLogin = value; }
		}
		
		[JsonProperty(PropertyName = "bddPassword")]
		public string BddPassword
		{
		     get { return m_BddPassword; }        
		     set { m_BddPassword = value; }
		}
		
		[JsonProperty(PropertyName = "bddPort")]
		public string BddPort
		{
		     get { return m_BddPort; }        
		     set { m_BddPort = value; }
		}
		
		[JsonProperty(PropertyName = "bddName")]
		public string BddName
		{
		     get { return m_BddName; }        
		     set { m_BddName = value; }
		}
		#endregion Propriétés
	}
}
