/*
 * Declares the setup and environment contract. It covers running raw SQL and connectivity tests,
 * and reading and updating Xml-named settings such as connection strings, version, network mode,
 * CG acceptance, the registered user and the machine GUID. It also covers licences and licence
 * tokens, master hosts for VPS and site databases, VPS servers, VPS user configurations and
 * registered users. Most reads return strings, records or lists, and most writes return bool or
 * int.
 */
using System.Collections.Generic;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceInstaller
    {
        /// <summary>
        /// Takes its argument as _sql and returns bool, as do both ExectureRequeteSimple overloads
        /// and ExectureRequeteStoredPrecedure.
        /// </summary>
        bool TestOuvertureBddConnection(string _sql);
        bool ExectureRequeteSimple(string _sql);
        bool ExectureRequeteStoredPrecedure(string _sql);
        bool ExectureRequeteSimple(string _sql, string _connectionString);

        InstallerParam GetInstallerParam(int _idParam);
        InstallerParam GetSQLVersionCourante(int _idParam);
        string GetRequeteSqlCreateBdd(string _bddName);

        int InsertInstallerParam(InstallerParam _Param);
        int UpdateInstallerParam(InstallerParam _Param);
        int DeleteInstallerParam(InstallerParam _Param);

        string GetGenericXMLChampString(string _nomChamp);

        string GetVersionXmlFile();
        bool UpdateVersionXmlFile(string _Version);

        /// <summary>
        /// Light and complete connection strings each have a Local getter here and a plain getter
        /// below; only the plain ones have update and reset members.
        /// </summary>
        string GetconnectionStringLightLocal();
        string GetconnectionStringCompleteLocal();

        string GetconnectionStringLight();
        bool UpdateConnectionStringLight(string _connectionString);

        string GetconnectionStringComplete();
        /// <summary>
        /// Takes a light connection string plus a database name rather than a full string, unlike
        /// UpdateConnectionStringLight.
        /// </summary>
        bool UpdateConnectionStringComplete(string _connectionStringLigth, string _bddName);

        bool ResetXmlConnectionStringLight();
        bool ResetXmlConnectionStringComplete();


        /// <summary>
        /// Network mode is read as two bools and as a raw short, and it is written back only
        /// through the short form.
        /// </summary>
        bool IsFonctionnementNetwork();
        bool IsFonctionnementNetworkVPS();
        short GetFonctionnementNetwork();
        bool UpdateFonctionnementNetwork(short _value);

        // registre user
        bool GetAutaurisationPro(UserRegister _userRegister);
        bool VerifSyntaxeLicence(UserLicence _licence);
        int GetNbJoursLicenceRestant(UserLicence _licence);

        #region Licence

        /// <summary>
        /// Licences and licence tokens each get a filtered list, insert, update, delete and
        /// maximum-id query with the same shape.
        /// </summary>
        UserLicenceList GetUserLicenceList(UserLicenceFiltre _f);
        int InsertUserLicence(UserLicence _UserLicence);
        int UpdateUserLicence(UserLicence _UserLicence);
        int DeleteUserLicence(UserLicence _UserLicence);
        int GetMaxIdUserLicence();

        UserLicenceTokenList GetUserLicenceTokenList(UserLicenceTokenFiltre _f);
        int InsertUserLicenceToken(UserLicenceToken _UserLicenceToken);
        int UpdateUserLicenceToken(UserLicenceToken _UserLicenceToken);
        int DeleteUserLicenceToken(UserLicenceToken _UserLicenceToken);
        int GetMaxIdUserLicenceToken();
        #endregion

        // Prise en charge CG
        bool CheckXmlAcceptationCG(string _numVersion);
        bool UpdateXmlAcceptationCG(string _numVersion);
        bool CheckXmlIfShowTableauBordInStart();
        bool UpdateXmlShowTableauBordInStart(bool _value);


        // masterHost vps
        bool DefinitMasterConnectionStringPrincipalVPS(string _MasterConnectionStringVPS, string _MasterHostVPS, bool _estMasterWritable);
        /// <summary>
        /// The principal, secondaire, tertiaire and secours master-host setters share one
        /// signature: a connection string, a host and a writable flag, returning bool.
        /// </summary>
        bool DefinitMasterConnectionStringSecondaireVPS(string _MasterConnectionStringVPS, string _MasterHostVPS, bool _estMasterWritable);
        bool DefinitMasterConnectionStringTertiaireVPS(string _MasterConnectionStringVPS, string _MasterHostVPS, bool _estMasterWritable);
        bool DefinitMasterConnectionStringSecoursVPS(string _MasterConnectionStringVPS, string _MasterHostVPS, bool _estMasterWritable);
        bool TestSiAuMoinsUnMasterHostWrittableEstAccessible();
        bool TestSiAuMoinsUnMasterHostReadOnlyEstAccessible();
        bool DefinitFonctionnementModeAPI(bool _estRequeteAPI);
        bool DefinitConnectionStringWWW_Principal(string _ConnectionStringBddSiteWeb, string _MasterHostBddSiteWeb, bool _estMasterWritable);
        bool DefinitConnectionStringWWW_Secondaire(string _ConnectionStringBddSiteWeb, string _MasterHostBddSiteWeb, bool _estMasterWritable);

        string GenereNewApiKeyForUser();
        
        // Mise à jour de la configuration des outils cloud
        ToolsCloud GetToolsCloudByIdLigneConfig(int _IdLigneConfig);
        int UpdateToolsCloud(ToolsCloud _toolsCloud);

        // serveurs vps
        int GetXMLInfosVPSUserKey();
        bool UpdateInfoVpsInXmlFile(VPSUserConfig _vpsUserConfig);
        VPSUserConfig GetVPSUserConfigByIdVPS(int _IdUserVPS);
        VPSUserConfigList GetVPSUserListConfigByEmail(string _email, bool _ajouteServeurTest = true);
        /// <summary>
        /// This member and the light-list variant below take the same four arguments; the light one
        /// returns a plain List of VPSUserConfigLight instead of a VPSUserConfigList.
        /// </summary>
        VPSUserConfigList GetVPSUserConfigListByIdUserRegister(int _idUserLogiciel, bool _ajouteServeurTest, bool _afficheNonRenouvelable, bool _estmodeApi);
        List<VPSUserConfigLight> GetVPSUserConfigLightListByIdUserRegister(int _idUserLogiciel, bool _ajouteServeurTest, bool _afficheNonRenouvelable, bool _estmodeApi);
        VPSUserConfigLight GetVPSUserConfigLightById(int _id, bool _estModeApi);
        /// <summary>
        /// The password-based lookups default _ajouteServeurTest to true, as
        /// GetVPSUserListConfigByEmail does, while the two lookups by idUserLogiciel above require
        /// it.
        /// </summary>
        VPSUserConfigList GetVPSUserConfigListByIdUserLogicielAndPassword(int _idUserLogiciel, string _passwordVPS, bool _ajouteServeurTest = true);
        VPSUserConfigList GetVPSUserConfigListByEmailAndPassword(string _email, string _passwordVPS, bool _ajouteServeurTest = true);
        VPSUserConfigList GetVPSUserConfigListByEmailAndPasswordAndIdUserLogiciel(int _idUserLogiciel, string _email, string _passwordVPS, bool _ajouteServeurTest = true);
        int UpdateVPSUserConfig(VPSUserConfig _vpsUserConfig);
        int InsertVPSUserConfig(VPSUserConfig _vpsUserConfig);
        int DeleteVPSUserConfig(VPSUserConfig _vpsUserConfig);

        bool CreateBddNewUserVPS(VPSUserConfig _email);
        bool ResetInfosUserVpsInXmlFile();

        int GetMaxIdInMasterHostWritable(string _nomTable);

        // mode VPS
        int InsertServeurVPS(VPSHost _VpsHost);
        int UpdateServeurVPS(VPSHost _VpsHost);
        int DeleteServeurVPS(VPSHost _VpsHost);
        /// <summary>
        /// The optional flag defaults to false; per the parameter name, passing true narrows the
        /// list to selectable servers.
        /// </summary>
        VPSHostList GetServeurVPSList(bool _uniquementServeurSelectionnable = false);
        VPSHost GetServeurVpsByIdServeur(short _idVpsHost);
        short GetMaxIdServeurVPS();

        
        UserRegister InsertUserRegister(UserRegister _userRegister);
        int UpdateUserRegister(UserRegister _userRegister);

        UserRegister GetXMLInfosRegisterUserForOffline();
        int GetXMLInfosRegisterUserId();
        int GetXMLInfosRegisterUserNbTrial();
        bool UpdateXMLInfosRegisterUser(UserRegister _userRegister);
        bool UpdateXMLInfosRegisterUserNbTrial(int _nb);


        /// <summary>
        /// The single string argument carries an id, a mail or a login, and _modeHttpOnly defaults
        /// to false; the next member instead takes the id and the mail as separate typed arguments.
        /// </summary>
        UserRegister GetUserRegisterInVpsByIdOrMailOrLogin(string _userIdOruserMail, string _Password, bool _modeHttpOnly = false);
        UserRegister GetUserRegisterInVpsByIdOrMail(int _userId, string _userMail, string _Password);
        UserRegister GetUserRegisterByApiKey(string _apiKey, string _apiPassword);

        bool VerifieDoublonEmail(string _email);
        bool VerifieDoublonLogin(string _login);


        // machine guid
        GuidInfoXml GetXMLGuidInfos();
        /// <summary>
        /// Machine GUID info is read as a GuidInfoXml, written back whole and cleared with
        /// ResetXMLGuidInfos.
        /// </summary>
        bool UpdateXMLGuidInfos(GuidInfoXml _guidInfo);
        bool ResetXMLGuidInfos();
    }
}
