/*
 * PayPal environment choice: Sandbox 1 or Live 2; zero names neither.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum ModeConnexionPaypalEnum : short
    {
        Sandbox = 1,
        Live = 2
    }
}
