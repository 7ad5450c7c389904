namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Fixed attribute groups. Standard (1) is the "Général" group that takes the attributes of a
    /// deleted group (ObjetAttributData) and that cannot itself be deleted.
    /// </summary>
    public enum ObjetAttributGroupeEnum
    {
        Standard = 1
    }
}
