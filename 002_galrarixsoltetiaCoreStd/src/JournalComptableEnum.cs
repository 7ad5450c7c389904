/*
 * Accounting journals for sales, purchases, bank and miscellaneous operations, coded 1 to 4.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum JournalComptableEnum : short
    {
        journal_des_ventes = 1,
        journal_des_achats = 2,
        journal_de_banques = 3,
        journal_op_diverses = 4
    }
}
