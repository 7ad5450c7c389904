/*
 * Printable report and document kinds, int-backed; values follow no declaration order and leave
 * gaps (21 to 29 have no member), so a new member needs a number checked against every existing
 * one.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum EditionTypeEnum:int
    {
        //planning classique
        ListeDesLocations = 1,              //planningClassique
        ListeDesLivraisons = 2,             //planningClassique
        PlanningGraphique = 3,              //planningGraphique
        //analyse
        StatFrequenceLocation = 4,          //blancPage
        ListeEmplacementItem = 5,           //blancPage
        //ecriture comptable
        ExportEcritureComptable = 9,
        ExportFactEntete = 20,
        ListeDesLocationAvecDetailClient = 10,
        //facture 2018
        Facture2018_v1 = 6,
        Facture2018_v2 = 11,
        Facture2018_v3 = 14,
        Facture2018_v4 = 17,
        Avoir2018_v1 = 7,
        Avoir2018_v2 = 12,
        Avoir2018_v3 = 15,
        Avoir2018_v4 = 18,
        Devis2018_v1 = 8,
        Devis2018_v2 = 13,
        Devis2018_v3 = 16,
        Devis2018_v4 = 19,
        //contrat loc
        ContratLoc2018 = 30,
        ContratLoc2018_sans_CG = 31,
        //travel
        ContratLocTravel2018 = 32,
        ContratLocTravel2018_sans_CG = 33
    }
}
