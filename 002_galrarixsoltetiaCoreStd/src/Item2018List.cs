using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd {
    /// <summary>
    /// List of Item2018 with a lookup by item key.
    /// </summary>
    public class Item2018List : System.Collections.Generic.List<Item2018> {

        #region Constructeurs
        /// <summary>
        /// Constructeur par défaut
        /// </summary>
        public Item2018List() {
        }
        public Item2018List(IEnumerable<Item2018> collection)
            : base(collection) {
        }
        #endregion
        #region Accès aux champs
        /// <summary>
        /// Retourne l'item qui à la clef primaire passée en paramètre
        /// </summary>
        /// <param name="id">clef primaire</param>
        /// <returns></returns>
        public Item2018 GetByIdTem(int id) {
            // Matches on the inherited IdItem, not IdKey; null when absent.
            return Find(it => it.IdItem == id);
        }
        #endregion
    }
}
