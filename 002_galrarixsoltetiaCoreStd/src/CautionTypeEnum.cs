/*
 * Deposit payment kinds as short codes; CB is 4, after Autre.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum CautionTypeEnum : short
    {
        Cheque = 1,
        Liquide = 2,
        Autre = 3,
        CB = 4
    }
}
