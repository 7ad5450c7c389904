namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Codes are grouped by tens: 10s for items, 20s for events, 30 for clients and 40s for
    /// invoicing; evt itself is 2.
    /// </summary>
    public enum RechercheResultTypeEnum : short
    {
        //item
        item=10,
        item_2018 = 11,
        item_matTP = 12,
        item_generic = 13,
        item_bienimmo = 14,
        item_personne = 15,
        //evt
        evt=2,
        evt_loc=21,
        evt_livr=22,
        evt_alarme = 23,
        //client
        client=30,
        //facturation
        facturation_facture=40,
        facturation_acompte = 41,
        facturation_avoir=42,
        facturation_article=43
    }
}
