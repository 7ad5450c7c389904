/*
 * Holds one rental property's description as a plain in-memory record: identifiers, free-text size
 * and capacity, room and bed counts, amenity flags, distance pairs for nearby places, an address,
 * a base tariff object and decimal prices. Each public property reads or writes exactly one
 * private field with no validation or side effect, so an object holds whatever callers last
 * assigned. Initial state comes only from the field initializers, since the constructor body is
 * empty. Nothing links related fields, so keeping a flag consistent with its distance or price is
 * left to the code that fills and reads the object.
 */
using MySql.Data.MySqlClient;

namespace galrarix.soltetia.CoreStd
{
/// <summary>
/// Définition d'un bien immobilier.
/// <br />Class de type métier : hérite de <see cref="galrarix.soltetia.CoreStd.Item" />.
/// </summary>
	public class BienImmobilier : Item
	{
		/// <summary>
		/// Integer key of the property, 0 on a new object until a caller assigns one; the class
		/// never generates or checks it, so two objects can hold the same value.
		/// </summary>
		private int m_IdKey = 0;
		/// <summary>
		/// Property-type identifier held as a short, so values are limited to -32768..32767; like
		/// the key it starts at 0 and is not checked against any list here.
		/// </summary>
		private short m_IdTypeBienImmo = 0;
		/// <summary>
		/// These text fields have no initializer, so they start as null, not as an empty string;
		/// code that formats or compares them must handle null until something assigns them.
		/// </summary>
		private string m_Emplacement;
		/// <summary>
		/// Surface is stored as text rather than a number, so a value such as "45" or "45 m2" is
		/// kept exactly as given and any arithmetic on it needs parsing by the caller.
		/// </summary>
		private string m_Surface;
		/// <summary>
		/// Maximum capacity is also text, not a count, and is not derived from the bed fields
		/// below: two double beds and one single bed would suggest 2*2+1 = 5, but nothing computes
		/// or checks that here.
		/// </summary>
		private string m_CapaciteMax;
		/// <summary>
		/// Room counts are shorts starting at 0; the setters accept negative values, and nothing
		/// checks that bedrooms or bathrooms fit within the total room count.
		/// </summary>
		private short m_NbPiece = 0;
		private short m_NbCuisine = 0;
		private short m_NbChambre = 0;
		private short m_NbSalleBain = 0;
		/// <summary>
		/// Bed counts per kind are independent of EquipementBebeOK, so a baby-bed count above 0
		/// does not set that flag, and the flag can be true with no baby bed counted.
		/// </summary>
		private short m_NbLit1P = 0;
		private short m_NbLit2P = 0;
		private short m_NbLitBebe = 0;
		/// <summary>
		/// Each OK flag starts false, so a new object claims no amenity until a caller sets it; a
		/// false value cannot tell an absent amenity apart from one that was never filled in.
		/// </summary>
		private bool m_CaveOK = false;
		private bool m_BalconOK = false;
		private bool m_AscenseurOK = false;
		private bool m_InterphoneOK = false;
		private bool m_JardinOK = false;
		private bool m_ParkingOK = false;
		private bool m_TerrasseOK = false;
		private bool m_ChemineeOK = false;
		private bool m_AccesHandicapOK = false;
		private bool m_AnimauxAccepterOK = false;
		private bool m_EquipementBebeOK = false;
		private bool m_BienMeublerOK = false;
		/// <summary>
		/// The enclosed-garden and closed-parking flags are separate from JardinOK and ParkingOK;
		/// setting an enclosed variant to true leaves the base flag false unless it is also set.
		/// </summary>
		private bool m_JardinClosOK = false;
		private bool m_ParkingFermerOK = false;
		private bool m_SalleAMangerOK = false;
		private bool m_CuisineEquipeeOK = false;
		private bool m_GardienOK = false;
		private bool m_MaitreNageurOK = false;
		private bool m_FemmeMenageOK = false; 
		private bool m_AgenceNettoyageOK = false;
		/// <summary>
		/// Supply flags pair by name with the TarifFourniture prices further down, but they are
		/// independent fields: a price can be nonzero while its flag is false, and the reverse.
		/// </summary>
		private bool m_FournitureDrapOK = false;
		private bool m_FournitureLingeOK = false;
		private bool m_FournitureVaisselleOK = false;
		/// <summary>
		/// Utility flags such as water, electricity and heating also default to false, so a new
		/// object reports none of them until each is set explicitly.
		/// </summary>
		private bool m_EauPotableOK = false;
		private bool m_ElectriciteOK = false;
		private bool m_ChauffageOK = false;
		private bool m_ClimatisationOK = false;
		private bool m_WifiOK = false;
		private bool m_InternetOK = false;
		private bool m_SanitaireOK = false;
		private bool m_DoucheOK = false;
		private bool m_BaignoireOK = false;
		private bool m_WcOK = false;
		private bool m_WcSeparerOK = false;
		/// <summary>
		/// The heated and covered pool flags do not depend on PiscineOK, so a caller must set all
		/// three to keep them consistent.
		/// </summary>
		private bool m_PiscineOK = false;
		private bool m_PiscineChauffeeOK = false;
		private bool m_PiscineCouverteOK = false;
		private bool m_TobogganAquatiqueOK = false;
		private bool m_SaunaJacuzziOK = false;
		private bool m_JeuAdulteOK = false;
		private bool m_JeuEnfantOK = false;
		private bool m_MiniGolfOK = false;
		private bool m_FrigoOK = false;
		private bool m_LaveVaisselleOK = false;
		private bool m_LaveLingeOK = false;
		private bool m_MicroOndeOK = false;
		private bool m_SalonJardinOK = false;
		private bool m_BarbecueOK = false;
		private bool m_OrdinateurOK = false;
		/// <summary>
		/// Each nearby-place entry is a bool flag followed by a short distance field; both start at
		/// false and 0, and nothing clears the distance when the flag is false or requires one when
		/// it is true.
		/// </summary>
		private bool m_ProximiteMer = false;
		/// <summary>
		/// Distance is a short, so it holds whole numbers only, up to 32767; a fractional value
		/// must be converted by the caller, and 2.6 becomes 3 through Convert.ToInt16 but 2 through
		/// a plain cast.
		/// </summary>
		private short m_KmProximiteMer = 0;
		private bool m_ProximiteMontagne = false;
		private short m_KmProximiteMontagne = 0;
		private bool m_ProximiteLac = false;
		private short m_KmProximiteLac = 0;
		private bool m_ProximiteRiviere = false;
		private short m_KmProximiteRiviere = 0;
		private bool m_ProximiteCampagne = false;
		private short m_KmProximiteCampagne = 0;
		private bool m_ProximiteForet = false;
		private short m_KmProximiteForet = 0;
		private bool m_ProximiteEquitation = false;
		private short m_KmProximiteEquitation = 0;
		private bool m_ProximiteVelo = false;
		private short m_KmProximiteVelo = 0;
		private bool m_ProximiteRandonnee = false;
		private short m_KmProximiteRandonnee = 0;
		private bool m_ProximiteTennis = false;
		private short m_KmProximiteTennis = 0;
		private bool m_ProximiteBaignade = false;
		private short m_KmProximiteBaignade = 0;
		private bool m_ProximitePlongee = false;
		private short m_KmProximitePlongee = 0;
		private bool m_ProximiteSportAerien = false;
		private short m_KmProximiteSportAerien = 0;
		private bool m_ProximiteSportNautique = false;
		private short m_KmProximiteSportNautique = 0;
		private bool m_ProximiteSkiFond = false;
		private short m_KmProximiteSkiFond = 0;
		private bool m_ProximiteSkiPiste = false;
		private short m_KmProximiteSkiPiste = 0;
		private bool m_ProximiteEscalade = false;
		private short m_KmProximiteEscalade = 0;
		private bool m_ProximitePeche = false;
		private short m_KmProximitePeche = 0;
		private bool m_ProximiteCommerce = false;
		private short m_KmProximiteCommerce = 0;
		private bool m_ProximiteGare = false;
		private short m_KmProximiteGare = 0;
		private bool m_ProximiteAeroport = false;
		private short m_KmProximiteAeroport = 0;
		private bool m_ProximiteMetro = false;
		private short m_KmProximiteMetro = 0;
		private bool m_ProximiteDiscotheque = false;
		private short m_KmProximiteDiscotheque = 0;
		private bool m_ProximitePiscine = false;
		private short m_KmProximitePiscine = 0;
		private bool m_ProximiteRestaurant = false;
		private short m_KmProximiteRestaurant = 0;
		private bool m_ProximiteThalasso = false;
		private short m_KmProximiteThalasso = 0;
		private bool m_ProximiteCasino = false;
		private short m_KmProximiteCasino = 0;
		private bool m_ProximiteFerme = false;
		private short m_KmProximiteFerme = 0;
		/// <summary>
		/// Free-text complements to the proximity pairs; like the other strings they are null on a
		/// new object.
		/// </summary>
		private string m_ProximiteComplement;
		private string m_ProximiteEventConnu;
		/// <summary>
		/// The address starts as a fresh Adresse instance, so reading AdresseBien on a new object
		/// needs no null check; the setter later replaces it with whatever is passed, without any
		/// check.
		/// </summary>
		private Adresse m_AdresseBien = new Adresse();
		/// <summary>
		/// Same pattern for the base tariff object: created at construction and replaceable through
		/// TarifBaseItem; the decimal prices below are separate fields and are neither read from
		/// nor copied into it here.
		/// </summary>
		private TarifsBaseItem m_TarifBaseItem = new TarifsBaseItem();
		/// <summary>
		/// Meal prices and the other decimal charges start at 0 and accept any decimal, negative
		/// included; a stored 0 cannot be told apart from a price that was never set.
		/// </summary>
		private decimal m_TarifRepasMatin = 0;
		private decimal m_TarifRepasMidi = 0;
		private decimal m_TarifRepasSoir = 0;
		private decimal m_TarifHonoraireAgence = 0;
		private decimal m_TarifNettoyageFinSejour = 0;
		/// <summary>
		/// Held as a decimal with no scale enforced, so the class does not fix whether 5 means five
		/// percent or 0.05 does; that convention belongs to the code that reads it.
		/// </summary>
		private decimal m_TarifPourcentageAssurance = 0;
		private decimal m_TarifTaxeSejour = 0;
		/// <summary>
		/// Per-person surcharges for an extra adult or child; the class only stores them and
		/// computes no totals, so two extra adults at 15 must be multiplied to 30 by the caller.
		/// </summary>
		private decimal m_TarifAdultSupp = 0;
		private decimal m_TarifEnfantSupp = 0;
		/// <summary>
		/// Supply prices sit beside the matching FournitureDrapOK, FournitureLingeOK and
		/// FournitureVaisselleOK flags by name only; changing one never changes the other.
		/// </summary>
		private decimal m_TarifFournitureDrap = 0;
		private decimal m_TarifFournitureLinge = 0;
		private decimal m_TarifFournitureVaisselle = 0;
		private decimal m_TarifAnimal = 0;
		/// <summary>
		/// Service and utility prices match flags above by name, such as FemmeMenageOK, InternetOK,
		/// ChauffageOK, ElectriciteOK, OrdinateurOK and WifiOK, yet no link between them is
		/// enforced.
		/// </summary>
		private decimal m_TarifFemmeMenage = 0;
		private decimal m_TarifInternet = 0;
		private decimal m_TarifChauffage = 0;
		private decimal m_TarifElec = 0;
		private decimal m_TarifOrdinateur = 0;
		private decimal m_TarifGaz = 0;
		private decimal m_TarifEau = 0;
		private decimal m_TarifWifi = 0;


		/// <summary>
		/// Each property below is a direct pass-through to its backing field: the getter returns it
		/// and the setter overwrites it, with no validation or change notification.
		/// </summary>
		public short IdTypeBienImmo { get { return this.m_IdTypeBienImmo; } set { this.m_IdTypeBienImmo = value; } }
		public Adresse AdresseBien { get { return this.m_AdresseBien; } set { this.m_AdresseBien = value; } }
		public int IdKey { get { return this.m_IdKey; } set { this.m_IdKey = value; } }
		/// <summary>
		/// String getters return the raw stored text; no trimming, formatting or null-to-empty
		/// conversion happens here.
		/// </summary>
		public string Surface { get { return this.m_Surface; } set { this.m_Surface = value; } }
		public string Emplacement { get { return this.m_Emplacement; } set { this.m_Emplacement = value; } }
		public string CapaciteMax { get { return this.m_CapaciteMax; } set { this.m_CapaciteMax = value; } }
		/// <summary>
		/// Count setters take short values, so a caller holding an int must cast, and in an
		/// unchecked context a cast of 40000 to short wraps to -25536 instead of failing.
		/// </summary>
		public short NbPiece { get { return this.m_NbPiece; } set { this.m_NbPiece = value; } }
		public short NbCuisine { get { return this.m_NbCuisine; } set { this.m_NbCuisine = value; } }
		public short NbChambre { get { return this.m_NbChambre; } set { this.m_NbChambre = value; } }
		public short NbSalleBain { get { return this.m_NbSalleBain; } set { this.m_NbSalleBain = value; } }
		public short NbLit1P { get { return this.m_NbLit1P; } set { this.m_NbLit1P = value; } }
		public short NbLit2P { get { return this.m_NbLit2P; } set { this.m_NbLit2P = value; } }
		public short NbLitBebe { get { return this.m_NbLitBebe; } set { this.m_NbLitBebe = value; } }
		/// <summary>
		/// Flag properties read and write one bool each; setting one has no effect on any other
		/// flag, including the related pool, garden and parking variants.
		/// </summary>
		public bool CaveOK { get { return this.m_CaveOK; } set { this.m_CaveOK = value; } }
		public bool BalconOK { get { return this.m_BalconOK; } set { this.m_BalconOK = value; } }
		public bool AscenseurOK { get { return this.m_AscenseurOK; } set { this.m_AscenseurOK = value; } }
		public bool InterphoneOK { get { return this.m_InterphoneOK; } set { this.m_InterphoneOK = value; } }
		public bool JardinOK { get { return this.m_JardinOK; } set { this.m_JardinOK = value; } }
		public bool ParkingOK { get { return this.m_ParkingOK; } set { this.m_ParkingOK = value; } }
		public bool TerrasseOK { get { return this.m_TerrasseOK; } set { this.m_TerrasseOK = value; } }
		public bool ChemineeOK { get { return this.m_ChemineeOK; } set { this.m_ChemineeOK = value; } }
		public bool AccesHandicapOK { get { return this.m_AccesHandicapOK; } set { this.m_AccesHandicapOK = value; } }
		public bool AnimauxAccepterOK { get { return this.m_AnimauxAccepterOK; } set { this.m_AnimauxAccepterOK = value; } }
		public bool EquipementBebeOK { get { return this.m_EquipementBebeOK; } set { this.m_EquipementBebeOK = value; } }
		public bool BienMeublerOK { get { return this.m_BienMeublerOK; } set { this.m_BienMeublerOK = value; } }
		public bool JardinClosOK { get { return this.m_JardinClosOK; } set { this.m_JardinClosOK = value; } }
		public bool ParkingFermerOK { get { return this.m_ParkingFermerOK; } set { this.m_ParkingFermerOK = value; } }
		public bool SalleAMangerOK { get { return this.m_SalleAMangerOK; } set { this.m_SalleAMangerOK = value; } }
		public bool CuisineEquipeeOK { get { return this.m_CuisineEquipeeOK; } set { this.m_CuisineEquipeeOK = value; } }
		public bool GardienOK { get { return this.m_GardienOK; } set { this.m_GardienOK = value; } }
		public bool MaitreNageurOK { get { return this.m_MaitreNageurOK; } set { this.m_MaitreNageurOK = value; } }
		public bool FemmeMenageOK { get { return this.m_FemmeMenageOK; } set { this.m_FemmeMenageOK = value; } }
		public bool AgenceNettoyageOK { get { return this.m_AgenceNettoyageOK; } set { this.m_AgenceNettoyageOK = value; } }
		public bool FournitureDrapOK { get { return this.m_FournitureDrapOK; } set { this.m_FournitureDrapOK = value; } }
		public bool FournitureLingeOK { get { return this.m_FournitureLingeOK; } set { this.m_FournitureLingeOK = value; } }
		public bool FournitureVaisselleOK { get { return this.m_FournitureVaisselleOK; } set { this.m_FournitureVaisselleOK = value; } }
		public bool EauPotableOK { get { return this.m_EauPotableOK; } set { this.m_EauPotableOK = value; } }
		public bool ElectriciteOK { get { return this.m_ElectriciteOK; } set { this.m_ElectriciteOK = value; } }
		public bool ChauffageOK { get { return this.m_ChauffageOK; } set { this.m_ChauffageOK = value; } }
		public bool ClimatisationOK { get { return this.m_ClimatisationOK; } set { this.m_ClimatisationOK = value; } }
		public bool WifiOK { get { return this.m_WifiOK; } set { this.m_WifiOK = value; } }
		public bool InternetOK { get { return this.m_InternetOK; } set { this.m_InternetOK = value; } }
		public bool SanitaireOK { get { return this.m_SanitaireOK; } set { this.m_SanitaireOK = value; } }
		public bool DoucheOK { get { return this.m_DoucheOK; } set { this.m_DoucheOK = value; } }
		public bool BaignoireOK { get { return this.m_BaignoireOK; } set { this.m_BaignoireOK = value; } }
		public bool WcOK { get { return this.m_WcOK; } set { this.m_WcOK = value; } }
		public bool WcSeparerOK { get { return this.m_WcSeparerOK; } set { this.m_WcSeparerOK = value; } }
		public bool PiscineOK { get { return this.m_PiscineOK; } set { this.m_PiscineOK = value; } }
		public bool PiscineChauffeeOK { get { return this.m_PiscineChauffeeOK; } set { this.m_PiscineChauffeeOK = value; } }
		public bool PiscineCouverteOK { get { return this.m_PiscineCouverteOK; } set { this.m_PiscineCouverteOK = value; } }
		public bool TobogganAquatiqueOK { get { return this.m_TobogganAquatiqueOK; } set { this.m_TobogganAquatiqueOK = value; } }
		public bool SaunaJacuzziOK { get { return this.m_SaunaJacuzziOK; } set { this.m_SaunaJacuzziOK = value; } }
		public bool JeuAdulteOK { get { return this.m_JeuAdulteOK; } set { this.m_JeuAdulteOK = value; } }
		public bool JeuEnfantOK { get { return this.m_JeuEnfantOK; } set { this.m_JeuEnfantOK = value; } }
		public bool MiniGolfOK { get { return this.m_MiniGolfOK; } set { this.m_MiniGolfOK = value; } }
		public bool FrigoOK { get { return this.m_FrigoOK; } set { this.m_FrigoOK = value; } }
		public bool LaveVaisselleOK { get { return this.m_LaveVaisselleOK; } set { this.m_LaveVaisselleOK = value; } }
		public bool LaveLingeOK { get { return this.m_LaveLingeOK; } set { this.m_LaveLingeOK = value; } }
		public bool MicroOndeOK { get { return this.m_MicroOndeOK; } set { this.m_MicroOndeOK = value; } }
		public bool SalonJardinOK { get { return this.m_SalonJardinOK; } set { this.m_SalonJardinOK = value; } }
		public bool BarbecueOK { get { return this.m_BarbecueOK; } set { this.m_BarbecueOK = value; } }
		public bool OrdinateurOK { get { return this.m_OrdinateurOK; } set { this.m_OrdinateurOK = value; } }
		/// <summary>
		/// Proximity properties follow the same flag-then-distance order as their fields; callers
		/// must set both, since KmProximiteMer keeps its old value when ProximiteMer is set to
		/// false.
		/// </summary>
		public bool ProximiteMer { get { return this.m_ProximiteMer; } set { this.m_ProximiteMer = value; } }
		public short KmProximiteMer { get { return this.m_KmProximiteMer; } set { this.m_KmProximiteMer = value; } }
		public bool ProximiteMontagne { get { return this.m_ProximiteMontagne; } set { this.m_ProximiteMontagne = value; } }
		public short KmProximiteMontagne { get { return this.m_KmProximiteMontagne; } set { this.m_KmProximiteMontagne = value; } }
		public bool ProximiteLac { get { return this.m_ProximiteLac; } set { this.m_ProximiteLac = value; } }
		public short KmProximiteLac { get { return this.m_KmProximiteLac; } set { this.m_KmProximiteLac = value; } }
		public bool ProximiteRiviere { get { return this.m_ProximiteRiviere; } set { this.m_ProximiteRiviere = value; } }
		public short KmProximiteRiviere { get { return this.m_KmProximiteRiviere; } set { this.m_KmProximiteRiviere = value; } }
		public bool ProximiteCampagne { get { return this.m_ProximiteCampagne; } set { this.m_ProximiteCampagne = value; } }
		public short KmProximiteCampagne { get { return this.m_KmProximiteCampagne; } set { this.m_KmProximiteCampagne = value; } }
		public bool ProximiteForet { get { return this.m_ProximiteForet; } set { this.m_ProximiteForet = value; } }
		public short KmProximiteForet { get { return this.m_KmProximiteForet; } set { this.m_KmProximiteForet = value; } }
		public bool ProximiteEquitation { get { return this.m_ProximiteEquitation; } set { this.m_ProximiteEquitation = value; } }
		public short KmProximiteEquitation { get { return this.m_KmProximiteEquitation; } set { this.m_KmProximiteEquitation = value; } }
		public bool ProximiteVelo { get { return this.m_ProximiteVelo; } set { this.m_ProximiteVelo = value; } }
		public short KmProximiteVelo { get { return this.m_KmProximiteVelo; } set { this.m_KmProximiteVelo = value; } }
		public bool ProximiteRandonnee { get { return this.m_ProximiteRandonnee; } set { this.m_ProximiteRandonnee = value; } }
		public short KmProximiteRandonnee { get { return this.m_KmProximiteRandonnee; } set { this.m_KmProximiteRandonnee = value; } }
		public bool ProximiteTennis { get { return this.m_ProximiteTennis; } set { this.m_ProximiteTennis = value; } }
		public short KmProximiteTennis { get { return this.m_KmProximiteTennis; } set { this.m_KmProximiteTennis = value; } }
		public bool ProximiteBaignade { get { return this.m_ProximiteBaignade; } set { this.m_ProximiteBaignade = value; } }
		public short KmProximiteBaignade { get { return this.m_KmProximiteBaignade; } set { this.m_KmProximiteBaignade = value; } }
		public bool ProximitePlongee { get { return this.m_ProximitePlongee; } set { this.m_ProximitePlongee = value; } }
		public short KmProximitePlongee { get { return this.m_KmProximitePlongee; } set { this.m_KmProximitePlongee = value; } }
		public bool ProximiteSportAerien { get { return this.m_ProximiteSportAerien; } set { this.m_ProximiteSportAerien = value; } }
		public short KmProximiteSportAerien { get { return this.m_KmProximiteSportAerien; } set { this.m_KmProximiteSportAerien = value; } }
		public bool ProximiteSportNautique { get { return this.m_ProximiteSportNautique; } set { this.m_ProximiteSportNautique = value; } }
		public short KmProximiteSportNautique { get { return this.m_KmProximiteSportNautique; } set { this.m_KmProximiteSportNautique = value; } }
		public bool ProximiteSkiFond { get { return this.m_ProximiteSkiFond; } set { this.m_ProximiteSkiFond = value; } }
		public short KmProximiteSkiFond { get { return this.m_KmProximiteSkiFond; } set { this.m_KmProximiteSkiFond = value; } }
		public bool ProximiteSkiPiste { get { return this.m_ProximiteSkiPiste; } set { this.m_ProximiteSkiPiste = value; } }
		public short KmProximiteSkiPiste { get { return this.m_KmProximiteSkiPiste; } set { this.m_KmProximiteSkiPiste = value; } }
		public bool ProximiteEscalade { get { return this.m_ProximiteEscalade; } set { this.m_ProximiteEscalade = value; } }
		public short KmProximiteEscalade { get { return this.m_KmProximiteEscalade; } set { this.m_KmProximiteEscalade = value; } }
		public bool ProximitePeche { get { return this.m_ProximitePeche; } set { this.m_ProximitePeche = value; } }
		public short KmProximitePeche { get { return this.m_KmProximitePeche; } set { this.m_KmProximitePeche = value; } }
		public bool ProximiteCommerce { get { return this.m_ProximiteCommerce; } set { this.m_ProximiteCommerce = value; } }
		public short KmProximiteCommerce { get { return this.m_KmProximiteCommerce; } set { this.m_KmProximiteCommerce = value; } }
		public bool ProximiteGare { get { return this.m_ProximiteGare; } set { this.m_ProximiteGare = value; } }
		public short KmProximiteGare { get { return this.m_KmProximiteGare; } set { this.m_KmProximiteGare = value; } }
		public bool ProximiteAeroport { get { return this.m_ProximiteAeroport; } set { this.m_ProximiteAeroport = value; } }
		public short KmProximiteAeroport { get { return this.m_KmProximiteAeroport; } set { this.m_KmProximiteAeroport = value; } }
		public bool ProximiteMetro { get { return this.m_ProximiteMetro; } set { this.m_ProximiteMetro = value; } }
		public short KmProximiteMetro { get { return this.m_KmProximiteMetro; } set { this.m_KmProximiteMetro = value; } }
		public bool ProximiteDiscotheque { get { return this.m_ProximiteDiscotheque; } set { this.m_ProximiteDiscotheque = value; } }
		public short KmProximiteDiscotheque { get { return this.m_KmProximiteDiscotheque; } set { this.m_KmProximiteDiscotheque = value; } }
		public bool ProximitePiscine { get { return this.m_ProximitePiscine; } set { this.m_ProximitePiscine = value; } }
		public short KmProximitePiscine { get { return this.m_KmProximitePiscine; } set { this.m_KmProximitePiscine = value; } }
		public bool ProximiteRestaurant { get { return this.m_ProximiteRestaurant; } set { this.m_ProximiteRestaurant = value; } }
		public short KmProximiteRestaurant { get { return this.m_KmProximiteRestaurant; } set { this.m_KmProximiteRestaurant = value; } }
		public bool ProximiteThalasso { get { return this.m_ProximiteThalasso; } set { this.m_ProximiteThalasso = value; } }
		public short KmProximiteThalasso { get { return this.m_KmProximiteThalasso; } set { this.m_KmProximiteThalasso = value; } }
		public bool ProximiteCasino { get { return this.m_ProximiteCasino; } set { this.m_ProximiteCasino = value; } }
		public short KmProximiteCasino { get { return this.m_KmProximiteCasino; } set { this.m_KmProximiteCasino = value; } }
		public bool ProximiteFerme { get { return this.m_ProximiteFerme; } set { this.m_ProximiteFerme = value; } }
		public short KmProximiteFerme { get { return this.m_KmProximiteFerme; } set { this.m_KmProximiteFerme = value; } }
		/// <summary>
		/// Free-text proximity notes are returned as stored, null until assigned.
		/// </summary>
		public string ProximiteComplement { get { return this.m_ProximiteComplement; } set { this.m_ProximiteComplement = value; } }
		public string ProximiteEventConnu { get { return this.m_ProximiteEventConnu; } set { this.m_ProximiteEventConnu = value; } }
		/// <summary>
		/// Replaces the whole base tariff object; the decimal tariff properties that follow are not
		/// affected by this assignment.
		/// </summary>
		public TarifsBaseItem TarifBaseItem { get { return this.m_TarifBaseItem; } set { this.m_TarifBaseItem = value; } }
		public decimal TarifRepasMatin { get { return this.m_TarifRepasMatin; } set { this.m_TarifRepasMatin = value; } }
		public decimal TarifRepasMidi { get { return this.m_TarifRepasMidi; } set { this.m_TarifRepasMidi = value; } }
		public decimal TarifRepasSoir { get { return this.m_TarifRepasSoir; } set { this.m_TarifRepasSoir = value; } }
		public decimal TarifHonoraireAgence { get { return this.m_TarifHonoraireAgence; } set { this.m_TarifHonoraireAgence = value; } }
		public decimal TarifNettoyageFinSejour { get { return this.m_TarifNettoyageFinSejour; } set { this.m_TarifNettoyageFinSejour = value; } }
		/// <summary>
		/// Only property whose name drops the Tarif prefix of its field; it reads and writes
		/// m_TarifPourcentageAssurance, so field and property names do not match one to one here.
		/// </summary>
		public decimal PourcentageAssurance { get { return this.m_TarifPourcentageAssurance; } set { this.m_TarifPourcentageAssurance = value; } }
		/// <summary>
		/// Stored as a single decimal with no unit or basis attached; whether it applies per
		/// person, per night or per stay is decided by the code that uses it.
		/// </summary>
		public decimal TarifTaxeSejour { get { return this.m_TarifTaxeSejour; } set { this.m_TarifTaxeSejour = value; } }
		public decimal TarifAdultSupp { get { return this.m_TarifAdultSupp; } set { this.m_TarifAdultSupp = value; } }
		public decimal TarifEnfantSupp { get { return this.m_TarifEnfantSupp; } set { this.m_TarifEnfantSupp = value; } }
		public decimal TarifFournitureDrap { get { return this.m_TarifFournitureDrap; } set { this.m_TarifFournitureDrap = value; } }
		public decimal TarifFournitureLinge { get { return this.m_TarifFournitureLinge; } set { this.m_TarifFournitureLinge = value; } }
		public decimal TarifFournitureVaisselle { get { return this.m_TarifFournitureVaisselle; } set { this.m_TarifFournitureVaisselle = value; } }
		public decimal TarifAnimal { get { return this.m_TarifAnimal; } set { this.m_TarifAnimal = value; } }
		public decimal TarifFemmeMenage { get { return this.m_TarifFemmeMenage; } set { this.m_TarifFemmeMenage = value; } }
		public decimal TarifInternet { get { return this.m_TarifInternet; } set { this.m_TarifInternet = value; } }
		public decimal TarifChauffage { get { return this.m_TarifChauffage; } set { this.m_TarifChauffage = value; } }
		public decimal TarifElec { get { return this.m_TarifElec; } set { this.m_TarifElec = value; } }
		public decimal TarifOrdinateur { get { return this.m_TarifOrdinateur; } set { this.m_TarifOrdinateur = value; } }
		public decimal TarifGaz { get { return this.m_TarifGaz; } set { this.m_TarifGaz = value; } }
		public decimal TarifEau { get { return this.m_TarifEau; } set { this.m_TarifEau = value; } }
		/// <summary>
		/// Last of the price properties; like the others it stores the given decimal as is, with no
		/// rounding to cents, so 9.999 stays 9.999.
		/// </summary>
		public decimal TarifWifi { get { return this.m_TarifWifi; } set { this.m_TarifWifi = value; } }



/// <summary>
/// Retourne une the class
/// </summary>
		public BienImmobilier() { }
	}
}
