/*
 * Tab identifiers declared out of order: OngletAffichage is 2 and OngletMessage is 3.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum OngletNameEnum : short
    {
        OngletSelectionEvt = 0,
        LocationLiee=1,
        OngletMessage = 3,
        OngletAffichage=2
    }
}
