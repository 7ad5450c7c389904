/*
 * Declares operations for Chantier records and for LienChantierItem links. Links can be listed or
 * removed by chantier id, by a codeAffaire string or by item id, and they can be inserted one at a
 * time or as a LienChantierItemList. Unlike most list members in these contracts, GetChantierList
 * requires a ChantierFiltre.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceChantier
    {
        int InsertChantier(Chantier _Chantier);
        int UpdateChantier(Chantier _Chantier);
        int DeleteChantier(Chantier _Chantier);
        ChantierList GetChantierList(ChantierFiltre _filtre);
        Chantier GetChantierByIdChantier(int _idChantier);
        int GetMaxId();

        int InsertLienChantierItem(LienChantierItem _lien);
        /// <summary>
        /// Batch form of InsertLienChantierItem that returns one int for the whole list.
        /// </summary>
        int InsertListLienChantierItem(LienChantierItemList _lienList);
        int UpdateLienChantierItem(LienChantierItem _lien);
        int DeleteLienChantierItem(LienChantierItem _lien);
        int DeleteLienChantierItemByIdChantier(int _idChantier);
        int DeleteLienChantierItemByCodeAffaire(string _codeAffaire);
        int DeleteLienChantierItemByIdItem(int _idItem);
        
        LienChantierItemList GetLienChantierItemList();
        LienChantierItemList GetLienChantierItemListByIdChantier(int _idChantier);
        LienChantierItemList GetLienChantierItemListByCodeAffaire(string _codeAffaire);
        LienChantierItemList GetLienChantierItemListByIdItem(int _idItem);
        int GetMaxIdLien();
        int TransfertAllChantierAgenceInAgence1(int _idAgence);
    }
}
