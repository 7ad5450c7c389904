namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// 999 is an all-types filter; Item2018 stands for the item type inherited from the 2018 model.
    /// </summary>
    public enum ItemGroupTypeEnum : short
    {
        TousLesTypes = 999,
        Generic = 1,                //Generic
        MaterielTP = 2,             //MaterielTp
        BienImmobilier = 3,         //BienImmo
        Personne = 4,               //Personne
        Item2018 = 5                //heritage du type de l'item 2018
    }
}
