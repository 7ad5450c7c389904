/*
 * Classified-ad categories stored as short codes 1 to 8; zero names no category, so an unset value
 * matches none.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum CategorieAnnonceEnum:short
    {
        Immobilier=1,
        Vehicule=2,
        HebergementDeVacance = 3,
        FetesEtEvenement = 4,
        MaterielPro=5,
        EmploiEtService = 6,
        SportetLoisir=7,
        MaisonEtJardin=8
    }
}
