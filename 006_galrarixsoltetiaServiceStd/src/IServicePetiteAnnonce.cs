/*
 * Declares operations over PetiteAnnonce records, their categories and sub-categories and item
 * properties, plus two setters for connection settings. Annonces, categories and sub-categories
 * each have insert, update and delete, a list read, a lookup by id and a max-id read. Item
 * properties add a batch insert and three delete keys.
 */
using System;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServicePetiteAnnonce
    {
        /// <summary>
        /// Each setter takes a connection string, a host string and a writable flag, and returns a
        /// bool.
        /// </summary>
        bool DefinitConnectionStringWWW_Annonce_Principal(string _ConnectionStringBddSiteWeb, string _MasterHostBddSiteWeb, bool _estMasterWritable);
        bool DefinitConnectionStringWWW_Annonce_Secondaire(string _ConnectionStringBddSiteWeb, string _MasterHostBddSiteWeb, bool _estMasterWritable);

        int InsertPetiteAnnonce(PetiteAnnonce _PetiteAnnonce);
        int UpdatePetiteAnnonce(PetiteAnnonce _PetiteAnnonce);
        int DeletePetiteAnnonce(PetiteAnnonce _PetiteAnnonce);

        /// <summary>
        /// Annonces are only listed through a PetiteAnnonceFiltre.
        /// </summary>
        PetiteAnnonceList GetPetiteAnnonceList(PetiteAnnonceFiltre _filtre);

        PetiteAnnonce GetPetiteAnnonceByIdPetiteAnnonce(int _idPetiteAnnonce);
        int GetMaxId();


        int InsertCategorie(CategorieAnnonce _Categorie);
        int UpdateCategorie(CategorieAnnonce _Categorie);
        int DeleteCategorie(CategorieAnnonce _Categorie);

        CategorieAnnonceList GetCategorieList();

        CategorieAnnonce GetCategorieById(int _idCategorie);
        int GetMaxIdCategorie();


        int InsertSousCategorie(SousCategorieAnnonce _SousCategorie);
        int UpdateSousCategorie(SousCategorieAnnonce _SousCategorie);
        int DeleteSousCategorie(SousCategorieAnnonce _SousCategorie);

        /// <summary>
        /// The category id is optional and defaults to 0 when a call through this interface omits
        /// it.
        /// </summary>
        SousCategorieAnnonceList GetSousCategorieList(Int16 _idCategorie = 0);

        SousCategorieAnnonce GetSousCategorieById(int _idSousCategorie);
        int GetMaxIdSousCategorie();

        int InsertItemProperty(ItemPropertyAnnonce _p);
        /// <summary>
        /// Inserts a whole ItemPropertyAnnonceList in one call and returns a single int.
        /// </summary>
        int InsertItemPropertyList(ItemPropertyAnnonceList _pList);
        int UpdateItemProperty(ItemPropertyAnnonce _p);
        int DeleteItemPropertyByIdProperty(int _idProperty);
        int DeleteItemPropertyByIdAnnonce(int _idAnnonce);
        /// <summary>
        /// Deletes by a pair of ids, the item and the registering user.
        /// </summary>
        int DeleteItemPropertyByIdItemAndIdUserRegister(int _idItem, int _idUserRegister);
        ItemPropertyAnnonceList GetItemPropertyList();
        /// <summary>
        /// Filtered reads use an ItemPropertyAnnonceFiltre.
        /// </summary>
        ItemPropertyAnnonceList GetItemPropertyListByFiltre(ItemPropertyAnnonceFiltre _f);
        ItemPropertyAnnonce GetItemPropertyById(int _p);
    }
}
