/*
 * Planning display modes as short codes 1 to 4, in monthly or daily variants.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum ModeAffichagePlanningEnum : short
    {
        Mensuel = 1,
        Journalier = 2,
        MensuelMulti=3,
        JournalierAvecChantier = 4
    }
}
