/*
 * Payment states: validated, pending, cancelled, expired, coded 1 to 4.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum PaiementStatutEnum : short
    {
        Valider = 1,
        EnAttente=2,
        Annuler=3,
        Expirer=4
    }
}
