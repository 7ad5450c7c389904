/*
 * Payment methods: PayPal account, card, cheque, coded 1 to 3.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum PaiementMethodeEnum : short
    {
        ComptePaypal = 1,
        CB = 2,
        Cheque =3
    }
}
