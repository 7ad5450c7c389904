using System;
using System.Collections;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
/// <summary>
/// une classe HELPER qui offre plusieurs fonctionnaliatés sur VPSPuissanceEnum
/// </summary>
public class VPSPuissanceEnumTools
{
	#region déclarations

	/// <summary>
	/// Cached list of power levels, built on first call to GetVPSPuissances and shared by every
	/// caller.
	/// </summary>
	private static VPSPuissanceList m_VPSPuissances = null;

	#endregion déclarations

	#region constructeurs
	
	private VPSPuissanceEnumTools(){}
	#endregion constructeurs

	#region Helper
	
	/// <summary>
	/// Retourne un Libelle associé à une valeur de l'Enum VPSPuissanceEnum
	/// </summary>
	public static string GetPuissance(VPSPuissanceEnum value)
	    {
		// Fixed French labels per power level; an unknown value gives an empty string.
		switch (value)
		    {
		    case VPSPuissanceEnum.PuissancePersonnalisee:
			return "Puissance personnalisée";

		    case VPSPuissanceEnum.Puissance1U:
			return "Puissance : niveau 1";

		    case VPSPuissanceEnum.Puissance2U:
			return "Puissance : niveau 2";

		    case VPSPuissanceEnum.Puissance3U:
			return "Puissance : niveau 3";

		    case VPSPuissanceEnum.Puissance4U:
			return "Puissance : niveau 4";
		    }

		return string.Empty;
	    }

	/// <summary>
	/// vérifier qu'une valeur d'un type nullable peut être considéré comme une valeur valide de l'Enum VPSPuissanceEnum
	/// </summary>
	public static VPSPuissanceEnum GetValue(Nullable<Int16> value)
	    {
		// A null or undefined value falls back to the enum value 0.
		if(value.HasValue)
		    {
		    if (Enum.IsDefined(typeof(VPSPuissanceEnum), value.Value))
			return (VPSPuissanceEnum)Enum.ToObject(typeof(VPSPuissanceEnum), value.Value);
		    }

		return (VPSPuissanceEnum)Enum.ToObject(typeof(VPSPuissanceEnum), 0);
	    }
	#endregion Helper

	#region Méthodes "factory" de l'Enum VPSPuissanceEnum

	/// <summary>
	/// Builds a power entry whose label always comes from GetPuissance, so id and label agree.
	/// </summary>
	private static VPSPuissance CreateVPSPuissance(VPSPuissanceEnum IdVPSPuissance)
	    {
		var _VPSPuissance = new VPSPuissance();

		_VPSPuissance.Id = (Int16)IdVPSPuissance;
		_VPSPuissance.Libelle = GetPuissance(IdVPSPuissance);

		return _VPSPuissance;
	    }

	public static VPSPuissanceList GetVPSPuissances()
	    {
		// Filled once and returned as the same instance on every call.
		if (m_VPSPuissances == null)
		    {
		    m_VPSPuissances = new VPSPuissanceList();

		    // The cached list holds only the entries added here; other enum members are not in it.
		    m_VPSPuissances.Add(CreateVPSPuissance(VPSPuissanceEnum.Puissance1U));
		    m_VPSPuissances.Add(CreateVPSPuissance(VPSPuissanceEnum.Puissance2U));
		    m_VPSPuissances.Add(CreateVPSPuissance(VPSPuissanceEnum.Puissance3U));
		    m_VPSPuissances.Add(CreateVPSPuissance(VPSPuissanceEnum.Puissance4U));
		    }

		return m_VPSPuissances;
	    }

	#endregion Méthodes "factory" de l'Enum VPSPuissanceEnum
}

/// <summary>
/// Une liste de VPSPuissance
/// </summary>
public class VPSPuissanceList : List<VPSPuissance>
{
	public VPSPuissanceList():base(){}

	public VPSPuissanceList(IEnumerable<VPSPuissance> collection):base(collection){ }

	#region Méthodes de recherches de VPSPuissance dans une liste

	/// <summary>
	/// Renvoi une VPSPuissance à partir de son identifiant primaire
	/// </summary>
	public VPSPuissance GetById(Int16 id)
	    {
	    // Returns null when no entry has this id.
	    return this.Find(it => it.Id == id);
	    }
	#endregion Méthodes de recherches de VPSPuissance dans une liste

}
}
