/*
 * Contract exposing properties and custom events, plus OK and closing actions returning bool.
 */
namespace galrarix.soltetia.UiLib
{
    public interface IContainable
    {
        ContainableProperties Properties { get; }
        ContainableEvents CustomEvents { get; }
        bool PerformOK();
        bool PerformClosing();
    }
}
