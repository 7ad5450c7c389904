/*
 * Turns VPSHostEnum values into server addresses and VPSHost objects, and defines VPSHostList to
 * search them. GetVPSConnectionStringHost maps each value to a built-in address. The private
 * factory copies the value and that address into a new VPSHost, and an application setting keyed
 * by the address can replace it. GetVPSConnectionStringHosts builds the full list once, caches it
 * in a static field and returns that same instance on later calls. GetValue turns a nullable short
 * into an enum value and falls back to zero.
 */
using System;
using System.Collections;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
/// <summary>
/// une classe HELPER qui offre plusieurs fonctionnaliatés sur VPSHostEnum
/// </summary>
public class VPSHostEnumTools
{
	#region déclarations

	/// <summary>
	/// Null until the first call to GetVPSConnectionStringHosts, then the single cached list given
	/// to every caller. Changes one caller makes to the list or its hosts are seen by all later
	/// callers. Configuration changes made after the first call are not picked up.
	/// </summary>
	private static VPSHostList m_VPSConnectionStringHosts = null;

	#endregion déclarations

	#region constructeurs
	
	/// <summary>
	/// Private so the class is used only through its static members.
	/// </summary>
	private VPSHostEnumTools(){}
	#endregion constructeurs

	#region Helper
	
	/// <summary>
	/// Retourne l'adresse du serveur associée à une valeur de l'Enum VPSHostEnum
	/// </summary>
	public static string GetVPSConnectionStringHost(VPSHostEnum value)
	    {
		// Values come in groups of four power levels per site, and all four in a group return the
		// same address, so those hosts differ only by id.
		switch (value)
		    {
		    case VPSHostEnum.Ovh_srvPuissance1Strassbourg:
			return "server-one.example";

		    case VPSHostEnum.Ovh_srvPuissance2Strassbourg:
			return "server-one.example";

		    case VPSHostEnum.Ovh_srvPuissance3Strassbourg:
			return "server-one.example";

		    case VPSHostEnum.Ovh_srvPuissance4Strassbourg:
			return "server-one.example";

		    case VPSHostEnum.FirsHeberg_srvPuissance1Paris:
			return "203.0.113.10";

		    case VPSHostEnum.FirsHeberg_srvPuissance2Paris:
			return "203.0.113.10";

		    case VPSHostEnum.FirsHeberg_srvPuissance3Paris:
			return "203.0.113.10";

		    case VPSHostEnum.FirsHeberg_srvPuissance4Paris:
			return "203.0.113.10";

		    case VPSHostEnum.beHost_srvPuissance1Dreux:
			return "203.0.113.20";

		    case VPSHostEnum.beHost_srvPuissance2Dreux:
			return "203.0.113.20";

		    case VPSHostEnum.beHost_srvPuissance3Dreux:
			return "203.0.113.20";

		    case VPSHostEnum.beHost_srvPuissance4Dreux:
			return "203.0.113.20";

		    case VPSHostEnum.PulseHeberg_srvPuissance1ParisIliad:
			return "203.0.113.30";

		    case VPSHostEnum.PulseHeberg_srvPuissance2ParisIliad:
			return "203.0.113.30";

		    case VPSHostEnum.PulseHeberg_srvPuissance3ParisIliad:
			return "203.0.113.30";

		    case VPSHostEnum.PulseHeberg_srvPuissance4ParisIliad:
			return "203.0.113.30";
		    }

		// Any value without a case, including an undefined number cast to the enum, falls through
		// to an empty address.
		return string.Empty;
	    }

	/// <summary>
	/// vérifier qu'une valeur d'un type nullable peut être considéré comme une valeur valide de l'Enum VPSHostEnum
	/// </summary>
	public static VPSHostEnum GetValue(Nullable<Int16> value)
	    {
		// A null input skips the check and goes to the fallback below.
		if(value.HasValue)
		    {
		    // Only numbers that name a member are converted. A number equal to a declared member's
		    // value returns that member, and an unmatched number goes to the fallback.
		    if (Enum.IsDefined(typeof(VPSHostEnum), value.Value))
			return (VPSHostEnum)Enum.ToObject(typeof(VPSHostEnum), value.Value);
		    }

		// The fallback is the enum value zero, returned whether or not the enum names a member
		// with that number.
		return (VPSHostEnum)Enum.ToObject(typeof(VPSHostEnum), 0);
	    }
	#endregion Helper

	#region Méthodes "factory" de l'Enum VPSHostEnum

	private static VPSHost CreateVPSConnectionStringHost(VPSHostEnum IdVPSConnectionStringHost)
	    {
		var _VPSConnectionStringHost = new VPSHost();

		// The id is the enum's numeric value, so VPSHostList.GetById finds a host by the same
		// number the enum uses.
		_VPSConnectionStringHost.IdServeurVPS = (Int16)IdVPSConnectionStringHost;
		_VPSConnectionStringHost.ServeurAdress = GetVPSConnectionStringHost(IdVPSConnectionStringHost);
		// The built-in address also serves as the appSettings key. If the configuration has an
		// entry under that key, its value is used; otherwise the indexer returns null and the
		// built-in address stays. Because four enum values share each address, one entry changes
		// all four hosts.
		_VPSConnectionStringHost.ServeurAdress = System.Configuration.ConfigurationManager.AppSettings[_VPSConnectionStringHost.ServeurAdress] ?? _VPSConnectionStringHost.ServeurAdress;

		return _VPSConnectionStringHost;
	    }

	public static VPSHostList GetVPSConnectionStringHosts()
	    {
		// The list is built only on the first call. The order of the Add calls below fixes the
		// list order, and that order decides which host the first-match searches return.
		if (m_VPSConnectionStringHosts == null)
		    {
		    m_VPSConnectionStringHosts = new VPSHostList();

		    m_VPSConnectionStringHosts.Add(CreateVPSConnectionStringHost(VPSHostEnum.Ovh_srvPuissance1Strassbourg));
		    m_VPSConnectionStringHosts.Add(CreateVPSConnectionStringHost(VPSHostEnum.Ovh_srvPuissance2Strassbourg));
		    m_VPSConnectionStringHosts.Add(CreateVPSConnectionStringHost(VPSHostEnum.Ovh_srvPuissance3Strassbourg));
		    m_VPSConnectionStringHosts.Add(CreateVPSConnectionStringHost(VPSHostEnum.Ovh_srvPuissance4Strassbourg));
		    m_VPSConnectionStringHosts.Add(CreateVPSConnectionStringHost(VPSHostEnum.FirsHeberg_srvPuissance1Paris));
		    m_VPSConnectionStringHosts.Add(CreateVPSConnectionStringHost(VPSHostEnum.FirsHeberg_srvPuissance2Paris));
		    m_VPSConnectionStringHosts.Add(CreateVPSConnectionStringHost(VPSHostEnum.FirsHeberg_srvPuissance3Paris));
		    m_VPSConnectionStringHosts.Add(CreateVPSConnectionStringHost(VPSHostEnum.FirsHeberg_srvPuissance4Paris));
		    m_VPSConnectionStringHosts.Add(CreateVPSConnectionStringHost(VPSHostEnum.beHost_srvPuissance1Dreux));
		    m_VPSConnectionStringHosts.Add(CreateVPSConnectionStringHost(VPSHostEnum.beHost_srvPuissance2Dreux));
		    m_VPSConnectionStringHosts.Add(CreateVPSConnectionStringHost(VPSHostEnum.beHost_srvPuissance3Dreux));
		    m_VPSConnectionStringHosts.Add(CreateVPSConnectionStringHost(VPSHostEnum.beHost_srvPuissance4Dreux));
		    m_VPSConnectionStringHosts.Add(CreateVPSConnectionStringHost(VPSHostEnum.PulseHeberg_srvPuissance1ParisIliad));
		    m_VPSConnectionStringHosts.Add(CreateVPSConnectionStringHost(VPSHostEnum.PulseHeberg_srvPuissance2ParisIliad));
		    m_VPSConnectionStringHosts.Add(CreateVPSConnectionStringHost(VPSHostEnum.PulseHeberg_srvPuissance3ParisIliad));
		    m_VPSConnectionStringHosts.Add(CreateVPSConnectionStringHost(VPSHostEnum.PulseHeberg_srvPuissance4ParisIliad));
		    }

		return m_VPSConnectionStringHosts;
	    }

	#endregion Méthodes "factory" de l'Enum VPSHostEnum
}

/// <summary>
/// Une liste de VPSHost
/// </summary>
public class VPSHostList : List<VPSHost>
{
	public VPSHostList():base(){}

	public VPSHostList(IEnumerable<VPSHost> collection):base(collection){ }

	#region Méthodes de recherches de VPSHost dans une liste

	/// <summary>
	/// Renvoi une VPSHost à partir de son identifiant primaire
	/// </summary>
	public VPSHost GetById(int id)
	    {
	    // Find returns the first host whose short id equals the int argument, or null when none
	    // does. An id outside the short range never matches.
	    return this.Find(it => it.IdServeurVPS == id);
	    }

	/// <summary>
	/// Renvoi le premier VPSHost marqué comme serveur de test
	/// </summary>
	public VPSHost GetServeurDeTest()
	    {
	    // In lists from GetVPSConnectionStringHosts every flag is false. This search and the two
	    // below therefore return null unless callers have set flags on the hosts.
	    return this.Find(it => it.EstServeurDeTest == true);
	    }

	/// <summary>
	/// Renvoi le premier VPSHost marqué comme serveur de base gratuite
	/// </summary>
	public VPSHost GetServeurBaseGratuit()
	    {
	    return this.Find(it => it.EstServeurBaseGratuit == true);
	    }

	/// <summary>
	/// Renvoi le premier VPSHost marqué comme serveur de secours
	/// </summary>
	public VPSHost GetServeurSecours()
	    {
	    return this.Find(it => it.EstServeurSecours == true);
	    }
	#endregion Méthodes de recherches de VPSHost dans une liste

}
}
