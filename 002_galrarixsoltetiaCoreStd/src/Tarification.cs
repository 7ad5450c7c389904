/*
 * Describes how items are priced: billing frequencies, pricing templates and the pricing held for
 * an item. FrequenceTarificationEnumTools turns FrequenceTarificationEnum values into
 * FrequenceTarification id and label pairs. On first request it builds one shared list of fourteen
 * of them, which later calls reuse. ModeleTarification and Tarification are plain holders with
 * many parallel fields (base amount, distance, price per km, VAT, discount, fixed totals, formula,
 * insurance rate); nothing here computes a price from them. Each list type adds a GetById that
 * returns the first match or null.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// A billing frequency as an id and display label pair; id holds the enum value cast to short,
    /// as CreateFrequenceTarification shows.
    /// </summary>
    public class FrequenceTarification
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_id;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Libelle;

        public short id
        {
            get
            {
                return m_id;
            }

            set
            {
                m_id = value;
            }
        }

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
    }
    /// <summary>
    /// Static helpers around FrequenceTarificationEnum. The private constructor on a sealed class
    /// keeps it from being instantiated or derived from.
    /// </summary>
    public sealed class FrequenceTarificationEnumTools
    {
        private FrequenceTarificationEnumTools()
        {
        }

        /// <summary>
        /// Maps a frequency to its French display label. Any value without a case, including a
        /// number cast to the enum that matches no member, gets the default label.
        /// </summary>
        public static string GetLibelle(FrequenceTarificationEnum value)
        {
            switch (value)
            {
                case FrequenceTarificationEnum.Demi_Heure:
                    {
                        return "Facturation à la 1/2 heure";
                    }

                case FrequenceTarificationEnum.Heure:
                    {
                        return "Facturation à l'heure";
                    }

                case FrequenceTarificationEnum.Demi_Journee:
                    {
                        return "Facturation à la 1/2 journée";
                    }

                case FrequenceTarificationEnum.Jour:
                    {
                        return "Facturation à la journée";
                    }

                case FrequenceTarificationEnum.Jour_TTC:
                    {
                        return "Facturation à la journée (tarif TTC)";
                    }

                case FrequenceTarificationEnum.Deux_Jour:
                    {
                        return "Facturation 2 jours";
                    }

                case FrequenceTarificationEnum.Trois_Jour:
                    {
                        return "Facturation 3 jours";
                    }

                case FrequenceTarificationEnum.Quatre_Jour:
                    {
                        return "Facturation 4 jours";
                    }

                case FrequenceTarificationEnum.Cinq_Jour:
                    {
                        return "Facturation 5 jours";
                    }

                case FrequenceTarificationEnum.Weekend:
                    {
                        return "Facturation au weekend";
                    }

                case FrequenceTarificationEnum.Semaine:
                    {
                        return "Facturation à la semaine";
                    }

                case FrequenceTarificationEnum.Mois:
                    {
                        return "Facturation au mois";
                    }

                case FrequenceTarificationEnum.Trimestre:
                    {
                        return "Facturation au trimestre";
                    }

                case FrequenceTarificationEnum.Annee:
                    {
                        return "Facturation à l'année";
                    }

                // Reached for every value not named above, such as the 0 that GetValue returns for
                // null or unknown input when 0 has no case of its own.
                default:
                    {
                        return "Indeterminé";
                    }
            }
        }

        /// <summary>
        /// Converts a stored short into the enum. Null input, or a number that is not a defined
        /// member, gives the enum value 0 instead of throwing, so callers cannot tell a real 0 from
        /// a missing or unknown value.
        /// </summary>
        public static FrequenceTarificationEnum GetValue(short? value)
        {
            // value is object is the null test on the nullable short; Convert.ToInt16 then unwraps
            // it for Enum.IsDefined, which checks membership by underlying value.
            if (value is object && Enum.IsDefined(typeof(FrequenceTarificationEnum), System.Convert.ToInt16(value)))
            {
                return (FrequenceTarificationEnum)Enum.ToObject(typeof(FrequenceTarificationEnum), System.Convert.ToInt16(value));
            }
            else
            {
                // The fallback is the enum's 0 value, whether or not a member with that value
                // exists.
                return (FrequenceTarificationEnum)Enum.ToObject(typeof(FrequenceTarificationEnum), 0);
            }
        }

        /// <summary>
        /// Builds one id and label pair. The label comes from GetLibelle, so list entries and
        /// direct label lookups always agree.
        /// </summary>
        private static FrequenceTarification CreateFrequenceTarification(FrequenceTarificationEnum IdFrequenceTarification)
        {
            FrequenceTarification frequence = new FrequenceTarification();
            frequence.id = (short)IdFrequenceTarification;
            frequence.Libelle = GetLibelle(IdFrequenceTarification);
            return frequence;
        }

        /// <summary>
        /// Lazily filled cache shared by every caller of GetFrequenceTarifications; it stays null
        /// until the first call.
        /// </summary>
        private static FrequenceTarificationList m_FrequenceTarifications;

        /// <summary>
        /// Returns the cached frequency list, building it on the first call. The same instance is
        /// returned every time, so a caller that adds, removes or edits entries changes what every
        /// later caller sees.
        /// </summary>
        public static FrequenceTarificationList GetFrequenceTarifications()
        {
            // The null check is the only guard: the list is built once, in the order written below
            // from half hour up to year, and callers see that order.
            if (m_FrequenceTarifications is null)
            {
                m_FrequenceTarifications = new FrequenceTarificationList();
                m_FrequenceTarifications.Add(CreateFrequenceTarification(FrequenceTarificationEnum.Demi_Heure));
                m_FrequenceTarifications.Add(CreateFrequenceTarification(FrequenceTarificationEnum.Heure));
                m_FrequenceTarifications.Add(CreateFrequenceTarification(FrequenceTarificationEnum.Demi_Journee));
                m_FrequenceTarifications.Add(CreateFrequenceTarification(FrequenceTarificationEnum.Jour));
                m_FrequenceTarifications.Add(CreateFrequenceTarification(FrequenceTarificationEnum.Jour_TTC));
                m_FrequenceTarifications.Add(CreateFrequenceTarification(FrequenceTarificationEnum.Deux_Jour));
                m_FrequenceTarifications.Add(CreateFrequenceTarification(FrequenceTarificationEnum.Trois_Jour));
                m_FrequenceTarifications.Add(CreateFrequenceTarification(FrequenceTarificationEnum.Quatre_Jour));
                m_FrequenceTarifications.Add(CreateFrequenceTarification(FrequenceTarificationEnum.Cinq_Jour));
                m_FrequenceTarifications.Add(CreateFrequenceTarification(FrequenceTarificationEnum.Weekend));
                m_FrequenceTarifications.Add(CreateFrequenceTarification(FrequenceTarificationEnum.Semaine));
                m_FrequenceTarifications.Add(CreateFrequenceTarification(FrequenceTarificationEnum.Mois));
                m_FrequenceTarifications.Add(CreateFrequenceTarification(FrequenceTarificationEnum.Trimestre));
                m_FrequenceTarifications.Add(CreateFrequenceTarification(FrequenceTarificationEnum.Annee));
            }

            // Each of the fourteen entries gets its label from its own case in GetLibelle, so none
            // shows the default label.
            return m_FrequenceTarifications;
        }
    }
    /// <summary>
    /// Frequency list with a lookup on the short id.
    /// </summary>
    public class FrequenceTarificationList : System.Collections.Generic.List<CoreStd.FrequenceTarification>
    {

        public FrequenceTarificationList() : base()
        {
        }
        public FrequenceTarificationList(IEnumerable<FrequenceTarification> collection) : base(collection)
        {
        }

        /// <summary>
        /// Returns the first entry whose id equals the argument, or null. For example,
        /// GetById((short)FrequenceTarificationEnum.Jour) on the cached list finds the day entry.
        /// </summary>
        public FrequenceTarification GetById(short id)
        {
            return Find((CoreStd.FrequenceTarification it) => it.id == id);
        }
    }
    /// <summary>
    /// A pricing template holding the same kinds of values as Tarification, plus its own IdModele,
    /// an IdTarification value, a label and a default flag. All values are stored as given; fields
    /// without initializers start at 0, false or null.
    /// </summary>
    public class ModeleTarification
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdModele;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdTarification;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_SourceModele;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Libelle;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_SourceTarifBase;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_FrequenceTarifBase;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_NumTarifItem;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_MontantBaseHT;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_Distance;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_PrixKM;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TauxTVA;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_PourcentageReduction;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalFixeHT;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalFixeJournalierHT;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalCalculerParFormule;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Formule;
        /// <summary>
        /// Short codes such as SourceModele, SourceTarifBase and TypeTotal carry no meaning inside
        /// this class; the values they take are decided by the code that fills them.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_TypeTotal;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_ChkAppliqueReducValue;

        public int IdModele
        {
            get
            {
                return m_IdModele;
            }

            set
            {
                m_IdModele = value;
            }
        }

        public int IdTarification
        {
            get
            {
                return m_IdTarification;
            }

            set
            {
                m_IdTarification = value;
            }
        }

        public short SourceModele
        {
            get
            {
                return m_SourceModele;
            }

            set
            {
                m_SourceModele = value;
            }
        }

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

        public short SourceTarifBase
        {
            get
            {
                return m_SourceTarifBase;
            }

            set
            {
                m_SourceTarifBase = value;
            }
        }

        public short FrequenceTarifBase
        {
            get
            {
                return m_FrequenceTarifBase;
            }

            set
            {
                m_FrequenceTarifBase = value;
            }
        }

        public short NumTarifItem
        {
            get
            {
                return m_NumTarifItem;
            }

            set
            {
                m_NumTarifItem = value;
            }
        }

        public decimal MontantBaseHT
        {
            get
            {
                return m_MontantBaseHT;
            }

            set
            {
                m_MontantBaseHT = value;
            }
        }

        public decimal Distance
        {
            get
            {
                return m_Distance;
            }

            set
            {
                m_Distance = value;
            }
        }

        public decimal PrixKM
        {
            get
            {
                return m_PrixKM;
            }

            set
            {
                m_PrixKM = value;
            }
        }

        public decimal TauxTVA
        {
            get
            {
                return m_TauxTVA;
            }

            set
            {
                m_TauxTVA = value;
            }
        }

        public decimal PourcentageReduction
        {
            get
            {
                return m_PourcentageReduction;
            }

            set
            {
                m_PourcentageReduction = value;
            }
        }

        public decimal TotalFixeHT
        {
            get
            {
                return m_TotalFixeHT;
            }

            set
            {
                m_TotalFixeHT = value;
            }
        }

        public decimal TotalFixeJournalierHT
        {
            get
            {
                return m_TotalFixeJournalierHT;
            }

            set
            {
                m_TotalFixeJournalierHT = value;
            }
        }

        public decimal TotalCalculerParFormule
        {
            get
            {
                return m_TotalCalculerParFormule;
            }

            set
            {
                m_TotalCalculerParFormule = value;
            }
        }

        public string Formule
        {
            get
            {
                return m_Formule;
            }

            set
            {
                m_Formule = value;
            }
        }

        public short TypeTotal
        {
            get
            {
                return m_TypeTotal;
            }

            set
            {
                m_TypeTotal = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Remarque = default;

        public string Remarque
        {
            get
            {
                return m_Remarque;
            }
            set
            {
                m_Remarque = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_Forfait_Livr = false;

        public bool Forfait_Livr
        {
            get
            {
                return m_Forfait_Livr;
            }
            set
            {
                m_Forfait_Livr = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TauxAssurance = default;

        public decimal TauxAssurance
        {
            get
            {
                return m_TauxAssurance;
            }
            set
            {
                m_TauxAssurance = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_NbTrajetLivr = default;

        public short NbTrajetLivr
        {
            get
            {
                return m_NbTrajetLivr;
            }
            set
            {
                m_NbTrajetLivr = value;
            }
        }

        /// <summary>
        /// Marks a template as the default; nothing here enforces that only one template in a list
        /// has it set.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_EstModeleParDefaut = default;

        public bool EstModeleParDefaut
        {
            get
            {
                return m_EstModeleParDefaut;
            }
            set
            {
                m_EstModeleParDefaut = value;
            }
        }
    }
    public class ModeleTarificationList : System.Collections.Generic.List<ModeleTarification>
    {
        public ModeleTarificationList() : base()
        {
        }

        public ModeleTarificationList(IEnumerable<ModeleTarification> collection) : base(collection)
        {
        }

        /// <summary>
        /// Returns the first template whose IdModele equals id, or null when there is none;
        /// duplicates after the first are never returned.
        /// </summary>
        public ModeleTarification GetById(int id)
        {
            return Find((CoreStd.ModeleTarification it) => it.IdModele == id);
        }
    }

    /// <summary>
    /// Pricing held for an item: base tariff type, frequency and amount, distance-based values,
    /// VAT, discount, fixed totals and a formula, plus an embedded TarificationSpecifique. The
    /// class stores these values without computing anything from them.
    /// </summary>
    public class Tarification
    {
        /// <summary>
        /// Returns a shallow copy typed as object, so callers must cast it back to Tarification.
        /// Value fields are copied, but the clone and the original point to the same
        /// TarificationSpecifique instance, so changes made to it through one are seen through the
        /// other.
        /// </summary>
        public object CloneThisTarification()
        {
            return MemberwiseClone();
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdTarification;
        /// <summary>
        /// Created up front so TarificationSpecifique is not null on a new instance. Because it is
        /// an object reference, CloneThisTarification copies the reference, not the object.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private TarificationSpecifique m_TarificationSpecifique = new TarificationSpecifique();
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_TypeTarifBase;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_FrequenceTarifBase;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_NumTarifABC;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TarifBaseHT;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_Distance;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_PrixKM;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TauxTVA;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_PourcentageReduction;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalFixeHT;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalFixeJournalierHT;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalCalculerParFormule;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Formule;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_TypeTotal;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_ChkAppliqueReducValue;

        public int IdTarification
        {
            get
            {
                return m_IdTarification;
            }

            set
            {
                m_IdTarification = value;
            }
        }

        public TarificationSpecifique TarificationSpecifique
        {
            get
            {
                return m_TarificationSpecifique;
            }

            set
            {
                m_TarificationSpecifique = value;
            }
        }

        public short TypeTarifBase
        {
            get
            {
                return m_TypeTarifBase;
            }

            set
            {
                m_TypeTarifBase = value;
            }
        }

        /// <summary>
        /// Stored as a short. FrequenceTarificationEnumTools.GetValue is the converter for such a
        /// value into FrequenceTarificationEnum, and it maps null or unknown numbers to 0.
        /// </summary>
        public short FrequenceTarifBase
        {
            get
            {
                return m_FrequenceTarifBase;
            }

            set
            {
                m_FrequenceTarifBase = value;
            }
        }

        public short NumTarifABC
        {
            get
            {
                return m_NumTarifABC;
            }

            set
            {
                m_NumTarifABC = value;
            }
        }

        public decimal TarifBaseHT
        {
            get
            {
                return m_TarifBaseHT;
            }

            set
            {
                m_TarifBaseHT = value;
            }
        }

        public decimal Distance
        {
            get
            {
                return m_Distance;
            }

            set
            {
                m_Distance = value;
            }
        }

        public decimal PrixKM
        {
            get
            {
                return m_PrixKM;
            }

            set
            {
                m_PrixKM = value;
            }
        }

        public decimal TauxTVA
        {
            get
            {
                return m_TauxTVA;
            }

            set
            {
                m_TauxTVA = value;
            }
        }

        /// <summary>
        /// Stored as given; unlike Forfait2018Ligne, nothing here checks that it lies strictly
        /// between 0 and 100.
        /// </summary>
        public decimal PourcentageReduction
        {
            get
            {
                return m_PourcentageReduction;
            }

            set
            {
                m_PourcentageReduction = value;
            }
        }

        public decimal TotalFixeHT
        {
            get
            {
                return m_TotalFixeHT;
            }

            set
            {
                m_TotalFixeHT = value;
            }
        }

        public decimal TotalFixeJournalierHT
        {
            get
            {
                return m_TotalFixeJournalierHT;
            }

            set
            {
                m_TotalFixeJournalierHT = value;
            }
        }

        public decimal TotalCalculerParFormule
        {
            get
            {
                return m_TotalCalculerParFormule;
            }

            set
            {
                m_TotalCalculerParFormule = value;
            }
        }

        public string Formule
        {
            get
            {
                return m_Formule;
            }

            set
            {
                m_Formule = value;
            }
        }

        public short TypeTotal
        {
            get
            {
                return m_TypeTotal;
            }

            set
            {
                m_TypeTotal = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Remarque = default;

        public string Remarque
        {
            get
            {
                return m_Remarque;
            }
            set
            {
                m_Remarque = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_Forfait_Livr = false;

        public bool Forfait_Livr
        {
            get
            {
                return m_Forfait_Livr;
            }
            set
            {
                m_Forfait_Livr = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TauxAssurance = default;

        public decimal TauxAssurance
        {
            get
            {
                return m_TauxAssurance;
            }
            set
            {
                m_TauxAssurance = value;
            }
        }

        private short m_NbTrajetLivr;

        public short NbTrajetLivr
        {
            get
            {
                return m_NbTrajetLivr;
            }
            set
            {
                m_NbTrajetLivr = value;
            }
        }

        /// <summary>
        /// The only flag in this class that starts as true, so a new Tarification has this option
        /// on unless a caller turns it off. A memberwise clone keeps whatever value the source has.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_UseAssuranceDefinieInFicheItem = true;

        public bool UseAssuranceDefinieInFicheItem
        {
            get
            {
                return m_UseAssuranceDefinieInFicheItem;
            }
            set
            {
                m_UseAssuranceDefinieInFicheItem = value;
            }
        }
    }
    /// <summary>
    /// Pricing list with a lookup on IdTarification.
    /// </summary>
    public class TarificationList : System.Collections.Generic.List<CoreStd.Tarification>
    {
        public TarificationList() : base()
        {
        }
        public TarificationList(IEnumerable<Tarification> collection) : base(collection)
        {
        }

        /// <summary>
        /// When nothing matches, this returns null.
        /// </summary>
        public Tarification GetById(int id)
        {
            // Scans in list order, so with duplicate ids the first one wins.
            return Find((CoreStd.Tarification it) => it.IdTarification == id);
        }
    }
}
