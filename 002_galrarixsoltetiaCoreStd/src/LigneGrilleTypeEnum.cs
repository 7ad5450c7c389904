/*
 * Invoice grid line kinds, grouped by value range: 1 to 11 for rented, accessory or delivered
 * elements, 20 to 25 for complements, 30 to 56 for specific charges and 100 to 102 for section
 * titles. Declaration order differs from numeric order.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum LigneGrilleTypeEnum : short
    {
        /// <summary>
        /// This free-pricing line is listed first but valued 2, so ordering by code puts it between
        /// the rented element (1) and the accessory (5).
        /// </summary>
        Tarification_Libre2018 = 2, //puissance 2 
        //element louer / livrer
        GrilleLoc_ElementLouer = 1, //puissance 0
        GrilleAccessoire_AccLouer = 5, //puissance 2
        GrilleLivr_ElementLivrer = 10, //puissance 1
        //element supp gene
        GrilleLivrTravel_ElementLivrer = 11, //puissance 1
        //complement
        GrilleComplement_ReductionLocation = 20, //puissance 0
        GrilleComplement_ReductionLivraison = 21, //puissance 1
        GrilleComplement_Assurance = 23, //puissance 0
        GrilleComplement_LigneManuelle = 24, //puissance 0
        //element supp
        GrilleComplement_LigneTva = 25, //puissance 0
        //element supp specifique
        GrilleComplement_TarifSpecifique_FraisMiseEnRoute = 30,
        GrilleComplement_TarifSpecifique_FraisNettoyage = 31,
        GrilleComplement_TarifSpecifique_FraisCarburant = 32,
        GrilleComplement_TarifSpecifique_FraisReparation = 33,
        GrilleComplement_TarifSpecifique_FraisDivers = 34,
        GrilleComplement_TarifSpecifique_Ahrres = 35,
        GrilleComplement_TarifSpecifique_Acompte = 36,
        GrilleComplement_TarifSpecifique_HonoraireAgence = 37,
        GrilleComplement_TarifSpecifique_NettoyageFinSejour = 38,
        GrilleComplement_TarifSpecifique_FournitureDrap = 39,
        GrilleComplement_TarifSpecifique_FournitureLinge = 40,
        GrilleComplement_TarifSpecifique_FournitureVaisselle = 41,
        GrilleComplement_TarifSpecifique_FournitureOrdi = 42,
        GrilleComplement_TarifSpecifique_FemmeMenage = 43,
        GrilleComplement_TarifSpecifique_Internet = 44,
        GrilleComplement_TarifSpecifique_Wifi = 45,
        GrilleComplement_TarifSpecifique_Elec = 46,
        GrilleComplement_TarifSpecifique_Chauffage = 47,
        GrilleComplement_TarifSpecifique_Eau = 48,
        GrilleComplement_TarifSpecifique_Gaz = 49,
        GrilleComplement_TarifSpecifique_TaxeSejour = 50,
        GrilleComplement_TarifSpecifique_Animaux = 51,
        GrilleComplement_TarifSpecifique_AdulteSupp = 52,
        GrilleComplement_TarifSpecifique_EnfantSupp = 53,
        GrilleComplement_TarifSpecifique_Vehicule = 54,
        GrilleComplement_TarifSpecifique_Loisir = 55,
        GrilleComplement_TarifSpecifique_Tel = 56,
        //bloc titre titre facture
        TitreBlocElementLouer = 100,
        TitreBlocElementALivrer = 101, 
        TitreBlocComplement = 102
    }
}
