/*
 * Billing periods as short codes; values do not follow period length: Deux_Jour is 11 and
 * Quatre_Jour is 12, after Annee at 10.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum FrequenceTarificationEnum : short
    {
        Demi_Heure = 1,
        Heure = 2,
        Demi_Journee = 3,
        Jour = 4,
        Trois_Jour = 5,
        Cinq_Jour = 6,
        Semaine = 7,
        Mois = 8,
        Trimestre = 9,
        Annee = 10,
        Deux_Jour = 11,
        Quatre_Jour = 12,
        Weekend = 13,
        Jour_TTC=14
    }
}
