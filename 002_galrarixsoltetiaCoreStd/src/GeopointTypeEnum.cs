namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// 999 serves as an all-types filter value, not a real point kind.
    /// </summary>
    public enum GeopointTypeEnum:short
    {
        tous_les_types = 999,
        point_livraison =1        //selectionnable par les menu des lieux de livraisons
    }
}
