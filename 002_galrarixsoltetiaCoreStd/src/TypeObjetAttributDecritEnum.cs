/*
 * Int-backed described object kinds: item kinds 1 to 3, with Chauffeur and Permis from 10.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum TypeObjetAttributDecritEnum
    {
        ItemMatTP = 1,
        ItemBienImmo = 2,
        ItemGenerique = 3,
        Chauffeur = 10, 
        Permis = 11
    }
}
