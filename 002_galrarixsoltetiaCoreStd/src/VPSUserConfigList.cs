using System.Collections;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace galrarix.soltetia.CoreStd
{
/// <summary>
/// Une liste de VPSUserConfig
/// </summary>
public class VPSUserConfigList : List<VPSUserConfig>
{
	/// <summary>
	/// List of subscriptions with a lookup by primary key.
	/// </summary>
	public VPSUserConfigList():base(){}

	public VPSUserConfigList(IEnumerable<VPSUserConfig> collection):base(collection){ }

	#region Méthodes de recherches de VPSUserConfig dans une liste

	/// <summary>
	/// Renvoi une VPSUserConfig à partir de son identifiant primaire
	/// </summary>
	public VPSUserConfig GetById(int id)
	    {
	    // Returns the first match, or null when the id is absent.
	    return this.Find(it => it.IdVpsConfig == id);
	    }
	#endregion Méthodes de recherches de VPSUserConfig dans une liste

}
}
