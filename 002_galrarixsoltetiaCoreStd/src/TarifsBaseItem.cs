/*
 * Holds the pricing values for one item, plus a list type for looking them up. TarifsBaseItem is a
 * plain record of get/set pass-throughs: three parallel sets of thirteen decimal amounts (suffixed
 * _A, _B and _C), an LLD group, a run of single amounts, and insurance figures. TTC amounts have
 * their own fields and are set independently of the matching non-TTC ones, because no member
 * computes one from another. TarifsBaseItemList extends List<TarifsBaseItem> with linear searches
 * by the record's own id or by its item id, and returns null when nothing matches.
 */
namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// There is no constructor and no validation. Every decimal and both ids start at 0, and any
    /// value, negatives included, is stored as given. As a result, a record whose ids were never
    /// set is matched by GetById(0) and GetByIdItem(0).
    /// </summary>
    public class TarifsBaseItem
    {
        #region Fields
        /// <summary>
        /// This is the key searched by TarifsBaseItemList.GetById. Nothing here keeps it unique,
        /// and a list search returns only the first match.
        /// </summary>
        System.Int32 m_IdTarifsBaseItem;
        /// <summary>
        /// This is searched by GetByIdItem. Several records may share an item id, and in that case
        /// only the first in list order is returned.
        /// </summary>
        System.Int32 m_IdItem;
        /// <summary>
        /// This is the first of the thirteen _A amounts. The _B and _C blocks below repeat the same
        /// thirteen suffixes in the same order, so adding a suffix to one set means adding the
        /// matching field and property to the other two to keep them parallel.
        /// </summary>
        System.Decimal m_Tarif_1H_A;
        System.Decimal m_Tarif_DemiH_A;
        System.Decimal m_Tarif_DemiJ_A;
        System.Decimal m_Tarif_1J_A;
        System.Decimal m_Tarif_2J_A;
        System.Decimal m_Tarif_3J_A;
        System.Decimal m_Tarif_4J_A;
        System.Decimal m_Tarif_5J_A;
        System.Decimal m_Tarif_Weekend_A;
        System.Decimal m_Tarif_Semaine_A;
        System.Decimal m_Tarif_Mois_A;
        System.Decimal m_Tarif_Trimestre_A;
        System.Decimal m_Tarif_Annee_A;

        System.Decimal m_Tarif_1H_B;
        System.Decimal m_Tarif_DemiH_B;
        System.Decimal m_Tarif_DemiJ_B;
        System.Decimal m_Tarif_1J_B;
        System.Decimal m_Tarif_2J_B;
        System.Decimal m_Tarif_3J_B;
        System.Decimal m_Tarif_4J_B;
        System.Decimal m_Tarif_5J_B;
        System.Decimal m_Tarif_Weekend_B;
        System.Decimal m_Tarif_Semaine_B;
        System.Decimal m_Tarif_Mois_B;
        System.Decimal m_Tarif_Trimestre_B;
        System.Decimal m_Tarif_Annee_B;

        System.Decimal m_Tarif_1H_C;
        System.Decimal m_Tarif_DemiH_C;
        System.Decimal m_Tarif_DemiJ_C;
        System.Decimal m_Tarif_1J_C;
        System.Decimal m_Tarif_2J_C;
        System.Decimal m_Tarif_3J_C;
        System.Decimal m_Tarif_4J_C;
        System.Decimal m_Tarif_5J_C;
        System.Decimal m_Tarif_Weekend_C;
        System.Decimal m_Tarif_Semaine_C;
        System.Decimal m_Tarif_Mois_C;
        System.Decimal m_Tarif_Trimestre_C;
        System.Decimal m_Tarif_Annee_C;

        /// <summary>
        /// The LLD group holds two decimal amounts, an Int16 count and one more decimal. No member
        /// here multiplies them or otherwise relates them to each other.
        /// </summary>
        System.Decimal m_LLD_1erLoyer;
        System.Decimal m_LLD_LoyerSuivant;
        /// <summary>
        /// As an Int16, the count is limited to -32768..32767, and negatives are accepted.
        /// </summary>
        System.Int16 m_LLD_NbLoyer;
        System.Decimal m_LLD_OptionAchat;
        System.Decimal m_TarifRepasMatin;
        System.Decimal m_TarifRepasMidi;
        System.Decimal m_TarifRepasSoir;
        System.Decimal m_TarifHonoraireAgence;
        System.Decimal m_TarifNettoyageFinSejour;
        /// <summary>
        /// This field is exposed as the property PourcentageAssurance, without the Tarif prefix the
        /// field carries, so search for that name when tracing its uses.
        /// </summary>
        System.Decimal m_TarifPourcentageAssurance;
        System.Decimal m_TarifTaxeSejour;
        System.Decimal m_TarifAdultSupp;
        System.Decimal m_TarifEnfantSupp;
        System.Decimal m_TarifFournitureDrap;
        System.Decimal m_TarifFournitureLinge;
        System.Decimal m_TarifFournitureVaisselle;
        System.Decimal m_TarifAnimal;
        System.Decimal m_TarifFemmeMenage;
        System.Decimal m_TarifInternet;
        System.Decimal m_TarifChauffage;
        System.Decimal m_TarifElec;
        System.Decimal m_TarifOrdinateur;
        System.Decimal m_TarifGaz;
        System.Decimal m_TarifEau;
        System.Decimal m_TarifWifi;
        /// <summary>
        /// The two Assurance amounts here and the two AssuranceTTC fields below are four
        /// independent values. Setting one never updates its TTC or non-TTC partner.
        /// </summary>
        System.Decimal m_Assurance_1erJour;
        System.Decimal m_Assurance_JourSuivant;
        /// <summary>
        /// A TTC counterpart exists only for the 1J amount of each set. The other twelve amounts in
        /// each set have none.
        /// </summary>
        System.Decimal m_Tarif_TTC_1J_A;
        System.Decimal m_Tarif_TTC_1J_B;
        System.Decimal m_Tarif_TTC_1J_C;
        System.Decimal m_AssuranceTTC_1erJour;
        System.Decimal m_AssuranceTTC_JourSuivant;
        #endregion
        #region Properties
        public System.Int32 IdTarifsBaseItem
        {
            get { return m_IdTarifsBaseItem; }
            set { m_IdTarifsBaseItem = value; }
        }
        public System.Int32 IdItem
        {
            get { return m_IdItem; }
            set { m_IdItem = value; }
        }
      
        /// <summary>
        /// Each set's properties are declared with DemiH before 1H, the reverse of the field order.
        /// Each property still reads and writes the field with the same suffix.
        /// </summary>
        public System.Decimal Tarif_DemiH_A
        {
            get { return m_Tarif_DemiH_A; }
            set { m_Tarif_DemiH_A = value; }
        }
        public System.Decimal Tarif_1H_A
        {
            get { return m_Tarif_1H_A; }
            set { m_Tarif_1H_A = value; }
        }
        public System.Decimal Tarif_DemiJ_A
        {
            get { return m_Tarif_DemiJ_A; }
            set { m_Tarif_DemiJ_A = value; }
        }
        /// <summary>
        /// Like every amount property, this writes the field directly with no rounding or scale
        /// check, so a decimal keeps whatever precision the caller supplies.
        /// </summary>
        public System.Decimal Tarif_1J_A
        {
            get { return m_Tarif_1J_A; }
            set { m_Tarif_1J_A = value; }
        }
        public System.Decimal Tarif_2J_A
        {
            get { return m_Tarif_2J_A; }
            set { m_Tarif_2J_A = value; }
        }
        public System.Decimal Tarif_3J_A
        {
            get { return m_Tarif_3J_A; }
            set { m_Tarif_3J_A = value; }
        }
        public System.Decimal Tarif_4J_A
        {
            get { return m_Tarif_4J_A; }
            set { m_Tarif_4J_A = value; }
        }
        public System.Decimal Tarif_5J_A
        {
            get { return m_Tarif_5J_A; }
            set { m_Tarif_5J_A = value; }
        }
        public System.Decimal Tarif_Weekend_A
        {
            get { return m_Tarif_Weekend_A; }
            set { m_Tarif_Weekend_A = value; }
        }
        public System.Decimal Tarif_Semaine_A
        {
            get { return m_Tarif_Semaine_A; }
            set { m_Tarif_Semaine_A = value; }
        }
        public System.Decimal Tarif_Mois_A
        {
            get { return m_Tarif_Mois_A; }
            set { m_Tarif_Mois_A = value; }
        }
        public System.Decimal Tarif_Trimestre_A
        {
            get { return m_Tarif_Trimestre_A; }
            set { m_Tarif_Trimestre_A = value; }
        }
        public System.Decimal Tarif_Annee_A
        {
            get { return m_Tarif_Annee_A; }
            set { m_Tarif_Annee_A = value; }
        }
        /// <summary>
        /// Tarif 2
        /// </summary>
        public System.Decimal Tarif_DemiH_B
        {
            // Like every _B property, this is a plain pass-through to its m_..._B field. Nothing
            // ties its value to the _A or _C set, and nothing in this class chooses which set
            // applies.
            get { return m_Tarif_DemiH_B; }
            set { m_Tarif_DemiH_B = value; }
        }
        /// <summary>
        /// Tarif 2
        /// </summary>
        public System.Decimal Tarif_1H_B
        {
            get { return m_Tarif_1H_B; }
            set { m_Tarif_1H_B = value; }
        }
        /// <summary>
        /// Tarif 2
        /// </summary>
        public System.Decimal Tarif_DemiJ_B
        {
            get { return m_Tarif_DemiJ_B; }
            set { m_Tarif_DemiJ_B = value; }
        }
        /// <summary>
        /// Tarif 2
        /// </summary>
        public System.Decimal Tarif_1J_B
        {
            get { return m_Tarif_1J_B; }
            set { m_Tarif_1J_B = value; }
        }
        /// <summary>
        /// Tarif 2
        /// </summary>
        public System.Decimal Tarif_2J_B
        {
            get { return m_Tarif_2J_B; }
            set { m_Tarif_2J_B = value; }
        }
        /// <summary>
        /// Tarif 2
        /// </summary>
        public System.Decimal Tarif_3J_B
        {
            get { return m_Tarif_3J_B; }
            set { m_Tarif_3J_B = value; }
        }
        /// <summary>
        /// Tarif 2
        /// </summary>
        public System.Decimal Tarif_4J_B
        {
            get { return m_Tarif_4J_B; }
            set { m_Tarif_4J_B = value; }
        }
        /// <summary>
        /// Tarif 2
        /// </summary>
        public System.Decimal Tarif_5J_B
        {
            get { return m_Tarif_5J_B; }
            set { m_Tarif_5J_B = value; }
        }
        /// <summary>
        /// Tarif 2
        /// </summary>
        public System.Decimal Tarif_Weekend_B
        {
            get { return m_Tarif_Weekend_B; }
            set { m_Tarif_Weekend_B = value; }
        }
        /// <summary>
        /// Tarif 2
        /// </summary>
        public System.Decimal Tarif_Semaine_B
        {
            get { return m_Tarif_Semaine_B; }
            set { m_Tarif_Semaine_B = value; }
        }
        /// <summary>
        /// Tarif 2
        /// </summary>
        public System.Decimal Tarif_Mois_B
        {
            get { return m_Tarif_Mois_B; }
            set { m_Tarif_Mois_B = value; }
        }
        /// <summary>
        /// Tarif 2
        /// </summary>
        public System.Decimal Tarif_Trimestre_B
        {
            get { return m_Tarif_Trimestre_B; }
            set { m_Tarif_Trimestre_B = value; }
        }
        /// <summary>
        /// Tarif 2
        /// </summary>
        public System.Decimal Tarif_Annee_B
        {
            get { return m_Tarif_Annee_B; }
            set { m_Tarif_Annee_B = value; }
        }
        /// <summary>
        /// Tarif 3
        /// </summary>
        public System.Decimal Tarif_DemiH_C
        {
            // The _C properties mirror the _B ones one for one. An amount left unset reads as 0,
            // which a caller cannot tell apart from an amount deliberately set to 0.
            get { return m_Tarif_DemiH_C; }
            set { m_Tarif_DemiH_C = value; }
        }
        /// <summary>
        /// Tarif 3
        /// </summary>
        public System.Decimal Tarif_1H_C
        {
            get { return m_Tarif_1H_C; }
            set { m_Tarif_1H_C = value; }
        }
        /// <summary>
        /// Tarif 3
        /// </summary>
        public System.Decimal Tarif_DemiJ_C
        {
            get { return m_Tarif_DemiJ_C; }
            set { m_Tarif_DemiJ_C = value; }
        }
        /// <summary>
        /// Tarif 3
        /// </summary>
        public System.Decimal Tarif_1J_C
        {
            get { return m_Tarif_1J_C; }
            set { m_Tarif_1J_C = value; }
        }
        /// <summary>
        /// Tarif 3
        /// </summary>
        public System.Decimal Tarif_2J_C
        {
            get { return m_Tarif_2J_C; }
            set { m_Tarif_2J_C = value; }
        }
        /// <summary>
        /// Tarif 3
        /// </summary>
        public System.Decimal Tarif_3J_C
        {
            get { return m_Tarif_3J_C; }
            set { m_Tarif_3J_C = value; }
        }
        /// <summary>
        /// Tarif 3
        /// </summary>
        public System.Decimal Tarif_4J_C
        {
            get { return m_Tarif_4J_C; }
            set { m_Tarif_4J_C = value; }
        }
        /// <summary>
        /// Tarif 3
        /// </summary>
        public System.Decimal Tarif_5J_C
        {
            get { return m_Tarif_5J_C; }
            set { m_Tarif_5J_C = value; }
        }
        /// <summary>
        /// Tarif 3
        /// </summary>
        public System.Decimal Tarif_Weekend_C
        {
            get { return m_Tarif_Weekend_C; }
            set { m_Tarif_Weekend_C = value; }
        }
        /// <summary>
        /// Tarif 3
        /// </summary>
        public System.Decimal Tarif_Semaine_C
        {
            get { return m_Tarif_Semaine_C; }
            set { m_Tarif_Semaine_C = value; }
        }
        /// <summary>
        /// Tarif 3
        /// </summary>
        public System.Decimal Tarif_Mois_C
        {
            get { return m_Tarif_Mois_C; }
            set { m_Tarif_Mois_C = value; }
        }
        /// <summary>
        /// Tarif 3
        /// </summary>
        public System.Decimal Tarif_Trimestre_C
        {
            get { return m_Tarif_Trimestre_C; }
            set { m_Tarif_Trimestre_C = value; }
        }
        /// <summary>
        /// Tarif 3
        /// </summary>
        public System.Decimal Tarif_Annee_C
        {
            get { return m_Tarif_Annee_C; }
            set { m_Tarif_Annee_C = value; }
        }

        /// <summary>
        /// This is set independently of LLD_LoyerSuivant, and nothing requires the two amounts to
        /// differ or to match.
        /// </summary>
        public System.Decimal LLD_1erLoyer
        {
            get { return m_LLD_1erLoyer; }
            set { m_LLD_1erLoyer = value; }
        }
        public System.Decimal LLD_LoyerSuivant
        {
            get { return m_LLD_LoyerSuivant; }
            set { m_LLD_LoyerSuivant = value; }
        }
        public System.Int16 LLD_NbLoyer
        {
            get { return m_LLD_NbLoyer; }
            set { m_LLD_NbLoyer = value; }
        }
        public System.Decimal LLD_OptionAchat
        {
            get { return m_LLD_OptionAchat; }
            set { m_LLD_OptionAchat = value; }
        }
        public System.Decimal TarifRepasMatin
        {
            get { return m_TarifRepasMatin; }
            set { m_TarifRepasMatin = value; }
        }
        public System.Decimal TarifRepasMidi
        {
            get { return m_TarifRepasMidi; }
            set { m_TarifRepasMidi = value; }
        }
        public System.Decimal TarifRepasSoir
        {
            get { return m_TarifRepasSoir; }
            set { m_TarifRepasSoir = value; }
        }
        public System.Decimal TarifHonoraireAgence
        {
            get { return m_TarifHonoraireAgence; }
            set { m_TarifHonoraireAgence = value; }
        }
        public System.Decimal TarifNettoyageFinSejour
        {
            get { return m_TarifNettoyageFinSejour; }
            set { m_TarifNettoyageFinSejour = value; }
        }
        /// <summary>
        /// This reads and writes m_TarifPourcentageAssurance. No range is enforced, and nothing in
        /// this class applies the percentage to another amount.
        /// </summary>
        public System.Decimal PourcentageAssurance
        {
            get { return m_TarifPourcentageAssurance; }
            set { m_TarifPourcentageAssurance = value; }
        }
        public System.Decimal TarifTaxeSejour
        {
            get { return m_TarifTaxeSejour; }
            set { m_TarifTaxeSejour = value; }
        }
        public System.Decimal TarifAdultSupp
        {
            get { return m_TarifAdultSupp; }
            set { m_TarifAdultSupp = value; }
        }
        public System.Decimal TarifEnfantSupp
        {
            get { return m_TarifEnfantSupp; }
            set { m_TarifEnfantSupp = value; }
        }
        public System.Decimal TarifFournitureDrap
        {
            get { return m_TarifFournitureDrap; }
            set { m_TarifFournitureDrap = value; }
        }
        public System.Decimal TarifFournitureLinge
        {
            get { return m_TarifFournitureLinge; }
            set { m_TarifFournitureLinge = value; }
        }
        public System.Decimal TarifFournitureVaisselle
        {
            get { return m_TarifFournitureVaisselle; }
            set { m_TarifFournitureVaisselle = value; }
        }
        public System.Decimal TarifAnimal
        {
            get { return m_TarifAnimal; }
            set { m_TarifAnimal = value; }
        }
        public System.Decimal TarifFemmeMenage
        {
            get { return m_TarifFemmeMenage; }
            set { m_TarifFemmeMenage = value; }
        }
        public System.Decimal TarifInternet
        {
            get { return m_TarifInternet; }
            set { m_TarifInternet = value; }
        }
        public System.Decimal TarifChauffage
        {
            get { return m_TarifChauffage; }
            set { m_TarifChauffage = value; }
        }
        public System.Decimal TarifElec
        {
            get { return m_TarifElec; }
            set { m_TarifElec = value; }
        }
        public System.Decimal TarifOrdinateur
        {
            get { return m_TarifOrdinateur; }
            set { m_TarifOrdinateur = value; }
        }
        public System.Decimal TarifGaz
        {
            get { return m_TarifGaz; }
            set { m_TarifGaz = value; }
        }
        public System.Decimal TarifEau
        {
            get { return m_TarifEau; }
            set { m_TarifEau = value; }
        }
        public System.Decimal TarifWifi
        {
            get { return m_TarifWifi; }
            set { m_TarifWifi = value; }
        }
        /// <summary>
        /// This is paired with Assurance_JourSuivant as two separate amounts. This class never
        /// combines them over a number of days.
        /// </summary>
        public System.Decimal Assurance_1erJour
        {
            get { return m_Assurance_1erJour; }
            set { m_Assurance_1erJour = value; }
        }
        public System.Decimal Assurance_JourSuivant
        {
            get { return m_Assurance_JourSuivant; }
            set { m_Assurance_JourSuivant = value; }
        }
        /// <summary>
        /// Tarif 1
        /// </summary>
        public System.Decimal Tarif_TTC_1J_A
        {
            // This is not derived from Tarif_1J_A. Changing that property leaves this value as it
            // was, so both must be set to keep them consistent.
            get { return m_Tarif_TTC_1J_A; }
            set { m_Tarif_TTC_1J_A = value; }
        }
        /// <summary>
        /// Tarif 2
        /// </summary>
        public System.Decimal Tarif_TTC_1J_B
        {
            get { return m_Tarif_TTC_1J_B; }
            set { m_Tarif_TTC_1J_B = value; }
        }
        /// <summary>
        /// Tarif 3
        /// </summary>
        public System.Decimal Tarif_TTC_1J_C
        {
            get { return m_Tarif_TTC_1J_C; }
            set { m_Tarif_TTC_1J_C = value; }
        }
        /// <summary>
        /// This holds its own value and is not computed from Assurance_1erJour.
        /// </summary>
        public System.Decimal AssuranceTTC_1erJour
        {
            get { return m_AssuranceTTC_1erJour; }
            set { m_AssuranceTTC_1erJour = value; }
        }
        public System.Decimal AssuranceTTC_JourSuivant
        {
            get { return m_AssuranceTTC_JourSuivant; }
            set { m_AssuranceTTC_JourSuivant = value; }
        }
        #endregion
    }
    /// <summary>
    /// All List members such as Add and Remove stay available. List order matters, because each
    /// lookup returns the first match.
    /// </summary>
    public class TarifsBaseItemList : System.Collections.Generic.List<TarifsBaseItem>
    {
        public TarifsBaseItemList() { }
        /// <summary>
        /// This copies the references from collection, so the new list shares the same
        /// TarifsBaseItem objects. A null collection throws ArgumentNullException from the List
        /// base constructor.
        /// </summary>
        public TarifsBaseItemList(System.Collections.Generic.IEnumerable<TarifsBaseItem> collection) : base(collection) { }
        /// <summary>
        /// The parameter is Int16 while IdTarifsBaseItem is Int32, so it is widened for the
        /// comparison and only ids from -32768 to 32767 can be requested. For example, a record
        /// with id 40000 cannot be found here.
        /// </summary>
        public TarifsBaseItem GetById(System.Int16 id)
        {
            // Find walks the list in order and returns the first element the delegate accepts, or
            // null when none does. A null element throws NullReferenceException when the delegate
            // reads its id.
            return Find(
         delegate (TarifsBaseItem it) { return it.IdTarifsBaseItem == id; });
        }
        /// <summary>
        /// This takes a full Int32, unlike GetById, and follows the same first-match-or-null rule.
        /// </summary>
        public TarifsBaseItem GetByIdItem(System.Int32 idItem)
        {
            return Find(
         delegate (TarifsBaseItem it) { return it.IdItem == idItem; });
        }
    }
}
