/*
 * Title of address stored as short, numbered from 1 with no zero member.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum CiviliteTypeEnum : short
    {
        //homme
        monsieur = 1,
        //femme
        madame = 2,
        mademoiselle = 3,
    }
}
