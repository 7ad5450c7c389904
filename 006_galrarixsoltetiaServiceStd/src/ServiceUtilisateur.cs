/*
 * Routes user and user-rights operations to two static data classes. Connection setup, host checks
 * and user records go to UtilisateurData, and rights records go to UtilisateurDroitData. Every
 * member forwards its arguments unchanged and returns the data result, so any required order
 * between setting the master connection strings and later user queries is handled, if at all,
 * inside the data layer. All members are explicit implementations of IServiceUtilisateur.
 */
using System;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public class ServiceUtilisateur: IServiceUtilisateur
    {
        #region Methodes Primaires
        
        /// <summary>
        /// Four setters (primary, secondary, tertiary and backup) share one signature: a master
        /// connection string, its host, and whether that master accepts writes. Each returns the
        /// data layer's bool.
        /// </summary>
        bool IServiceUtilisateur.DefinitMasterConnectionStringPrincipalVPS(string _MasterConnectionStringVPS,
                                                                           string _MasterHostVPS,
                                                                           bool _estMasterWritable)
        {
            return Data.UtilisateurData.DefinitMasterConnectionStringPrincipalVPS(_MasterConnectionStringVPS, _MasterHostVPS, _estMasterWritable);
        }
        bool IServiceUtilisateur.DefinitMasterConnectionStringSecondaireVPS(string _MasterConnectionStringVPS,
                                                                            string _MasterHostVPS,
                                                                            bool _estMasterWritable)
        {
            return Data.UtilisateurData.DefinitMasterConnectionStringSecondaireVPS(_MasterConnectionStringVPS, _MasterHostVPS, _estMasterWritable);
        }
        bool IServiceUtilisateur.DefinitMasterConnectionStringTertiaireVPS(string _MasterConnectionStringVPS, 
                                                                           string _MasterHostVPS,
                                                                           bool _estMasterWritable)
        {
            return Data.UtilisateurData.DefinitMasterConnectionStringTertiaireVPS(_MasterConnectionStringVPS, _MasterHostVPS, _estMasterWritable);
        }
        bool IServiceUtilisateur.DefinitMasterConnectionStringSecoursVPS(string _MasterConnectionStringVPS, 
                                                                         string _MasterHostVPS,
                                                                         bool _estMasterWritable)
        {
            return Data.UtilisateurData.DefinitMasterConnectionStringSecoursVPS(_MasterConnectionStringVPS, _MasterHostVPS, _estMasterWritable);
        }
        /// <summary>
        /// Takes no arguments, so UtilisateurData alone decides which hosts are tested and how.
        /// This check asks about writable masters.
        /// </summary>
        bool IServiceUtilisateur.TestSiAuMoinsUnMasterHostWrittableEstAccessible()
        {
            return Data.UtilisateurData.TestSiAuMoinsUnMasterHostWrittableEstAccessible();
        }
        /// <summary>
        /// Works like the check above, but for read-only masters.
        /// </summary>
        bool IServiceUtilisateur.TestSiAuMoinsUnMasterHostReadOnlyEstAccessible()
        {
            return Data.UtilisateurData.TestSiAuMoinsUnMasterHostReadOnlyEstAccessible();
        }

        /// <summary>
        /// The _estModeApi flag is passed unchanged to every user-record call, and this class never
        /// branches on it.
        /// </summary>
        int IServiceUtilisateur.InsertUtilisateur(Utilisateur _Utilisateur, bool _estModeApi)
        {
            return Data.UtilisateurData.Insert(_Utilisateur, _estModeApi);
        }

        int IServiceUtilisateur.UpdateUtilisateur(Utilisateur _Utilisateur, bool _estModeApi)
        {
            return Data.UtilisateurData.Update(_Utilisateur, _estModeApi);
        }

        int IServiceUtilisateur.DeleteUtilisateur(Utilisateur _Utilisateur, bool _estModeApi)
        {
            return Data.UtilisateurData.Delete(_Utilisateur, _estModeApi);
        }

        Utilisateur IServiceUtilisateur.GetUtilisateurById(int _IdUtilisateur, bool _estModeApi)
        {
            return Data.UtilisateurData.GetUtilisateurById(_IdUtilisateur, _estModeApi);
        }

        /// <summary>
        /// The key and password are forwarded as given. This layer neither checks nor transforms
        /// them, and it returns whatever user the data layer finds.
        /// </summary>
        Utilisateur IServiceUtilisateur.GetUtilisateurByApiKey(string _apiKey, string _apiPassword, bool _estModeApi)
        {
            return Data.UtilisateurData.GetUtilisateurByApiKey(_apiKey, _apiPassword, _estModeApi);
        }

        /// <summary>
        /// The login and password likewise pass through untouched.
        /// </summary>
        Utilisateur IServiceUtilisateur.GetUtilisateurByLoginAndPassword(string _login, string _password, bool _estModeApi)
        {
            return Data.UtilisateurData.GetUtilisateurByLoginAndPassword(_login, _password, _estModeApi);
        }

        UtilisateurList IServiceUtilisateur.GetUtilisateurList(bool _estModeApi)
        {
            return Data.UtilisateurData.GetUtilisateurList(_estModeApi);
        }

        /// <summary>
        /// The name changes on the way through: GetMaxIdUser calls UtilisateurData.GetMaxId with
        /// the same mode flag.
        /// </summary>
        int IServiceUtilisateur.GetMaxIdUser(bool _estModeApi)
        {
            return Data.UtilisateurData.GetMaxId(_estModeApi);
        }

        /// <summary>
        /// Rights calls take no mode flag and go to UtilisateurDroitData instead.
        /// </summary>
        int IServiceUtilisateur.InsertDroit(UtilisateurDroit _UtilisateurDroit)
        {
            return Data.UtilisateurDroitData.Insert(_UtilisateurDroit);
        }

        int IServiceUtilisateur.UpdateDroit(UtilisateurDroit _UtilisateurDroit)
        {
            return Data.UtilisateurDroitData.Update(_UtilisateurDroit);
        }

        int IServiceUtilisateur.DeleteDroit(UtilisateurDroit _UtilisateurDroit)
        {
            return Data.UtilisateurDroitData.Delete(_UtilisateurDroit);
        }

        /// <summary>
        /// The user id is an Int16 here, unlike the int id of GetUtilisateurById, so only values
        /// from -32768 to 32767 can be passed.
        /// </summary>
        int IServiceUtilisateur.DeleteDroitByIdUser(Int16 _idUser)
        {
            return Data.UtilisateurDroitData.DeleteByIdUser(_idUser);
        }

        /// <summary>
        /// Looks up by the rights record's own key; the next method looks up by user id instead.
        /// </summary>
        UtilisateurDroit IServiceUtilisateur.GetDroitByIdKey(short _IdKey)
        {
            return Data.UtilisateurDroitData.GetDroitByIdKey(_IdKey);
        }

        UtilisateurDroit IServiceUtilisateur.GetDroitByIdUser(Int16 _IdUser)
        {
            return Data.UtilisateurDroitData.GetDroitByIdUser(_IdUser);
        }

        UtilisateurDroitList IServiceUtilisateur.GetDroitList()
        {
            return Data.UtilisateurDroitData.GetDroitList();
        }

        /// <summary>
        /// Returns Int16, which matches the short keys used by the rights lookups, while
        /// GetMaxIdUser returns int.
        /// </summary>
        Int16 IServiceUtilisateur.GetMaxIdDroit()
        {
            return Data.UtilisateurDroitData.GetMaxId();
        }
        #endregion

    }
}
