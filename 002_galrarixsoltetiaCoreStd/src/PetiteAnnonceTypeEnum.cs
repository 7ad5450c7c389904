/*
 * Ad kinds; Location is 0, so an unset value reads as Location.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum PetiteAnnonceTypeEnum : short
    {
        Location = 0,
        VenteAncienneLocation = 1
    }
}
