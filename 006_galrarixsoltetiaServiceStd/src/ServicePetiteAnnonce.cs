/*
 * Handles classified ad operations for ads, categories, subcategories and per-item property values
 * behind IServicePetiteAnnonce, and each group calls its own static data class. The two Definit
 * methods push one set of website database settings, principal or secondary, into all four data
 * classes in a single call, so every data class of this feature receives the same connection.
 * Every other member is a one-line pass-through that returns the data layer's result unchanged,
 * and the class keeps no state.
 */
using galrarix.soltetia.Data;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public class ServicePetiteAnnonce : IServicePetiteAnnonce
    {
        #region IServicePetiteAnnonce Members
        /// <summary>
        /// The results of the four data calls are not read. The method returns true once all four
        /// calls have run without throwing.
        /// </summary>
        bool IServicePetiteAnnonce.DefinitConnectionStringWWW_Annonce_Principal(string _ConnectionStringBddSiteWeb, string _MasterHostBddSiteWeb, bool _estMasterWritable)
        {
            PetiteAnnonceData.DefinitConnectionStringWWW_Annonce_Principal(_ConnectionStringBddSiteWeb, _MasterHostBddSiteWeb, _estMasterWritable);
            SousCategorieAnnonceData.DefinitConnectionStringWWW_Annonce_Principal(_ConnectionStringBddSiteWeb, _MasterHostBddSiteWeb, _estMasterWritable);
            CategorieAnnonceData.DefinitConnectionStringWWW_Annonce_Principal(_ConnectionStringBddSiteWeb, _MasterHostBddSiteWeb, _estMasterWritable);
            ItemPropertyAnnonceData.DefinitConnectionStringWWW_Annonce_Principal(_ConnectionStringBddSiteWeb, _MasterHostBddSiteWeb, _estMasterWritable);
            return true;
        }

        /// <summary>
        /// Works like the principal version but for the secondary settings, in the same order: ads,
        /// subcategories, categories, then properties.
        /// </summary>
        bool IServicePetiteAnnonce.DefinitConnectionStringWWW_Annonce_Secondaire(string _ConnectionStringBddSiteWeb, string _MasterHostBddSiteWeb, bool _estMasterWritable)
        {
            PetiteAnnonceData.DefinitConnectionStringWWW_Annonce_Secondaire(_ConnectionStringBddSiteWeb, _MasterHostBddSiteWeb, _estMasterWritable);
            SousCategorieAnnonceData.DefinitConnectionStringWWW_Annonce_Secondaire(_ConnectionStringBddSiteWeb, _MasterHostBddSiteWeb, _estMasterWritable);
            CategorieAnnonceData.DefinitConnectionStringWWW_Annonce_Secondaire(_ConnectionStringBddSiteWeb, _MasterHostBddSiteWeb, _estMasterWritable);
            ItemPropertyAnnonceData.DefinitConnectionStringWWW_Annonce_Secondaire(_ConnectionStringBddSiteWeb, _MasterHostBddSiteWeb, _estMasterWritable);
            return true;
        }


        #region PetiteAnnonce

        int IServicePetiteAnnonce.InsertPetiteAnnonce(PetiteAnnonce _PetiteAnnonce)
        {
            return PetiteAnnonceData.Insert(_PetiteAnnonce);
        }

        /// <summary>
        /// Always uses the filtered query, and the filter object goes to the data layer unchanged.
        /// </summary>
        PetiteAnnonceList IServicePetiteAnnonce.GetPetiteAnnonceList(PetiteAnnonceFiltre _filtre)
        {
            return PetiteAnnonceData.GetPetiteAnnonceListByFiltre(_filtre);
        }

        PetiteAnnonce IServicePetiteAnnonce.GetPetiteAnnonceByIdPetiteAnnonce(int _idPetiteAnnonce)
        {
            return PetiteAnnonceData.GetPetiteAnnonceByIdImage(_idPetiteAnnonce);
        }
        int IServicePetiteAnnonce.UpdatePetiteAnnonce(PetiteAnnonce _PetiteAnnonce)
        {
            return PetiteAnnonceData.Update(_PetiteAnnonce);
        }

        int IServicePetiteAnnonce.DeletePetiteAnnonce(PetiteAnnonce _PetiteAnnonce)
        {
            return PetiteAnnonceData.Delete(_PetiteAnnonce);
        }
        /// <summary>
        /// Returns the highest ad id, taken from PetiteAnnonceData.
        /// </summary>
        int IServicePetiteAnnonce.GetMaxId() => PetiteAnnonceData.GetMaxId();

        #endregion

        #region Categorie
        /// <summary>
        /// Category operations pass straight to CategorieAnnonceData, and the int results come back
        /// unchanged.
        /// </summary>
        int IServicePetiteAnnonce.InsertCategorie(CategorieAnnonce _Categorie)
        {
            return CategorieAnnonceData.Insert(_Categorie);
        }
        int IServicePetiteAnnonce.UpdateCategorie(CategorieAnnonce _Categorie)
        {
            return CategorieAnnonceData.Update(_Categorie);
        }
        int IServicePetiteAnnonce.DeleteCategorie(CategorieAnnonce _Categorie)
        {
            return CategorieAnnonceData.Delete(_Categorie);
        }
        /// <summary>
        /// Returns every category; there is no filtered version in this service.
        /// </summary>
        CategorieAnnonceList IServicePetiteAnnonce.GetCategorieList()
        {
            return CategorieAnnonceData.GetCategorieAnnonceList();
        }

        CategorieAnnonce IServicePetiteAnnonce.GetCategorieById(int _idCategorie)
        {
            return CategorieAnnonceData.GetCategorieAnnonceById(_idCategorie);
        }

        int IServicePetiteAnnonce.GetMaxIdCategorie() => CategorieAnnonceData.GetMaxId();
        #endregion

        #region SousCategorie
        /// <summary>
        /// Subcategory operations pass straight to SousCategorieAnnonceData in the same way.
        /// </summary>
        int IServicePetiteAnnonce.InsertSousCategorie(SousCategorieAnnonce _SousCategorie)
        {
            return SousCategorieAnnonceData.Insert(_SousCategorie);
        }
        int IServicePetiteAnnonce.UpdateSousCategorie(SousCategorieAnnonce _SousCategorie)
        {
            return SousCategorieAnnonceData.Update(_SousCategorie);
        }
        int IServicePetiteAnnonce.DeleteSousCategorie(SousCategorieAnnonce _SousCategorie)
        {
            return SousCategorieAnnonceData.Delete(_SousCategorie);
        }
        /// <summary>
        /// _idCategorie is forwarded as it is. Because this is an explicit interface
        /// implementation, callers get the default declared on the interface, not the 0 written
        /// here.
        /// </summary>
        SousCategorieAnnonceList IServicePetiteAnnonce.GetSousCategorieList(short _idCategorie = 0)
        {
            return SousCategorieAnnonceData.GetSousCategorieAnnonceList(_idCategorie);
        }
        SousCategorieAnnonce IServicePetiteAnnonce.GetSousCategorieById(int _idSousCategorie)
        {
            return SousCategorieAnnonceData.GetSousCategorieAnnonceById(_idSousCategorie);
        }
        int IServicePetiteAnnonce.GetMaxIdSousCategorie() => SousCategorieAnnonceData.GetMaxId();
        #endregion

        #region Attributs valeurs (item property)
        /// <summary>
        /// Property value operations pass straight to ItemPropertyAnnonceData.
        /// </summary>
        int IServicePetiteAnnonce.InsertItemProperty(ItemPropertyAnnonce _p)
        {
            return ItemPropertyAnnonceData.Insert(_p);
        }
        /// <summary>
        /// Inserts a whole property list in one data call, and the int result is the one the data
        /// layer returns.
        /// </summary>
        int IServicePetiteAnnonce.InsertItemPropertyList(ItemPropertyAnnonceList _pList)
        {
            return ItemPropertyAnnonceData.InsertList(_pList);
        }
        int IServicePetiteAnnonce.UpdateItemProperty(ItemPropertyAnnonce _p)
        {
            return ItemPropertyAnnonceData.Update(_p);
        }

        /// <summary>
        /// There are three delete paths: by property id, by ad id, or by item id together with
        /// registered user id. Each passes its keys to a different ItemPropertyAnnonceData method.
        /// </summary>
        int IServicePetiteAnnonce.DeleteItemPropertyByIdProperty(int _idProperty)
        {
            return ItemPropertyAnnonceData.DeleteByIdProperty(_idProperty);
        }
        int IServicePetiteAnnonce.DeleteItemPropertyByIdAnnonce(int _idAnnonce)
        {
            return ItemPropertyAnnonceData.DeleteByIdAnnonce(_idAnnonce);
        }
        int IServicePetiteAnnonce.DeleteItemPropertyByIdItemAndIdUserRegister(int _idItem, int _idUserRegister)
        {
            return ItemPropertyAnnonceData.DeleteByIdItemAndUserRegister(_idItem, _idUserRegister);
        }
        ItemPropertyAnnonceList IServicePetiteAnnonce.GetItemPropertyList()
        {
            return ItemPropertyAnnonceData.GetItemPropertyAnnonceList();
        }
        /// <summary>
        /// This is the filtered property query; GetItemPropertyList above returns the unfiltered
        /// list.
        /// </summary>
        ItemPropertyAnnonceList IServicePetiteAnnonce.GetItemPropertyListByFiltre(ItemPropertyAnnonceFiltre _f)
        {
            return ItemPropertyAnnonceData.GetItemPropertyAnnonceListByFiltre(_f);
        }
        ItemPropertyAnnonce IServicePetiteAnnonce.GetItemPropertyById(int _id)
        {
            return ItemPropertyAnnonceData.GetItemPropertyAnnonceById(_id);
        }

        #endregion

        #endregion
    }
}
