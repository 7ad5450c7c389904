/*
 * Invoice payment states, from awaiting payment at 1 through partial and paid to Pointer at 4.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum StatutFactReglementEnum : short
    {
        Attente_Reglement = 1,
        Reglement_Partiel = 2,
        Regler = 3,
        Pointer = 4
    }
}
