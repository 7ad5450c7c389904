/*
 * Tree-view display modes; 5 to 8 combine the single views 1 to 3, and 8 also adds item
 * quantities.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum ModeAffichageItemTreeView : short
    {
        AccessoireOnly = 1,
        ItemOnly =2,
        ChantierOnly=3,
        GroupeItemOnly=4,
        ChantierAndItem = 5,
        ItemAndAccessoire = 6,
        ChantierAndItemAndAccessoire = 7,
        ChantierAndItemAndAccessoire_WithItemQty = 8
    }
}
