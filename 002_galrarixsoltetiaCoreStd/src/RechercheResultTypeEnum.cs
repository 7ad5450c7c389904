/*
 * Search result kinds grouped by tens: items 10 to 15, events 21 to 23, client 30 and billing 40
 * to 43. Evenement alone is 2, not 20.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum RechercheResultTypeEnum : short
    {
        //item
        Item=10,
        ItemForm = 11,
        Materiel = 12,
        ItemGenerique = 13,
        BienImmobilier = 14,
        Personne = 15,
        //evt
        Evenement=2,
        Location=21,
        Livraison=22,
        Panne = 23,
        //client
        Client=30,
        //facturation
        Facture=40,
        FactureAcompte = 41,
        FactureAvoir=42,
        ArticleComtable=43
    }
}
