/*
 * Follow-up ticket states from EnAttente 1 to Termine 5, as short.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum EtatSuiviEnum : short
    {
        EnAttente = 1,
        EnCours = 2,
        ValidePourEvoFutur=3,
        NeSeraPasTraite=4,
        Termine = 5
    }
}
