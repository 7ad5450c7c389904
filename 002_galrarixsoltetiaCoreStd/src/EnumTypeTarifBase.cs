namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Base tariff source, either fixed per item or taken from the item record.
    /// </summary>
    public enum EnumTypeTarifBase : short
    {
        TarifUniqueFixeParItem = 1,
        TarifRenseignerDansFicheItem=2,
        LivraisonDemontageRetRemontage = 3  //tarif d'une livraison (aller, démontage, retour, remontage), 008 CtrlLivraison
    }
}
