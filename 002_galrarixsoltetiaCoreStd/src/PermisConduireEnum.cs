/*
 * Licences and certificates as short codes: road permits 1 to 5, Caces levels 1 to 6 as 6 to 11,
 * aircraft 12 to 14 and boat 15 to 19. Each Caces code is its level plus 5, so Caces_3 is 8.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum PermisConduireEnum : short
    {
        Permis_A = 1,                       //PoidLourdTravauxPublics
        Permis_B = 2,
        Permis_C = 3,
        Permis_D = 4,
        Permis_E = 5,
        Caces_1 = 6,                        //Materiel
        Caces_2 = 7,
        Caces_3 = 8,
        Caces_4 = 9,
        Caces_5 = 10,
        Caces_6 = 11,
        Avion_ATPL = 12,
        Avion_PPL = 13,
        Avion_CPL = 14,
        Bateau_CarteMer = 15,
        Bateau_Cotier = 16,
        Bateau_Hauturier = 17,
        Bateau_Fluvial = 18,
        Bateau_Peniche = 19
    }
}
