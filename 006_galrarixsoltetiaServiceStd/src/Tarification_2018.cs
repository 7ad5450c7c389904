namespace galrarix.soltetia.ServiceStd
{
    /// <summary>
    /// Tariff modes of a 2018 tariff (Tarification2018.ModeTarification).
    /// </summary>
    public static class Tarification_2018
    {
        public static class TYPE_TARIFICATION_2018
        {
            /// <summary>
            /// Property rental mode. Tarification2018ModeEnum stops at 5 and no tariff of this
            /// version takes this mode.
            /// </summary>
            public const short TARIF_LOC_IMMO = 6;
        }
    }
}
