/*
 * Public holidays keyed 1 to 14 as short; only names are held here, no dates, and Noel26 is the
 * day after Noel.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum JourFerieEnum : short
    {
        NouvelAn = 1,
        VendrediSaint = 2,
        Paques = 3,
        LundiDePaques = 4,
        FeteTravail = 5,
        Armistice3945 = 6,
        Ascension = 7,
        Pentecote = 8,
        FeteNational = 9,
        Assomption = 10,
        Toussaint = 11,
        Armistice1418 = 12,
        Noel = 13,
        Noel26 = 14
    }
}
