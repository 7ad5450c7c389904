/*
 * Billing element kinds 1 to 4: invoice, credit note, payment, deposit.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum Fact2018TypeElementEnum:short
    {
        Facture  = 1,
        Avoir = 2,
        Reglement = 3,
        Acompte = 4,
    }
}
