using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    /// <summary>
    /// Constants of the contract helpers.
    /// </summary>
    public static class Constantes
    {
        /// <summary>
        /// Item groups of the 2018 rate card. Only Materiel, the Item2018 group, has its rates in an
        /// item record; no item group of this version is one of the other four, so they take
        /// numbers that no group uses.
        /// </summary>
        public enum _enumIdItemGroup
        {
            Materiel = (int)ItemGroupTypeEnum.Item2018,
            Accessoire = 101,
            Consommable = 102,
            Main_d_oeuvre = 103,
            Transport = 104
        }
    }
}
