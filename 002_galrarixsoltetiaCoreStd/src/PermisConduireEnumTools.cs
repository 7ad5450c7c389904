/*
 * Maps each PermisConduireEnum member to a full label and a short label, and turns a nullable
 * short back into the enum. It also builds the full list of PermisConduire objects.
 * GetPermisConduires calls CreatePermisConduire once per member. Each object takes its id from the
 * member's numeric value and its Libelle from GetLibelle, so the list's labels always match
 * GetLibelle. All members used here are static and need no particular call order.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
	public class PermisConduireEnumTools
	{
		
		#region Variables Privees
		
		/// <summary>
		/// Not written by GetPermisConduires, which builds each list in a local.
		/// </summary>
		static PermisConduireList m_PermisConduires ;
		#endregion Variables Privees
		
		#region Constructeurs
		/// <summary>
		/// Private, so the class cannot be instantiated and is used only through its static
		/// methods.
		/// </summary>
		private PermisConduireEnumTools()
		{
		}
		#endregion
		
		#region Methodes Publiques
		/// <summary>
		/// Gives the full display label for each listed member. Any value that no case names, such
		/// as an arbitrary integer cast to the enum, gets an empty string.
		/// </summary>
		public static string GetLibelle(PermisConduireEnum value)
		{
			switch (value) {
				case PermisConduireEnum.Permis_A: return "Permis A" ;
				case PermisConduireEnum.Permis_B: return "Permis B" ;
				case PermisConduireEnum.Permis_C: return "Permis C" ;
				case PermisConduireEnum.Permis_D: return "Permis D" ;
				case PermisConduireEnum.Permis_E: return "Permis E" ;
				case PermisConduireEnum.Caces_1: return "CACES 1" ;
				case PermisConduireEnum.Caces_2: return "CACES 2" ;
				case PermisConduireEnum.Caces_3: return "CACES 3" ;
				case PermisConduireEnum.Caces_4: return "CACES 4" ;
				case PermisConduireEnum.Caces_5: return "CACES 5" ;
				case PermisConduireEnum.Caces_6: return "CACES 6" ;
				case PermisConduireEnum.Bateau_CarteMer: return "Bateau Carte mer" ;
				case PermisConduireEnum.Bateau_Cotier: return "Bateau Côtier" ;
				case PermisConduireEnum.Bateau_Fluvial: return "Bateau Fluvial" ;
				case PermisConduireEnum.Bateau_Hauturier: return "Bateau Hauturier" ;
				case PermisConduireEnum.Bateau_Peniche: return "Bateau Péniche" ;
				case PermisConduireEnum.Avion_ATPL: return "Avion ATPL" ;
				case PermisConduireEnum.Avion_CPL: return "Avion CPL" ;
				case PermisConduireEnum.Avion_PPL: return "Avion PPL" ;
				default:
					return string.Empty ;
			}
		}
		
		/// <summary>
		/// Like GetLibelle, but drops the Permis, Bateau or Avion prefix; CACES labels are the same
		/// in both methods. Unknown values yield "Indeterminé" rather than GetLibelle's empty
		/// string.
		/// </summary>
		public static string GetLibelleCourt(PermisConduireEnum value)
		{
			switch (value) {
				case PermisConduireEnum.Permis_A: return "A" ;
				case PermisConduireEnum.Permis_B: return "B" ;
				case PermisConduireEnum.Permis_C: return "C" ;
				case PermisConduireEnum.Permis_D: return "D" ;
				case PermisConduireEnum.Permis_E: return "E" ;
				case PermisConduireEnum.Caces_1: return "CACES 1" ;
				case PermisConduireEnum.Caces_2: return "CACES 2" ;
				case PermisConduireEnum.Caces_3: return "CACES 3" ;
				case PermisConduireEnum.Caces_4: return "CACES 4" ;
				case PermisConduireEnum.Caces_5: return "CACES 5" ;
				case PermisConduireEnum.Caces_6: return "CACES 6" ;
				case PermisConduireEnum.Bateau_CarteMer: return "Carte mer" ;
				case PermisConduireEnum.Bateau_Cotier: return "Côtier" ;
				case PermisConduireEnum.Bateau_Fluvial: return "Fluvial" ;
				case PermisConduireEnum.Bateau_Hauturier: return "Hauturier" ;
				case PermisConduireEnum.Bateau_Peniche: return "Péniche" ;
				case PermisConduireEnum.Avion_ATPL: return "ATPL" ;
				case PermisConduireEnum.Avion_CPL: return "CPL" ;
				case PermisConduireEnum.Avion_PPL: return "PPL" ;
				default:
					return "Indeterminé" ;
			}
		}
		
		/// <summary>
		/// A number that matches a defined member is converted to that member. Null, or a number no
		/// member defines, falls back to the enum value 0. For example, null and an undefined 99
		/// both give the same result as 0.
		/// </summary>
		public static PermisConduireEnum GetValue(Nullable<short> value)
		{
			
			// Une énumérable peut avoir l'une des valeurs définies dans l'énumération
			// sinon on prend la valeur par défaut
			if (value.HasValue) {
				if (Enum.IsDefined(typeof(PermisConduireEnum), value.Value)) {
					return (PermisConduireEnum)Enum
						.ToObject(typeof(PermisConduireEnum), value.Value);
				}
			}
			// Enum.ToObject does not check that the value is defined, so this yields numeric 0
			// even if no member is named for it.
			return (PermisConduireEnum)Enum.ToObject(typeof(PermisConduireEnum), 0);
		}
		
		#endregion Methodes Publiques
		
		#region Methodes Privees
		
		/// <summary>
		/// Each object's id is the member's numeric value cast to short, and its Libelle comes from
		/// GetLibelle. A member with no GetLibelle case would therefore get an empty label.
		/// </summary>
		private static PermisConduire CreatePermisConduire(PermisConduireEnum IdIPermisConduire)
		{
			PermisConduire o = new PermisConduire() ;
			o.id = (short)IdIPermisConduire ;
			o.Libelle = GetLibelle(IdIPermisConduire) ;
			return o;
		}
		
		/// <summary>
		/// Returns a new list on each call, so changes one caller makes to it do not reach other
		/// callers. It holds 19 items in the order they are added here. An enum member appears in
		/// the list only if it is also added here.
		/// </summary>
		public static PermisConduireList GetPermisConduires()
		{
			PermisConduireList m_PermisConduires = new PermisConduireList() ;
			m_PermisConduires.Add(CreatePermisConduire(PermisConduireEnum.Permis_A));
			m_PermisConduires.Add(CreatePermisConduire(PermisConduireEnum.Permis_B));
			m_PermisConduires.Add(CreatePermisConduire(PermisConduireEnum.Permis_C));
			m_PermisConduires.Add(CreatePermisConduire(PermisConduireEnum.Permis_D));
			m_PermisConduires.Add(CreatePermisConduire(PermisConduireEnum.Permis_E));
			m_PermisConduires.Add(CreatePermisConduire(PermisConduireEnum.Caces_1));
			m_PermisConduires.Add(CreatePermisConduire(PermisConduireEnum.Caces_2));
			m_PermisConduires.Add(CreatePermisConduire(PermisConduireEnum.Caces_3));
			m_PermisConduires.Add(CreatePermisConduire(PermisConduireEnum.Caces_4));
			m_PermisConduires.Add(CreatePermisConduire(PermisConduireEnum.Caces_5));
			m_PermisConduires.Add(CreatePermisConduire(PermisConduireEnum.Caces_6));
			m_PermisConduires.Add(CreatePermisConduire(PermisConduireEnum.Bateau_CarteMer));
			m_PermisConduires.Add(CreatePermisConduire(PermisConduireEnum.Bateau_Cotier));
			m_PermisConduires.Add(CreatePermisConduire(PermisConduireEnum.Bateau_Fluvial));
			m_PermisConduires.Add(CreatePermisConduire(PermisConduireEnum.Bateau_Hauturier));
			m_PermisConduires.Add(CreatePermisConduire(PermisConduireEnum.Bateau_Peniche));
			m_PermisConduires.Add(CreatePermisConduire(PermisConduireEnum.Avion_ATPL));
			m_PermisConduires.Add(CreatePermisConduire(PermisConduireEnum.Avion_CPL));
			m_PermisConduires.Add(CreatePermisConduire(PermisConduireEnum.Avion_PPL));
			return(m_PermisConduires);
		}
		
		#endregion Methodes Privees
	}
}
