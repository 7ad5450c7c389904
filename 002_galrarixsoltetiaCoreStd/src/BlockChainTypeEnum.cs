/*
 * Kinds of tracked chain as short codes; zero, Inconnue, is the default.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum BlockChainTypeEnum : short
    {
        Inconnue = 0,
        SuiviFacture = 1,
        SuiviReglement = 2
    }
}
