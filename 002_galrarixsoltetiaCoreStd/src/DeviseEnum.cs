/*
 * Currency codes stored as short values 1 to 16; Euro is 1, and zero names no currency.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum DeviseEnum: short
    {
        Euro = 1,
        CHF = 2,
        CFP = 3,
        XPS = 4,
        TND = 5,
        TRY = 6,
        SEK = 7,
        NOK = 8,
        MAD = 9,
        MVR = 10,
        MUR = 11,
        HTG = 12,
        CAD = 13,
        USD = 14,
        CFA = 15,
        FRANC = 16
    }
}
