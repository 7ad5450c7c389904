namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// 2 is valid only with LLD tariffs; 3 only with a global flat rate.
    /// </summary>
    public enum Tarificatrion2018PorteeEnum : short
    {
        UniquementLocationEnCours = 1,
        AllLocationDuContrat = 2, //uniquement vaalable avec tarif LLD
        ForfaitGlobal = 3 //uniquement vaalable avec tarif Forfait Global
    }
}
