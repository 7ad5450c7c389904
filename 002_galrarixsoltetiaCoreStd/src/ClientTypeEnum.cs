/*
 * Two customer kinds as short codes; zero is not a named value.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum ClientTypeEnum : short
    {
        professionnel = 1,
        particulier = 2,
    }
}
