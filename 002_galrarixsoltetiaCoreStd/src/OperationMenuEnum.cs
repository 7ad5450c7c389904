namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Menu operations on a rental, stored as numbers.
    /// </summary>
    public enum OperationMenuEnum : short
    {
        UpdateLocation=1,
        CreateLocationLiee=2,
        IsoleLocationLiee=3,
        CloturerLocation=4,
        // a new rental made from the selected one, outside its master location
        Dupliquer=5
    }
}
