/*
 * Travel step kinds; 999 stands for all types, and Divers is 10.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum TravelEtapeTypeEnum : short
    {
        TousLesTypes = 999,
        TrajetAllerArriveeChezClient = 1,
        TrajetRetourDepartClient = 2,
        Divers=10
    }
}
