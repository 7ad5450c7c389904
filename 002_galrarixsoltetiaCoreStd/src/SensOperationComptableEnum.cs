/*
 * Accounting entry side: debit 1 or credit 2; zero names neither.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum SensOperationComptableEnum : short
    {
        Debit = 1,
        Credit = 2
    }
}
