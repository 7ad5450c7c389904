/*
 * What an attachment belongs to; Autre is 0, the default.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum FichierJointTypeUtilisationEnum : short
    {
        Autre=0,
        PieceJointeClient=1,
        PieceJointeItem=2,
        PieceJointeEvt=3
    }
}
