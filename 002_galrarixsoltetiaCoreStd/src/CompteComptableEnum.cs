/*
 * Accounting account slots keyed by short codes 1 to 10; the chart-of-accounts numbers appear only
 * in the trailing comments, so editing those comments changes no stored value.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum CompteComptableEnum : short
    {
        Vente_Services = 1,                 //706 - 743                 //affectation par default = client
        Vente_Marchandises = 2,
        Vente_Produits_Finis = 3,
        Cession_immobilisations = 4,                 //775  - 751        //affectation par default = item
        Assurance_Transport = 5,                 //7084 - 018        //client
        Clients = 6,                 //411               //client
        Banques = 7,                 //5122 - 014        //client
        Caisses = 8,                 //5112  - 015       //client/souscompte caisseenum
        Tva_collectee = 9,                 //445 711
        Port_et_livraison = 10                //709
    }
}
