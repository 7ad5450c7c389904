/*
 * Message sources, from user entry at 1 to the automatic rental extension report at 5.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum MessageTypeEnum : short
    {
        SaisieUtilisateur = 1,
        Location = 2,
        Livraison = 3,
        Alarme = 4,
        RapportProlongationAutoLoc = 5
    }
}
