/*
 * Holds the descriptive, technical, stock-location, transport and sale data of one equipment
 * record as a flat set of read-write properties layered on Item. Every public property passes
 * straight through to a private m_-prefixed field, with no validation, conversion, defaulting or
 * change notification. Callers may therefore set and read values in any order, and a getter
 * returns exactly what its setter last stored. Most measurements are free-text strings, features
 * are bools, prices are decimals and two dates are DateTime values. Only m_TarifBaseItem starts
 * with a non-default value.
 */
using System;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
  /// <summary>
  /// Declares no constructor, so the compiler-supplied parameterless one is used. Every field below
  /// therefore starts at its type default: strings null, bools false, decimals and integers 0,
  /// DateTime fields DateTime.MinValue. The one exception is m_TarifBaseItem, which has an
  /// initializer. No method here reads one field to compute another, so no value is derived from
  /// any other.
  /// </summary>
  public  class MaterielTP:Item
    {
        /// <summary>
        /// DebuggerBrowsable(Never) hides the backing field from debugger variable windows, so each
        /// value is shown once, under its public property, instead of twice. Only the fields that
        /// carry the attribute are hidden this way. The initializer runs as part of construction,
        /// so a new object already holds a TarifsBaseItem from that type's parameterless
        /// constructor before any caller assigns one.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        TarifsBaseItem m_TarifBaseItem = new TarifsBaseItem();
        /// <summary>
        /// Starts at 0 and accepts any int through the idKey setter, including negatives. Nothing
        /// in this class assigns or checks it, so a fresh object reports 0 until a caller sets a
        /// key.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        int m_idKey;
        /// <summary>
        /// Like the other string fields, this starts as null, not as an empty string. Code that
        /// reads the property should treat null as "never set" unless a caller always assigns a
        /// value first.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_NumSerie;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Marque;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Modele;
        /// <summary>
        /// The year is kept as text, not as a number or DateTime. No range or format check applies,
        /// so "12x" is stored as readily as a four-digit year. Any numeric use requires parsing by
        /// the caller.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Annee;
        /// <summary>
        /// Stored verbatim as a string, so leading zeros and any check characters in a barcode
        /// survive. They would be lost if it were held as an integer, where "00123" would become
        /// 123.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_CodeBarre;
        /// <summary>
        /// A single free-text value. Nothing here records whether the figure is hours or
        /// kilometres, so that unit has to be carried inside the text or known by the caller.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_NbHeureKm;
        /// <summary>
        /// Starts as DateTime.MinValue, because the type default of a DateTime is not null. A
        /// caller testing whether a revision date was ever set has to compare with
        /// DateTime.MinValue or default(DateTime).
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        DateTime m_DateRevision;
        /// <summary>
        /// Kept as one string, not as a collection, so any list of compatible items has to be
        /// packed into, and split out of, this text by the caller.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_MaterielCompatible;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_RemarqueLoc;
        /// <summary>
        /// A short holds only -32768 to 32767. Assigning from an int needs an explicit cast, and in
        /// an unchecked context (short)40000 wraps to -25536 rather than failing. It starts at 0.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        short m_IdPermisNecessaire;
        /// <summary>
        /// The stock location is split across six independent strings (agence, bâtiment,
        /// emplacement, parking, allée, étage). No field is derived from another, so changing one
        /// leaves the other five as they were.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_StockAgence;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_StockBatiment;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_StockEmplacement;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_StockParking;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_StockAllee;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_StockEtage;
        /// <summary>
        /// These transport dimensions are separate fields from Longueur, Largeur and Hauteur
        /// further down. Setting one set never updates the other.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_LargeurTransport;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_HauteurTransport;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_LongeurTransport;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_PoidsTotalTransport;
        /// <summary>
        /// Stored only as set. It is not computed from the transport dimensions or
        /// PoidsTotalTransport, so it can disagree with them if the caller does not keep them
        /// consistent.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_NecessiteConvoiExceptionnel;
        /// <summary>
        /// Stored as text with no unit field, so "1200" and "1,2 m" are equally accepted. Ordinal
        /// string comparison sorts "1200" before "900" because '1' precedes '9', so numeric
        /// ordering needs parsing first.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Longueur;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Largeur;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Hauteur;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Diametre;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_CapaciteReservoir;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Poids;
        /// <summary>
        /// PTAC and PTRA are independent strings. No relation between them, or with Poids, is
        /// enforced.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_PoidsPTAC;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_PoidsPTRA;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Autonomie;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Consommation;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_DimensionBenne;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_CapaciteBenne;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_DimensionPlateau;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_HauteurLevage;
        /// <summary>
        /// Two separate slots for a lifting capacity. Neither is derived from, or checked against,
        /// the other or HauteurLevage.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_CapaciteLevage1;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_CapaciteLevage2;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_PorteeAPlat;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_SortieTelescopique;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_HauteurDeversement;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Fourche;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Profondeur;
        /// <summary>
        /// m_Prof_Fouille, m_Profondeur and m_ProfondeurCoupe are three unrelated fields. Each has
        /// its own property and none falls back to another when null.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Prof_Fouille;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_ProfondeurCoupe;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_FrequenceVibration;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_RayonBraquage;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_RayonAction;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_ForceCentrifuge;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_ForceDeFrappe;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_NombreVitesse;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Cadence;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Portee;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Bruit;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Debit;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Puissance;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_VitesseMaxi;
        /// <summary>
        /// MarcheAvant and MarcheArriere are independent flags, so all four combinations of true
        /// and false can be stored. Both start false.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_MarcheAvant;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_MarcheArriere;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_Telecommande;
        /// <summary>
        /// Roue and Chenille are independent bools, so a record may have both, either or neither
        /// set. Nothing makes them mutually exclusive.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_Roue;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_Chenille;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_Lumiere;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_Homologuer;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_Tracter;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_Autoporter;
        /// <summary>
        /// The three prices are decimals and start at 0. Decimal keeps base-10 fractions exact, so
        /// 0.1m + 0.2m equals 0.3m, which double arithmetic does not guarantee. No ordering between
        /// TarifAchat, TarifVenteMini and TarifVenteConseille is enforced here.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        decimal m_TarifAchat;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        decimal m_TarifVenteConseille;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        decimal m_TarifVenteMini;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_AccessoireFourniVente;
        /// <summary>
        /// Like m_DateRevision, this starts as DateTime.MinValue, which callers must read as "no
        /// date set" if they need that state.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        DateTime m_DateDisponibiliteVente;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_RemarqueVente;
        /// <summary>
        /// The description is kept in three formats (plain text, RTF and HTML) as three unrelated
        /// strings. Setting one does not convert or clear the others, so keeping them in step is
        /// the caller's job.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_DescriptifEnTextBrut;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
		string m_DescriptifEnTextRtf;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_DescriptifEnTextHtml;
        /// <summary>
        /// Starts false, so a newly built record is not flagged for publication until a caller sets
        /// PublierSurInternet to true.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
		bool m_PublierSurInternet;
        /// <summary>
        /// From here on, the technical characteristics are free-text strings that keep whatever
        /// wording and units the caller supplies. They start null.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Couple;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_RoueMotrice;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_EffortRelevage;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Empattement;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Cylindree;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_RoueDirectrice;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Freins;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_LargeurTravail;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_PuissanceRequise;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_PuissanceFournie;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Precision;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_VitesseRotation;
        /// <summary>
        /// Lower-case name, but it is the backing field of the Position property. Searches for
        /// m_Position will not find it.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_position;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_GardeAuSol;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Matiere;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Suspension;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_DentCouteaux;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Porte;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Contenance;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Attelage;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Transmission;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Essieu;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Moteur;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Type;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Inclinaison;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_DiametreTravail;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Bennage;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Pression;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Chassis;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Surface;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Deport;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_StructureItem;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Voltage;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Amperage;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Carburant;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Temperature;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_HauteurTravail;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Palier;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_DimensionReplier;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Nacelle;
        /// <summary>
        /// Equipment flags. Each is an independent bool starting at false, and none implies or
        /// excludes another.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_PriseForceAvant;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_PriseForceArriere;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_Cabine;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_Frigorifique;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_Etanche;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_Treuil;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_Isolation;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_ArceauSecurite;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_Chauffage;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_Climatisation;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_Laser;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_Camera;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_TraceurGPS;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_PuceRFID;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_AvertisseurSonor;
        /// <summary>
        /// A string like the other measurements, so a value such as "3,5" with a comma decimal
        /// separator is stored unchanged. Turning it into a number is left to callers and depends
        /// on the culture they parse with.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Volume;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Groupe;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_BoiteVitesse;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_PneuAvant;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_PneuArriere;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_NbPlace;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_NbPlaceAssise;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Temps0a100kmh;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Temps1000mDA;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Categorie;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Capacite;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Coffre;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Taille;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Age;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Couleur;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Palmares;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Discipline;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_NbCouchage;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Utilisation;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_TirantEau;
        /// <summary>
        /// Kept separately from m_Moteur and m_Puissance. m_PuissanceMoteurCV is its own string and
        /// is not derived from m_Puissance.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_MarqueMoteur;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_PuissanceMoteurCV;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Dimension;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Finition;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_ConnectiqueProtocole;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Effets;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Amplification;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_CompositionPack;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_EquipementComplement;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_ClassementFeu;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Alimentation;
        /// <summary>
        /// More independent feature flags, all false by default.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_Radio;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_Decapotable;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_Demarreur;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_Sanitaire;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_PossibiliteChauffeur;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_Sondeur;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_BainSoleilAvant;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_BainSoleilArriere;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_PiloteAutomatique;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_Prise220V;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_Douche;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_DouchedePont;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_EchelleBain;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_SalleEau;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_TaudDeSoleil;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_EauChaude;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_EauFroide;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_VHF;
        /// <summary>
        /// This is the last field marked DebuggerBrowsable(Never).
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        bool m_AssistanceElectrique;
        /// <summary>
        /// These fields have no DebuggerBrowsable attribute, so debugger variable windows list each
        /// of them alongside its public property. Their defaults are the same as the other fields:
        /// false for the bools below.
        /// </summary>
        bool m_Isotherme;
        bool m_Blindage;
        bool m_EquiperDeRangement;
        bool m_EquipementDeSecours;
        bool m_EquipementIncendie;
        bool m_Alimentaire;
        /// <summary>
        /// Strings starting at null, like the earlier measurement fields. The debugger shows them
        /// next to their properties because they lack the attribute.
        /// </summary>
        string m_ChargeUtile;
        string m_ChargeMaxi;
        string m_Turbo;
        string m_Envergure;
        string m_ForceArrachement;
        string m_RayonFouille;
        string m_RegimeMoteur;
        string m_Batterie;
        string m_DimensionChenille;
        string m_DimensionCabine;
        string m_Rendement;
        /// <summary>
        /// Every property from here on is a plain get/set pair over its field. The getter returns
        /// the last value stored and the setter overwrites it with no checks. Null is accepted by
        /// every string setter, and no event is raised on change.
        /// </summary>
        public string Couple
        {
            get { return m_Couple; }
            set { m_Couple = value; }
        }
        public string RoueMotrice
        {
            get { return m_RoueMotrice; }
            set { m_RoueMotrice = value; }
        }
        public string EffortRelevage
        {
            get { return m_EffortRelevage; }
            set { m_EffortRelevage = value; }
        }
        public string Empattement
        {
            get { return m_Empattement; }
            set { m_Empattement = value; }
        }
        public string Cylindree
        {
            get { return m_Cylindree; }
            set { m_Cylindree = value; }
        }
        public string RoueDirectrice
        {
            get { return m_RoueDirectrice; }
            set { m_RoueDirectrice = value; }
        }
        public string Freins
        {
            get { return m_Freins; }
            set { m_Freins = value; }
        }
        public string LargeurTravail
        {
            get { return m_LargeurTravail; }
            set { m_LargeurTravail = value; }
        }
        public string PuissanceRequise
        {
            get { return m_PuissanceRequise; }
            set { m_PuissanceRequise = value; }
        }
        public string PuissanceFournie
        {
            get { return m_PuissanceFournie; }
            set { m_PuissanceFournie = value; }
        }
        public string Precision
        {
            get { return m_Precision; }
            set { m_Precision = value; }
        }
        public string VitesseRotation
        {
            get { return m_VitesseRotation; }
            set { m_VitesseRotation = value; }
        }
        /// <summary>
        /// Public name Position reads and writes the lower-case field m_position.
        /// </summary>
        public string Position
        {
            get { return m_position; }
            set { m_position = value; }
        }
        public string GardeAuSol
        {
            get { return m_GardeAuSol; }
            set { m_GardeAuSol = value; }
        }
        public string Matiere
        {
            get { return m_Matiere; }
            set { m_Matiere = value; }
        }
        public string Suspension
        {
            get { return m_Suspension; }
            set { m_Suspension = value; }
        }
        public string DentCouteaux
        {
            get { return m_DentCouteaux; }
            set { m_DentCouteaux = value; }
        }
        public string Porte
        {
            get { return m_Porte; }
            set { m_Porte = value; }
        }
        public string Contenance
        {
            get { return m_Contenance; }
            set { m_Contenance = value; }
        }
        public string Attelage
        {
            get { return m_Attelage; }
            set { m_Attelage = value; }
        }
        public string Transmission
        {
            get { return m_Transmission; }
            set { m_Transmission = value; }
        }
        public string Essieu
        {
            get { return m_Essieu; }
            set { m_Essieu = value; }
        }
        public string Moteur
        {
            get { return m_Moteur; }
            set { m_Moteur = value; }
        }
        /// <summary>
        /// Read-write string property named Type, backed by m_Type.
        /// </summary>
        public string Type
        {
            get { return m_Type; }
            set { m_Type = value; }
        }
        public string Inclinaison
        {
            get { return m_Inclinaison; }
            set { m_Inclinaison = value; }
        }
        public string DiametreTravail
        {
            get { return m_DiametreTravail; }
            set { m_DiametreTravail = value; }
        }
        public string Bennage
        {
            get { return m_Bennage; }
            set { m_Bennage = value; }
        }
        public string Pression
        {
            get { return m_Pression; }
            set { m_Pression = value; }
        }
        public string Chassis
        {
            get { return m_Chassis; }
            set { m_Chassis = value; }
        }
        public string Surface
        {
            get { return m_Surface; }
            set { m_Surface = value; }
        }
        public string Deport
        {
            get { return m_Deport; }
            set { m_Deport = value; }
        }
        public string StructureItem
        {
            get { return m_StructureItem; }
            set { m_StructureItem = value; }
        }
        public string Voltage
        {
            get { return m_Voltage; }
            set { m_Voltage = value; }
        }
        public string Amperage
        {
            get { return m_Amperage; }
            set { m_Amperage = value; }
        }
        public string Carburant
        {
            get { return m_Carburant; }
            set { m_Carburant = value; }
        }
        public string Temperature
        {
            get { return m_Temperature; }
            set { m_Temperature = value; }
        }
        public string HauteurTravail
        {
            get { return m_HauteurTravail; }
            set { m_HauteurTravail = value; }
        }
        public string Palier
        {
            get { return m_Palier; }
            set { m_Palier = value; }
        }
        public string DimensionReplier
        {
            get { return m_DimensionReplier; }
            set { m_DimensionReplier = value; }
        }
        public string Nacelle
        {
            get { return m_Nacelle; }
            set { m_Nacelle = value; }
        }
        /// <summary>
        /// The two power take-off flags are independent, so front and rear may each be true or
        /// false.
        /// </summary>
        public bool PriseForceAvant
        {
            get { return m_PriseForceAvant; }
            set { m_PriseForceAvant = value; }
        }
        public bool PriseForceArriere
        {
            get { return m_PriseForceArriere; }
            set { m_PriseForceArriere = value; }
        }
        public bool Cabine
        {
            get { return m_Cabine; }
            set { m_Cabine = value; }
        }
        public bool Frigorifique
        {
            get { return m_Frigorifique; }
            set { m_Frigorifique = value; }
        }
        public bool Etanche
        {
            get { return m_Etanche; }
            set { m_Etanche = value; }
        }
        public bool Treuil
        {
            get { return m_Treuil; }
            set { m_Treuil = value; }
        }
        public bool Isolation
        {
            get { return m_Isolation; }
            set { m_Isolation = value; }
        }
        public bool ArceauSecurite
        {
            get { return m_ArceauSecurite; }
            set { m_ArceauSecurite = value; }
        }
        public bool Chauffage
        {
            get { return m_Chauffage; }
            set { m_Chauffage = value; }
        }
        public bool Climatisation
        {
            get { return m_Climatisation; }
            set { m_Climatisation = value; }
        }
        public bool Laser
        {
            get { return m_Laser; }
            set { m_Laser = value; }
        }
        public bool Camera
        {
            get { return m_Camera; }
            set { m_Camera = value; }
        }
        public bool TraceurGPS
        {
            get { return m_TraceurGPS; }
            set { m_TraceurGPS = value; }
        }
        public bool PuceRFID
        {
            get { return m_PuceRFID; }
            set { m_PuceRFID = value; }
        }
        public bool AvertisseurSonor
        {
            get { return m_AvertisseurSonor; }
            set { m_AvertisseurSonor = value; }
        }
        /// <summary>
        /// The Volume setter stores the text as given. An empty string and null remain distinct
        /// values.
        /// </summary>
        public string Volume
        {
            get { return m_Volume; }
            set { m_Volume = value; }
        }
        public string Groupe
        {
            get { return m_Groupe; }
            set { m_Groupe = value; }
        }
        public string BoiteVitesse
        {
            get { return m_BoiteVitesse; }
            set { m_BoiteVitesse = value; }
        }
        public string PneuAvant
        {
            get { return m_PneuAvant; }
            set { m_PneuAvant = value; }
        }
        public string PneuArriere
        {
            get { return m_PneuArriere; }
            set { m_PneuArriere = value; }
        }
        /// <summary>
        /// NbPlace and NbPlaceAssise are both strings, so no relation between them is enforced and
        /// a count like "2+1" is accepted. Arithmetic needs parsing by the caller.
        /// </summary>
        public string NbPlace
        {
            get { return m_NbPlace; }
            set { m_NbPlace = value; }
        }
        public string NbPlaceAssise
        {
            get { return m_NbPlaceAssise; }
            set { m_NbPlaceAssise = value; }
        }
        /// <summary>
        /// Performance times are stored as text, so the unit and decimal separator are whatever the
        /// caller wrote.
        /// </summary>
        public string Temps0a100kmh
        {
            get { return m_Temps0a100kmh; }
            set { m_Temps0a100kmh = value; }
        }
        public string Temps1000mDA
        {
            get { return m_Temps1000mDA; }
            set { m_Temps1000mDA = value; }
        }
        public string Categorie
        {
            get { return m_Categorie; }
            set { m_Categorie = value; }
        }
        public string Capacite
        {
            get { return m_Capacite; }
            set { m_Capacite = value; }
        }
        public string Coffre
        {
            get { return m_Coffre; }
            set { m_Coffre = value; }
        }
        public string Taille
        {
            get { return m_Taille; }
            set { m_Taille = value; }
        }
        public string Age
        {
            get { return m_Age; }
            set { m_Age = value; }
        }
        public string Couleur
        {
            get { return m_Couleur; }
            set { m_Couleur = value; }
        }
        public string Palmares
        {
            get { return m_Palmares; }
            set { m_Palmares = value; }
        }
        public string Discipline
        {
            get { return m_Discipline; }
            set { m_Discipline = value; }
        }
        public string NbCouchage
        {
            get { return m_NbCouchage; }
            set { m_NbCouchage = value; }
        }
        public string Utilisation
        {
            get { return m_Utilisation; }
            set { m_Utilisation = value; }
        }
        public string TirantEau
        {
            get { return m_TirantEau; }
            set { m_TirantEau = value; }
        }
        /// <summary>
        /// Independent of Marque: setting the engine make does not touch the equipment make, and
        /// vice versa.
        /// </summary>
        public string MarqueMoteur
        {
            get { return m_MarqueMoteur; }
            set { m_MarqueMoteur = value; }
        }
        public string PuissanceMoteurCV
        {
            get { return m_PuissanceMoteurCV; }
            set { m_PuissanceMoteurCV = value; }
        }
        public string Dimension
        {
            get { return m_Dimension; }
            set { m_Dimension = value; }
        }
        public string Finition
        {
            get { return m_Finition; }
            set { m_Finition = value; }
        }
        public string ConnectiqueProtocole
        {
            get { return m_ConnectiqueProtocole; }
            set { m_ConnectiqueProtocole = value; }
        }
        public string Effets
        {
            get { return m_Effets; }
            set { m_Effets = value; }
        }
        public string Amplification
        {
            get { return m_Amplification; }
            set { m_Amplification = value; }
        }
        public string CompositionPack
        {
            get { return m_CompositionPack; }
            set { m_CompositionPack = value; }
        }
        public string EquipementComplement
        {
            get { return m_EquipementComplement; }
            set { m_EquipementComplement = value; }
        }
        public string ClassementFeu
        {
            get { return m_ClassementFeu; }
            set { m_ClassementFeu = value; }
        }
        public string Alimentation
        {
            get { return m_Alimentation; }
            set { m_Alimentation = value; }
        }
        public bool Radio
        {
            get { return m_Radio; }
            set { m_Radio = value; }
        }
        public bool Decapotable
        {
            get { return m_Decapotable; }
            set { m_Decapotable = value; }
        }
        public bool Demarreur
        {
            get { return m_Demarreur; }
            set { m_Demarreur = value; }
        }
        public bool Sanitaire
        {
            get { return m_Sanitaire; }
            set { m_Sanitaire = value; }
        }
        public bool PossibiliteChauffeur
        {
            get { return m_PossibiliteChauffeur; }
            set { m_PossibiliteChauffeur = value; }
        }
        public bool Sondeur
        {
            get { return m_Sondeur; }
            set { m_Sondeur = value; }
        }
        public bool BainSoleilAvant
        {
            get { return m_BainSoleilAvant; }
            set { m_BainSoleilAvant = value; }
        }
        public bool BainSoleilArriere
        {
            get { return m_BainSoleilArriere; }
            set { m_BainSoleilArriere = value; }
        }
        public bool PiloteAutomatique
        {
            get { return m_PiloteAutomatique; }
            set { m_PiloteAutomatique = value; }
        }
        public bool Prise220V
        {
            get { return m_Prise220V; }
            set { m_Prise220V = value; }
        }
        public bool Douche
        {
            get { return m_Douche; }
            set { m_Douche = value; }
        }
        public bool DouchedePont
        {
            get { return m_DouchedePont; }
            set { m_DouchedePont = value; }
        }
        public bool EchelleBain
        {
            get { return m_EchelleBain; }
            set { m_EchelleBain = value; }
        }
        public bool SalleEau
        {
            get { return m_SalleEau; }
            set { m_SalleEau = value; }
        }
        public bool TaudDeSoleil
        {
            get { return m_TaudDeSoleil; }
            set { m_TaudDeSoleil = value; }
        }
        public bool EauChaude
        {
            get { return m_EauChaude; }
            set { m_EauChaude = value; }
        }
        public bool EauFroide
        {
            get { return m_EauFroide; }
            set { m_EauFroide = value; }
        }
        public bool VHF
        {
            get { return m_VHF; }
            set { m_VHF = value; }
        }
        public bool AssistanceElectrique
        {
            get { return m_AssistanceElectrique; }
            set { m_AssistanceElectrique = value; }
        }
        /// <summary>
        /// Properties over the fields that lack the debugger attribute. They behave like every
        /// other pair here, and start false.
        /// </summary>
        public bool Isotherme
        {
            get { return m_Isotherme; }
            set { m_Isotherme = value; }
        }
        public bool Blindage
        {
            get { return m_Blindage; }
            set { m_Blindage = value; }
        }
        public bool EquiperDeRangement
        {
            get { return m_EquiperDeRangement; }
            set { m_EquiperDeRangement = value; }
        }
        public bool EquipementDeSecours
        {
            get { return m_EquipementDeSecours; }
            set { m_EquipementDeSecours = value; }
        }
        public bool EquipementIncendie
        {
            get { return m_EquipementIncendie; }
            set { m_EquipementIncendie = value; }
        }
        public bool Alimentaire
        {
            get { return m_Alimentaire; }
            set { m_Alimentaire = value; }
        }
        /// <summary>
        /// Load and engine figures stored as strings. ChargeUtile and ChargeMaxi are not compared
        /// with each other or with the weight fields.
        /// </summary>
        public string ChargeUtile
        {
            get { return m_ChargeUtile; }
            set { m_ChargeUtile = value; }
        }
        public string ChargeMaxi
        {
            get { return m_ChargeMaxi; }
            set { m_ChargeMaxi = value; }
        }
        public string Turbo
        {
            get { return m_Turbo; }
            set { m_Turbo = value; }
        }
        public string Envergure
        {
            get { return m_Envergure; }
            set { m_Envergure = value; }
        }
        public string ForceArrachement
        {
            get { return m_ForceArrachement; }
            set { m_ForceArrachement = value; }
        }
        public string RayonFouille
        {
            get { return m_RayonFouille; }
            set { m_RayonFouille = value; }
        }
        public string RegimeMoteur
        {
            get { return m_RegimeMoteur; }
            set { m_RegimeMoteur = value; }
        }
        public string Batterie
        {
            get { return m_Batterie; }
            set { m_Batterie = value; }
        }
        public string DimensionChenille 
        {
            get { return m_DimensionChenille; }
            set { m_DimensionChenille = value; }
        }
        public string DimensionCabine
        {
            get { return m_DimensionCabine; }
            set { m_DimensionCabine = value; }
        }
        public string Rendement
        {
            get { return m_Rendement; }
            set { m_Rendement = value; }
        }
        /// <summary>
        /// A plain flag. This class does nothing when it changes.
        /// </summary>
        public bool PublierSurInternet
        {
            get { return m_PublierSurInternet; }
            set { m_PublierSurInternet = value; }
        }
        /// <summary>
        /// The lower-case property name matches m_idKey. Any int is accepted, and 0 is what an
        /// object reports before a key is assigned.
        /// </summary>
        public int idKey
        {
            get { return m_idKey; }
            set { m_idKey = value; }
        }
        /// <summary>
        /// Stores the serial number as given. No uniqueness is checked within this class, so two
        /// records can hold the same value.
        /// </summary>
        public string NumSerie
        {
            get { return m_NumSerie; }
            set { m_NumSerie = value; }
        }
        public string Marque
        {
            get { return m_Marque; }
            set { m_Marque = value; }
        }
        public string Modele
        {
            get { return m_Modele; }
            set { m_Modele = value; }
        }
        public string Annee
        {
            get { return m_Annee; }
            set { m_Annee = value; }
        }
        public string CodeBarre
        {
            get { return m_CodeBarre; }
            set { m_CodeBarre = value; }
        }
        public string NbHeureKm
        {
            get { return m_NbHeureKm; }
            set { m_NbHeureKm = value; }
        }
        /// <summary>
        /// DateTime is a value type, so the getter returns a copy. The setter keeps the Kind
        /// (local, UTC or unspecified) the caller supplied, without converting it.
        /// </summary>
        public DateTime DateRevision
        {
            get { return m_DateRevision; }
            set { m_DateRevision = value; }
        }
        public string MaterielCompatible
        {
            get { return m_MaterielCompatible; }
            set { m_MaterielCompatible = value; }
        }
        /// <summary>
        /// Stored as given. It has no link to IdPermisNecessaire or any other field.
        /// </summary>
        public bool Homologuer
        {
            get { return m_Homologuer; }
            set { m_Homologuer = value; }
        }
        /// <summary>
        /// The getter and setter only forward to m_NecessiteConvoiExceptionnel. No transport
        /// dimension or weight is consulted.
        /// </summary>
        public bool NecessiteConvoiExceptionnel
    {
        get { return m_NecessiteConvoiExceptionnel; }
        set { m_NecessiteConvoiExceptionnel = value; }
        }
        /// <summary>
        /// A caller holding an int id must cast to short. Values outside -32768..32767 wrap in an
        /// unchecked context instead of raising an error.
        /// </summary>
        public short IdPermisNecessaire
        {
            get { return m_IdPermisNecessaire; }
            set { m_IdPermisNecessaire = value; }
        }
        /// <summary>
        /// The six stock-location properties each set only their own field, so a partial location
        /// (agence without emplacement, for example) is representable.
        /// </summary>
        public string StockAgence
        {
            get { return m_StockAgence; }
            set { m_StockAgence = value; }
        }
        public string StockBatiment
        {
            get { return m_StockBatiment; }
            set { m_StockBatiment = value; }
        }
        public string StockEmplacement
        {
            get { return m_StockEmplacement; }
            set { m_StockEmplacement = value; }
        }
        public string StockParking
        {
            get { return m_StockParking; }
            set { m_StockParking = value; }
        }
        public string StockAllee
        {
            get { return m_StockAllee; }
            set { m_StockAllee = value; }
        }
        public string StockEtage
        {
            get { return m_StockEtage; }
            set { m_StockEtage = value; }
        }
        /// <summary>
        /// Not summed from Poids or any other field; it holds only what a caller sets.
        /// </summary>
        public string PoidsTotalTransport
        {
            get { return m_PoidsTotalTransport; }
            set { m_PoidsTotalTransport = value; }
        }
        /// <summary>
        /// String dimension. Comparing "900" with "1200" as text puts "1200" first, so parse before
        /// comparing or sorting.
        /// </summary>
        public string Hauteur
        {
            get { return m_Hauteur; }
            set { m_Hauteur = value; }
        }
        public string Largeur
        {
            get { return m_Largeur; }
            set { m_Largeur = value; }
        }
        public string Longueur
        {
            get { return m_Longueur; }
            set { m_Longueur = value; }
        }
        public string Poids
        {
            get { return m_Poids; }
            set { m_Poids = value; }
        }
        public string Prof_Fouille
        {
            get { return m_Prof_Fouille; }
            set { m_Prof_Fouille = value; }
        }
        public string CapaciteLevage1
        {
            get { return m_CapaciteLevage1; }
            set { m_CapaciteLevage1 = value; }
        }
        public string CapaciteLevage2
        {
            get { return m_CapaciteLevage2; }
            set { m_CapaciteLevage2 = value; }
        }
        public string CapaciteReservoir
        {
            get { return m_CapaciteReservoir; }
            set { m_CapaciteReservoir = value; }
        }
        public string HauteurDeversement
        {
            get { return m_HauteurDeversement; }
            set { m_HauteurDeversement = value; }
        }
        public string LargeurTransport
        {
            get { return m_LargeurTransport; }
            set { m_LargeurTransport = value; }
        }
        public string HauteurTransport
        {
            get { return m_HauteurTransport; }
            set { m_HauteurTransport = value; }
        }
        /// <summary>
        /// Public name LongeurTransport, backed by m_LongeurTransport, pairs with LargeurTransport
        /// and HauteurTransport.
        /// </summary>
        public string LongeurTransport
        {
            get { return m_LongeurTransport; }
            set { m_LongeurTransport = value; }
        }
        public string Consommation
        {
            get { return m_Consommation; }
            set { m_Consommation = value; }
        }
        public string Autonomie
        {
            get { return m_Autonomie; }
            set { m_Autonomie = value; }
        }
        public string FrequenceVibration
        {
            get { return m_FrequenceVibration; }
            set { m_FrequenceVibration = value; }
        }
        public string RayonBraquage
        {
            get { return m_RayonBraquage; }
            set { m_RayonBraquage = value; }
        }
        public string RayonAction
        {
            get { return m_RayonAction; }
            set { m_RayonAction = value; }
        }
        public string ProfondeurCoupe
        {
            get { return m_ProfondeurCoupe; }
            set { m_ProfondeurCoupe = value; }
        }
        public string ForceCentrifuge
        {
            get { return m_ForceCentrifuge; }
            set { m_ForceCentrifuge = value; }
        }
        public string ForceDeFrappe
        {
            get { return m_ForceDeFrappe; }
            set { m_ForceDeFrappe = value; }
        }
        public string NombreVitesse
        {
            get { return m_NombreVitesse; }
            set { m_NombreVitesse = value; }
        }
        public string Cadence
        {
            get { return m_Cadence; }
            set { m_Cadence = value; }
        }
        public string Portee
        {
            get { return m_Portee; }
            set { m_Portee = value; }
        }
        public string Bruit
        {
            get { return m_Bruit; }
            set { m_Bruit = value; }
        }
        public string Debit
        {
            get { return m_Debit; }
            set { m_Debit = value; }
        }
        public string Puissance
        {
            get { return m_Puissance; }
            set { m_Puissance = value; }
        }
        public string VitesseMaxi
        {
            get { return m_VitesseMaxi; }
            set { m_VitesseMaxi = value; }
        }
        /// <summary>
        /// Each of these bools is set alone. Setting MarcheAvant, for instance, leaves
        /// MarcheArriere unchanged.
        /// </summary>
        public bool MarcheAvant
        {
            get { return m_MarcheAvant; }
            set { m_MarcheAvant = value; }
        }
        public bool MarcheArriere
        {
            get { return m_MarcheArriere; }
            set { m_MarcheArriere = value; }
        }
        public bool Telecommande
        {
            get { return m_Telecommande; }
            set { m_Telecommande = value; }
        }
        public bool Roue
        {
            get { return m_Roue; }
            set { m_Roue = value; }
        }
        public bool Chenille
        {
            get { return m_Chenille; }
            set { m_Chenille = value; }
        }
        public bool Lumiere
        {
            get { return m_Lumiere; }
            set { m_Lumiere = value; }
        }
        public bool Tracter
        {
            get { return m_Tracter; }
            set { m_Tracter = value; }
        }
        public bool Autoporter
        {
            get { return m_Autoporter; }
            set { m_Autoporter = value; }
        }
        public string RemarqueLoc
        {
            get { return m_RemarqueLoc; }
            set { m_RemarqueLoc = value; }
        }
        public string Fourche
        {
            get { return m_Fourche; }
            set { m_Fourche = value; }
        }
        public string Profondeur
        {
            get { return m_Profondeur; }
            set { m_Profondeur = value; }
        }
        public string SortieTelescopique
        {
            get { return m_SortieTelescopique; }
            set { m_SortieTelescopique = value; }
        }
        public string PorteeAPlat
        {
            get { return m_PorteeAPlat; }
            set { m_PorteeAPlat = value; }
        }
        public string DimensionBenne
        {
            get { return m_DimensionBenne; }
            set { m_DimensionBenne = value; }
        }
        public string DimensionPlateau
        {
            get { return m_DimensionPlateau; }
            set { m_DimensionPlateau = value; }
        }
        public string CapaciteBenne
        {
            get { return m_CapaciteBenne; }
            set { m_CapaciteBenne = value; }
        }
        public string Diametre
        {
            get { return m_Diametre; }
            set { m_Diametre = value; }
        }
        /// <summary>
        /// PTAC and PTRA are read and written as independent text values.
        /// </summary>
        public string PoidsPTAC
        {
            get { return m_PoidsPTAC; }
            set { m_PoidsPTAC = value; }
        }
        public string PoidsPTRA
        {
            get { return m_PoidsPTRA; }
            set { m_PoidsPTRA = value; }
        }
        public string HauteurLevage
        {
            get { return m_HauteurLevage; }
            set { m_HauteurLevage = value; }
        }
        /// <summary>
        /// The setter replaces the instance created by the field initializer with whatever the
        /// caller passes. Afterwards the getter returns that value, not the original one.
        /// </summary>
        public TarifsBaseItem TarifBaseItem
        {
            get { return m_TarifBaseItem; }
            set { m_TarifBaseItem = value; }
        }
        /// <summary>
        /// Purchase price in decimal, 0 until set. Negative values are accepted since the setter
        /// has no check.
        /// </summary>
        public decimal TarifAchat
        {
            get { return m_TarifAchat; }
            set { m_TarifAchat = value; }
        }
        /// <summary>
        /// Independent of TarifVenteMini. Setting a suggested price of 100 and a minimum of 150 is
        /// stored as-is, with no reordering or error.
        /// </summary>
        public decimal TarifVenteConseille
        {
            get { return m_TarifVenteConseille; }
            set { m_TarifVenteConseille = value; }
        }
        public decimal TarifVenteMini
        {
            get { return m_TarifVenteMini; }
            set { m_TarifVenteMini = value; }
        }
        public string AccessoireFourniVente
        {
            get { return m_AccessoireFourniVente; }
            set { m_AccessoireFourniVente = value; }
        }
        /// <summary>
        /// Returns DateTime.MinValue until a caller sets an availability date.
        /// </summary>
        public DateTime DateDisponibiliteVente
        {
            get { return m_DateDisponibiliteVente; }
            set { m_DateDisponibiliteVente = value; }
        }
        public string RemarqueVente
        {
            get { return m_RemarqueVente; }
            set { m_RemarqueVente = value; }
        }
        /// <summary>
        /// Setting the RTF description leaves the plain-text and HTML versions untouched, so all
        /// three have to be assigned for them to match.
        /// </summary>
        public string DescriptifEnTextRtf
        {
            get { return m_DescriptifEnTextRtf; }
            set { m_DescriptifEnTextRtf = value; }
        }
        public string DescriptifEnTextBrut
        {
            get { return m_DescriptifEnTextBrut; }
            set { m_DescriptifEnTextBrut = value; }
        }
        /// <summary>
        /// The HTML text is stored verbatim. Nothing here encodes, strips or validates the markup,
        /// so callers that display it must handle that themselves.
        /// </summary>
        public string DescriptifEnTextHtml
        {
            get { return m_DescriptifEnTextHtml; }
            set { m_DescriptifEnTextHtml = value; }
        }
    }
}
