namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Currency codes stored as numbers; franc_pacific_cfp and franc_pacific_xpf are separate
    /// codes, so do not merge them.
    /// </summary>
    public enum DeviseEnum: short
    {
        euro = 1,
        franc_suisse = 2,
        franc_pacific_cfp = 3,
        franc_pacific_xpf = 4,
        dinar_tunisien = 5,
        livre_turque = 6,
        couronne_suedoise = 7,
        couronne_novegienne = 8,
        dirham_marocain = 9,
        maldive_rufiyaa = 10,
        roupie_ile_maurice = 11,
        gourde_haitienne = 12,
        dollar_canada = 13,
        dollar_usa = 14,
        franc_cfa = 15,
        franc = 16
    }
}
