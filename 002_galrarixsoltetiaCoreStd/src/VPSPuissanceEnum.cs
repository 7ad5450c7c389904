namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// 0 gives no location to collect on the master, so a 0 shows up instead.
    /// </summary>
    public enum VPSPuissanceEnum:short
    {
        PuissancePersonnalisee = 0, //a eviter car il n'y a pas d'emplacement a collecter pour le serveur ds master donc ca va faire un 0
        Puissance1U=1,
        Puissance2U=2,
        Puissance3U=3,
        Puissance4U=4
    }
}
