namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// 3 is a fixed flat rate per event, not proportional to the start and stop period.
    /// </summary>
    public enum Tarification2018ModeEnum:short
    {
        TarificationLibre = 1,
        TarificationAutoParFormule = 2,
        TarificationAutoForfait = 3, //le forfait n'est pas propotionnel a la periode engloble par start et stop il est fixe sur l'evenment
        TarificationAutoForfaitJournalier = 4, 
        TarificationAutoLLD = 5
    }
}
