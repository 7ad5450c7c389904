/*
 * Declares four setters for master connection settings, two reachability tests, Utilisateur
 * operations and UtilisateurDroit operations. Every Utilisateur method takes an _estModeApi flag
 * chosen per call, while the UtilisateurDroit methods take none.
 */
using System;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceUtilisateur
    {
        /// <summary>
        /// Each setter takes a connection string, a host string and a writable flag, and returns a
        /// bool.
        /// </summary>
        bool DefinitMasterConnectionStringPrincipalVPS(string _MasterConnectionStringVPS, string _MasterHostVPS, bool _estMasterWritable);
        bool DefinitMasterConnectionStringSecondaireVPS(string _MasterConnectionStringVPS, string _MasterHostVPS, bool _estMasterWritable);
        bool DefinitMasterConnectionStringTertiaireVPS(string _MasterConnectionStringVPS, string _MasterHostVPS, bool _estMasterWritable);
        bool DefinitMasterConnectionStringSecoursVPS(string _MasterConnectionStringVPS, string _MasterHostVPS, bool _estMasterWritable);
        /// <summary>
        /// Both tests take no arguments and return a Boolean, one for writable master hosts and one
        /// for read-only ones.
        /// </summary>
        Boolean TestSiAuMoinsUnMasterHostWrittableEstAccessible();
        Boolean TestSiAuMoinsUnMasterHostReadOnlyEstAccessible();


        int InsertUtilisateur(Utilisateur _Utilisateur, Boolean _estModeApi);

        int UpdateUtilisateur(Utilisateur _Utilisateur, Boolean _estModeApi);

        int DeleteUtilisateur(Utilisateur _Utilisateur, Boolean _estModeApi);

        UtilisateurList GetUtilisateurList(Boolean _estModeApi);

        Utilisateur GetUtilisateurById(int _IdUtilisateur, Boolean _estModeApi);
        /// <summary>
        /// Users can be fetched by login and password or by API key and API password, each as two
        /// strings.
        /// </summary>
        Utilisateur GetUtilisateurByLoginAndPassword(string _login, string _password, Boolean _estModeApi);
        Utilisateur GetUtilisateurByApiKey(string _apiKey, string _apiPassword, Boolean _estModeApi);
        int GetMaxIdUser(Boolean _estModeApi);


        int InsertDroit(UtilisateurDroit _UtilisateurDroit);
        int UpdateDroit(UtilisateurDroit _UtilisateurDroit);
        int DeleteDroit(UtilisateurDroit _UtilisateurDroit);
        /// <summary>
        /// Droit ids and user ids are Int16 here, while Utilisateur lookups take int, so an int
        /// user id needs an explicit cast to short, and values above 32767 do not fit.
        /// </summary>
        int DeleteDroitByIdUser(Int16 _idUser);

        UtilisateurDroitList GetDroitList();

        UtilisateurDroit GetDroitByIdKey(Int16 _IdKey);
        UtilisateurDroit GetDroitByIdUser(Int16 _IdUser);

        Int16 GetMaxIdDroit();
    }
}
