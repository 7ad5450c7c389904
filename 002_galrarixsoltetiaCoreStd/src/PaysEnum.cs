/*
 * Country codes; France, the only member, has value 67.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum PaysEnum : short
    {
        France = 67
    }
}
