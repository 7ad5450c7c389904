using galrarix.soltetia.CoreStd;
using galrarix.soltetia.Data;
using System.Collections.Generic;

namespace galrarix.soltetia.ServiceStd
{
    /// <summary>
    /// Classe d'implementation de services 
    /// </summary>
    public class ServiceInstaller : IServiceInstaller
    {

        #region "Main"

        /// <summary>
        /// permet d'executer des requetes simple
        /// </summary>
        bool IServiceInstaller.ExectureRequeteSimple(string _sql) => InstallerData.ExectuteSimpleSQL(_sql);

        /// <summary>
        /// requete sous forme de procedure stockées mysql
        /// </summary>
        bool IServiceInstaller.ExectureRequeteStoredPrecedure(string _sql) => InstallerData.ExectureRequeteStoredPrecedure(_sql);

        /// <summary>
        /// permet d'executer des requetes simple en precisiant le connngostring
        /// </summary>
        bool IServiceInstaller.ExectureRequeteSimple(string _sql, string _connectionString) => InstallerData.ExectuteSimpleSQL(_sql, _connectionString);

        /// <summary>
        /// permet de connaitre la validité d'une connection (version lochost)
        /// </summary>
        bool IServiceInstaller.TestOuvertureBddConnection(string _sql) => InstallerData.TestOuvertureConnectionBdd(_sql);


        /// <summary>
        /// pour lire les parametre de mise à jour 
        /// </summary>
        InstallerParam IServiceInstaller.GetInstallerParam(int _idParam) => InstallerData.GetInstallerParamByIdParam(_idParam);

        /// <summary>
        /// pour lire la version courante de sql
        /// </summary>
        InstallerParam IServiceInstaller.GetSQLVersionCourante(int _idParam) => InstallerData.GetVersionSQLCourante(_idParam);

        /// <summary>
        /// permet d'obtenir la requete sql pour créer une nouvelle bdd
        /// </summary>
        string IServiceInstaller.GetRequeteSqlCreateBdd(string _bddname) => InstallerData.GetRequeteSqlCreateBdd(_bddname);

        /// <summary>
        /// effectue la creation du parametre
        /// </summary>
        int IServiceInstaller.InsertInstallerParam(InstallerParam _Param) => InstallerData.Insert(_Param);


        /// <summary>
        /// effectue la modification du parametre
        /// </summary>
        int IServiceInstaller.UpdateInstallerParam(InstallerParam _Param) => InstallerData.Update(_Param);

        /// <summary>
        /// effectue la suppression du parametre
        /// </summary>
        int IServiceInstaller.DeleteInstallerParam(InstallerParam _Param) => InstallerData.Delete(_Param);



        /// <summary>
        /// lit la version dans le xmlfile
        /// </summary>
        string IServiceInstaller.GetVersionXmlFile() => InstallerData.GetVersionXmlFile();

        /// <summary>
        /// force la version à dans le xmlfile
        /// </summary>
        bool IServiceInstaller.UpdateVersionXmlFile(string _Version) => InstallerData.UpdateVersionXmlFile(_Version);

        /// <summary>
        /// pour obtenir la chaine de connection light sur localhost
        /// </summary>
        string IServiceInstaller.GetconnectionStringLightLocal() => InstallerData.GetConnectionStringLightLocal();

        /// <summary>
        /// pour obtenir la chaine de connection light sur online
        /// </summary>
        string IServiceInstaller.GetconnectionStringLight() => InstallerData.GetConnectionStringLight();

        /// <summary>
        /// pour mettre à jour la chaine de connection de localhost uniqument
        /// </summary>
        bool IServiceInstaller.UpdateConnectionStringLight(string _connectionString) => InstallerData.UpdateConnectionStringLight(_connectionString);

        /// <summary>
        /// pour obtenir la chaine de connection complete
        /// </summary>
        string IServiceInstaller.GetconnectionStringComplete() => InstallerData.GetConnectionStringComplete();

        /// <summary>
        /// pour obtenir la chaine de connection complete vers local host
        /// </summary>
        string IServiceInstaller.GetconnectionStringCompleteLocal() => InstallerData.GetConnectionStringCompleteLocal();

        /// <summary>
        /// pour mettre à jour la chaine de connection
        /// </summary>
        bool IServiceInstaller.UpdateConnectionStringComplete(string _connectionStringLight, string _bddName) => InstallerData.UpdateConnectionStringComplete(_connectionStringLight, _bddName);



        /// <summary>
        /// réinitialise la chaine de connection light
        /// </summary>
        bool IServiceInstaller.ResetXmlConnectionStringLight() => InstallerData.ResetXmlConnectionStringLight();

        /// <summary>
        /// réinitialise la chaine de connection complete
        /// </summary>
        bool IServiceInstaller.ResetXmlConnectionStringComplete() => InstallerData.ResetXmlConnectionStringComplete();

        /// <summary>
        /// verifie si le flag connexion vers localhost ou vers online
        /// </summary>
        bool IServiceInstaller.IsFonctionnementNetwork() => InstallerData.IsFonctionnementNetwork();


        /// <summary>
        /// verifie si le flag connexion vers localhost ou vers online
        /// </summary>
        bool IServiceInstaller.IsFonctionnementNetworkVPS() => InstallerData.IsFonctionnementNetworkVPS();


        /// <summary>
        /// verifie si le flag connexion vers localhost ou vers online
        /// </summary>
        short IServiceInstaller.GetFonctionnementNetwork() => InstallerData.GetFonctionnementNetwork();



        /// <summary>
        /// modifie la valeur du mode de connexion
        /// </summary>
        bool IServiceInstaller.UpdateFonctionnementNetwork(short _value) => InstallerData.UpdateFonctionnementNetwork(_value);

        /// <summary>
        /// lit la license user et renvoi un bool sur son etat version pro
        /// </summary>
        bool IServiceInstaller.GetAutaurisationPro(UserRegister _userRegister)
        {
            if (_userRegister != null)
            {
                if (VerifSyntaxeLicence(_userRegister.Licence) && GetNbJoursLicenceRestant(_userRegister.Licence) > 0)
                {
                    return true;
                }
            }
            return false;
        }


        /// <summary>
        /// verifie la syntaxe generique de la license de l'utilisateur
        /// </summary>
        bool IServiceInstaller.VerifSyntaxeLicence(UserLicence _licence)
        {
            return VerifSyntaxeLicence(_licence);
        }


        /// <summary>
        /// verifie la syntaxe generique de la license de l'utilisateur
        /// </summary>
        private bool VerifSyntaxeLicence(UserLicence _licence)
        {
            if (_licence != null && _licence.NumLicence != null && _licence.NumLicence != "")
            {
                if (_licence.NumLicence != string.Empty && _licence.NumLicence.Length == 32)
                {
                    string[] mesPhrases = _licence.NumLicence.Split('-');
                    if (mesPhrases.Length != 9) return false;

                    int ele2 = int.Parse(mesPhrases[1]);
                    int ele5 = int.Parse(mesPhrases[4]);
                    int ele8 = int.Parse(mesPhrases[7]);

                    int ele1 = int.Parse(mesPhrases[0]);
                    int ele3 = int.Parse(mesPhrases[2]);
                    int ele4 = int.Parse(mesPhrases[3]);

                    int ele6 = int.Parse(mesPhrases[5]);
                    int ele7 = int.Parse(mesPhrases[6]);
                    int ele9 = int.Parse(mesPhrases[8]);

                    if (mesPhrases.Length == 9)
                    {
                        if (ele1 - ele3 == ele2 && ele4 - ele6 == ele5 && ele7 - ele9 == ele8)
                        {
                            return true;
                        }
                    }
                }
            }
            return false;
        }


        /// <summary>
        /// calcul le nombre de jours de license restant
        /// </summary>
        int IServiceInstaller.GetNbJoursLicenceRestant(UserLicence _licence)
        {
            return GetNbJoursLicenceRestant(_licence);
        }


        /// <summary>
        /// calcul le nombre de jours de license restant
        /// </summary>
        private int GetNbJoursLicenceRestant(UserLicence _licence)
        {
            if (_licence != null && _licence.NumLicence != "")
            {
                if (_licence.DateExpiration == null || _licence.DateExpiration.Value.Date < System.DateTime.Now.Date)
                {
                    return 0;
                }
                else
                {
                    System.TimeSpan duree = _licence.DateExpiration.Value.Subtract(System.DateTime.Now.Date);
                    int t = (int)duree.TotalDays;
                    return t;
                }
            }
            else
            {
                return 0;

            }
        }

        #endregion


        #region "Cloud"

        /// <summary>
        /// récupère la config cloud de l'utilisateur
        /// </summary>
        ToolsCloud IServiceInstaller.GetToolsCloudByIdLigneConfig(int _IdLigneConfig) => InstallerData.GetToolsCloudByIdLigneConfig(_IdLigneConfig);



        /// <summary>
        /// effectue la création ou la mdification d'une config cloud
        /// </summary>
        int IServiceInstaller.UpdateToolsCloud(ToolsCloud _toolsCloud) => InstallerData.UpdateToolsCloud(_toolsCloud);

        #endregion


        #region "Connection Host"

        /// <summary>
        /// mise à jour de la chaine de connection du serveur principal de la table de controle
        /// </summary>
        bool IServiceInstaller.DefinitMasterConnectionStringPrincipalVPS(string _MasterConnectionStringVPS, string _MasterHostVPS, bool _estMasterWritable) => InstallerData.DefinitMasterConnectionStringPrincipalVPS(_MasterConnectionStringVPS, _MasterHostVPS, _estMasterWritable);


        /// <summary>
        /// pour definir la chaine de connexion a la base de donnée de l'hote secondaire
        /// </summary>
        bool IServiceInstaller.DefinitMasterConnectionStringSecondaireVPS(string _MasterConnectionStringVPS, string _MasterHostVPS, bool _estMasterWritable) => InstallerData.DefinitMasterConnectionStringSecondaireVPS(_MasterConnectionStringVPS, _MasterHostVPS, _estMasterWritable);


        /// <summary>
        /// pour definir la chaine de connexion a la base de donnée de l'hote tertiaire
        /// </summary>
        bool IServiceInstaller.DefinitMasterConnectionStringTertiaireVPS(string _MasterConnectionStringVPS, string _MasterHostVPS, bool _estMasterWritable) => InstallerData.DefinitMasterConnectionStringTertiaireVPS(_MasterConnectionStringVPS, _MasterHostVPS, _estMasterWritable);


        /// <summary>
        /// pour definir la chaine de connexion a la base de donnée de l'hote de secours
        /// </summary>
        bool IServiceInstaller.DefinitMasterConnectionStringSecoursVPS(string _MasterConnectionStringVPS, string _MasterHostVPS, bool _estMasterWritable) => InstallerData.DefinitMasterConnectionStringSecoursVPS(_MasterConnectionStringVPS, _MasterHostVPS, _estMasterWritable);


        /// <summary>
        /// test s'il existe au moins un serveur master writtable destionné a recvoir les mise à jour
        /// </summary>
        bool IServiceInstaller.TestSiAuMoinsUnMasterHostWrittableEstAccessible() => InstallerData.TestSiAuMoinsUnMasterHostWrittableEstAccessible();


        /// <summary>
        /// test s'il existe au moins un serveur master en lecture seule accessible
        /// </summary>
        bool IServiceInstaller.TestSiAuMoinsUnMasterHostReadOnlyEstAccessible() => InstallerData.TestSiAuMoinsUnMasterHostReadOnlyEstAccessible();


        #endregion


        #region "API"
        /// <summary>
        /// Definition du mode de fonctionnementà base de requetes API
        /// </summary>
        bool IServiceInstaller.DefinitFonctionnementModeAPI(bool _estRequeteAPI) => InstallerData.DefinitFonctionnementModeAPI(_estRequeteAPI);



        /// <summary>
        /// pour definir la chaine de connexion a la base de donnée dédiée aux requetes WWW
        /// </summary>
        bool IServiceInstaller.DefinitConnectionStringWWW_Principal(string _ConnectionStringBddSiteWeb, string _MasterHostBddSiteWeb, bool _estMasterWritable) => InstallerData.DefinitConnectionStringWWW_Principal(_ConnectionStringBddSiteWeb, _MasterHostBddSiteWeb, _estMasterWritable);


        /// <summary>
        /// pour definir la chaine de connexion a la base de donnée dédiée aux requetes WWW
        /// </summary>
        bool IServiceInstaller.DefinitConnectionStringWWW_Secondaire(string _ConnectionStringBddSiteWeb, string _MasterHostBddSiteWeb, bool _estMasterWritable) => InstallerData.DefinitConnectionStringWWW_Secondaire(_ConnectionStringBddSiteWeb, _MasterHostBddSiteWeb, _estMasterWritable);


        /// <summary>
        /// fonction de genaration d'api key
        /// </summary>
        string IServiceInstaller.GenereNewApiKeyForUser()
        {
            string v = "ABCDEFGHIJKLMNOPQRSTUVWXYZ1234567890";
            int size = 50;
            char[] caracteres = new char[size];
            using (System.Security.Cryptography.RNGCryptoServiceProvider _rng = new System.Security.Cryptography.RNGCryptoServiceProvider())
            {
                byte[] octet = new byte[1];
                int i = 0;
                while (i < size)
                {
                    _rng.GetBytes(octet);
                    if (octet[0] < 252)
                    {
                        caracteres[i++] = v[octet[0] % v.Length];
                    }
                }
            }
            string ret = new string(caracteres);
            return ret;
        }

        #endregion



        #region "VPSUserConfig"


        /// <summary>
        /// lit l'id associé a l'utilisateur en cours
        /// </summary>
        int IServiceInstaller.GetXMLInfosVPSUserKey() => InstallerData.GetXMLInfosVPSUserKey();




        /// <summary>
        /// met à jour le fichier xmlLocapÄass qui est le fichier de l'utilisateur actuellement utilisé dans le pgm
        /// </summary>
        bool IServiceInstaller.UpdateInfoVpsInXmlFile(VPSUserConfig _vpsUserConfig) => InstallerData.UpdateInfoVpsInXmlFile(_vpsUserConfig);



        /// <summary>
        /// récupère la config utilsateur par son id 
        /// </summary>
        VPSUserConfig IServiceInstaller.GetVPSUserConfigByIdVPS(int _IdUserVPS) => InstallerData.GetVPSUserConfigByIdConfig(_IdUserVPS);


        /// <summary>
        /// récupére la liste des abonnements d'un utilisateur par son email
        /// </summary>
        VPSUserConfigList IServiceInstaller.GetVPSUserListConfigByEmail(string _email, bool _ajouteServeurTest = true) => InstallerData.GetVPSUserListConfigByEmail(_email, _ajouteServeurTest);


        /// <summary>
        /// récupére la liste des abonnements d'un utilisateur par son id
        /// </summary>
        VPSUserConfigList IServiceInstaller.GetVPSUserConfigListByIdUserRegister(int _idUserLogiciel, bool _ajouteServeurTest, bool _afficheNonRenouvelable, bool _estModeApi)
        {
            return InstallerData.GetVPSUserConfigListByIdUserRegister(_idUserLogiciel, _ajouteServeurTest, _afficheNonRenouvelable, _estModeApi);
        }

        /// <summary>
        /// récupére la liste des abonnements light d'un utilisateur par son id
        /// </summary>
        List<VPSUserConfigLight> IServiceInstaller.GetVPSUserConfigLightListByIdUserRegister(int _idUserLogiciel, bool _ajouteServeurTest, bool _afficheNonRenouvelable, bool _estModeApi)
        {
            return InstallerData.GetVPSUserConfigLightListByIdUserRegister(_idUserLogiciel, _ajouteServeurTest, _afficheNonRenouvelable, _estModeApi);
        }


        /// <summary>
        /// récupére la vps user config light par son id
        /// </summary>
        VPSUserConfigLight IServiceInstaller.GetVPSUserConfigLightById(int _id, bool _estModeApi)
        {
            return InstallerData.GetVPSUserConfigLightById(_id, _estModeApi);
        }




        /// <summary>
        /// récupére la liste des abonnements d'un utilisateur par son id et le password vps
        /// </summary>
        VPSUserConfigList IServiceInstaller.GetVPSUserConfigListByIdUserLogicielAndPassword(int _idUserLogiciel, string _passwordVPS, bool _ajouteServeurTest = true)
        {
            return InstallerData.GetVPSUserConfigListByIdUserLogicielAndPassword(_idUserLogiciel, _passwordVPS, _ajouteServeurTest);
        }


        /// <summary>
        /// récupére la liste des abonnements d'un utilisateur par son email et le password vps
        /// </summary>
        VPSUserConfigList IServiceInstaller.GetVPSUserConfigListByEmailAndPassword(string _email, string _passwordVPS, bool _ajouteServeurTest = true)
        {
            return InstallerData.GetVPSUserConfigListByEmailAndPassword(_email, _passwordVPS, _ajouteServeurTest);
        }


        /// <summary>
        /// récupére la liste des abonnements d'un utilisateur par son id et son mail et son password vps
        /// </summary>
        VPSUserConfigList IServiceInstaller.GetVPSUserConfigListByEmailAndPasswordAndIdUserLogiciel(int _idUserLogiciel, string _email, string _passwordVPS, bool _ajouteServeurTest = true)
        {
            return InstallerData.GetVPSUserConfigListByEmailAndPasswordAndIdUserLogiciel(_idUserLogiciel, _email, _passwordVPS, _ajouteServeurTest);
        }


        /// <summary>
        /// effectue la modif sur la table vpsuserconfig
        /// </summary>
        int IServiceInstaller.UpdateVPSUserConfig(VPSUserConfig _vpsUserConfig) => InstallerData.UpdateVPSUserConfig(_vpsUserConfig);


        /// <summary>
        /// effectue la creation de la config utilisateur
        /// </summary>
        int IServiceInstaller.InsertVPSUserConfig(VPSUserConfig _vpsUserConfig) => InstallerData.InsertVPSUserConfig(_vpsUserConfig);


        /// <summary>
        /// suppression d'une config
        /// </summary>
        int IServiceInstaller.DeleteVPSUserConfig(VPSUserConfig _vpsUserConfig) => InstallerData.DeleteVPSUserConfig(_vpsUserConfig);


        /// <summary>
        /// fonction de creation d'une nouveau user VPSUser
        /// </summary>
        bool IServiceInstaller.CreateBddNewUserVPS(VPSUserConfig _vpsConf) => InstallerData.CreateBddNewUserVPS(_vpsConf);

        /// <summary>
        /// réinitialiser les infos user vps dans le fichier xml user
        /// </summary>
        bool IServiceInstaller.ResetInfosUserVpsInXmlFile() => InstallerData.ResetInfoVpsInXmlFile();

        #endregion




        #region "VPSHost"

        /// <summary>
        /// récupére le max id de la table souhaitée
        /// </summary>
        int IServiceInstaller.GetMaxIdInMasterHostWritable(string _nomTable) => InstallerData.GetMaxIdInMasterHostWritable(_nomTable);


        /// <summary>
        /// récupére la liste des serveurs VPS
        /// </summary>
        VPSHostList IServiceInstaller.GetServeurVPSList(bool _uniquementServeurSelectionnable = false) => InstallerData.GetServeurVPSList(_uniquementServeurSelectionnable);


        /// <summary>
        /// récupére un serveur VPS par son id
        /// </summary>
        VPSHost IServiceInstaller.GetServeurVpsByIdServeur(short _idVpsHost) => InstallerData.GetServeurVpsByIdServeur((int)_idVpsHost);


        /// <summary>
        /// insert d'un nouveau serveur dans VPSHost
        /// </summary>
        int IServiceInstaller.InsertServeurVPS(VPSHost _VpsHost) => InstallerData.InsertServeurVPS(_VpsHost);


        /// <summary>
        /// modification d'un serveur dans VPSHost
        /// </summary>
        int IServiceInstaller.UpdateServeurVPS(VPSHost _VpsHost) => InstallerData.UpdateServeurVPS(_VpsHost);


        /// <summary>
        /// supression d'un serveur dans VPSHost
        /// </summary>
        int IServiceInstaller.DeleteServeurVPS(VPSHost _VpsHost) => InstallerData.DeleteServeurVPS(_VpsHost);


        /// <summary>
        /// récupére id max 
        /// </summary>
        short IServiceInstaller.GetMaxIdServeurVPS() => InstallerData.GetMaxIdServeurVPS();


        #endregion







        #region "User Register"

        /// <summary>
        /// insert d'un nouveau register user et récupére le register user en retour
        /// </summary>
        UserRegister IServiceInstaller.InsertUserRegister(UserRegister _userRegister) => InstallerData.InsertUserRegister(_userRegister);


        /// <summary>
        /// modification d'un user enregistré
        /// </summary>
        int IServiceInstaller.UpdateUserRegister(UserRegister _userRegister) => InstallerData.UpdateUserRegister(_userRegister);


        /// <summary>
        /// pour mettre à jour les infos user dans le xml file
        /// </summary>
        bool IServiceInstaller.UpdateXMLInfosRegisterUser(UserRegister _userRegister) => InstallerData.UpdateXMLInfosRegisterUser(_userRegister);



        /// <summary>
        /// pour lire les infos du xml dans un élement utilisateur
        /// </summary>
        UserRegister IServiceInstaller.GetXMLInfosRegisterUserForOffline() => InstallerData.GetXMLInfosRegisterUserForOffline();



        /// <summary>
        /// pour lire les infos du xml user
        /// </summary>
        int IServiceInstaller.GetXMLInfosRegisterUserId() => InstallerData.GetXMLInfosRegisterUserId();


        /// <summary>
        /// pour lire une string de nom de champ généric du xml user
        /// </summary>
        string IServiceInstaller.GetGenericXMLChampString(string _nomChamp) => InstallerData.GetGenericXMLChampString(_nomChamp);

        #endregion



        #region "TrialVersion"

        /// <summary>
        /// pour mettre à jour les infos nbTrial dans le xml file
        /// </summary>
        bool IServiceInstaller.UpdateXMLInfosRegisterUserNbTrial(int _nb) => InstallerData.UpdateXMLInfosRegisterNbTrial(_nb);


        /// <summary>
        /// pour lire les infos du xml user
        /// </summary>
        int IServiceInstaller.GetXMLInfosRegisterUserNbTrial() => InstallerData.GetXMLInfosRegisterNbTrial();

        #endregion



        #region "Habilitation"

        /// <summary>
        /// récupére une habilitation user par son id son mail et son password
        /// </summary>
        UserRegister IServiceInstaller.GetUserRegisterInVpsByIdOrMailOrLogin(string _userIdOruserMail, string _Password, bool _moddHttpOnly = false) => InstallerData.GetUserRegisterInVpsByIdOrMailOrLogin(_userIdOruserMail, _Password);


        /// <summary>
        /// récupére une habilitation user par son apikey et son password
        /// </summary>
        UserRegister IServiceInstaller.GetUserRegisterByApiKey(string _apiKey, string _apiPassword) => InstallerData.GetUserRegisterByApiKey(_apiKey, _apiPassword);


        /// <summary>
        /// vérifi s'il existe un email déja existant
        /// </summary>
        bool IServiceInstaller.VerifieDoublonEmail(string _email) => InstallerData.VerifieDoublonEmail(_email);


        /// <summary>
        /// vérifi s'il existe un login identique a celui selectionné déja existant
        /// </summary>
        bool IServiceInstaller.VerifieDoublonLogin(string _login) => InstallerData.VerifieDoublonLogin(_login);


        /// <summary>
        /// récupére une habilitation user par son id son mail et son password
        /// </summary>
        UserRegister IServiceInstaller.GetUserRegisterInVpsByIdOrMail(int _userId, string _userMail, string _Password) => InstallerData.GetUserRegisterInVpsByIdOrMail(_userId, _userMail, _Password);

        #endregion



        #region "Guid Create"

        /// <summary>
        /// lit les info guid dans le fichier xml user
        /// </summary>

        GuidInfoXml IServiceInstaller.GetXMLGuidInfos() => InstallerData.GetXMLInfosGuid();


        /// <summary>
        /// met à jour les champs de guid dans le xml User
        /// </summary>
        bool IServiceInstaller.UpdateXMLGuidInfos(GuidInfoXml _guidInfo) => InstallerData.UpdateXmlGuidInfo(_guidInfo);


        /// <summary>
        /// réinitialise les champs de guid dans le xml User
        /// </summary>
        bool IServiceInstaller.ResetXMLGuidInfos() => InstallerData.ResetXmlGuidInfo();


        #endregion




        #region "UserLicence"

        /// <summary>
        /// récupére la liste des licences d'un user
        /// </summary>
        UserLicenceList IServiceInstaller.GetUserLicenceList(UserLicenceFiltre _f) => InstallerData.GetUserLicenceList(_f);



        /// <summary>
        /// insert d'une nouvelle line de licence
        /// </summary>
        int IServiceInstaller.InsertUserLicence(UserLicence _UserLicence) => InstallerData.InsertUserLicence(_UserLicence);


        /// <summary>
        /// modification d'une line de licence
        /// </summary>
        int IServiceInstaller.UpdateUserLicence(UserLicence _UserLicence) => InstallerData.UpdateUserLicence(_UserLicence);


        /// <summary>
        /// supression d'une line de licence
        /// </summary>
        int IServiceInstaller.DeleteUserLicence(UserLicence _UserLicence) => InstallerData.DeleteUserLicence(_UserLicence);


        /// <summary>
        /// récupére le max id 
        /// </summary>
        int IServiceInstaller.GetMaxIdUserLicence() => InstallerData.GetMaxIdUserLicence();

        #endregion





        #region "Licence token"

        /// <summary>
        /// récupére la liste des tokens associées a une licence d'un user
        /// </summary>
        UserLicenceTokenList IServiceInstaller.GetUserLicenceTokenList(UserLicenceTokenFiltre _f) => InstallerData.GetUserLicenceTokenList(_f);



        /// <summary>
        /// insert d'un nouveau token de licence
        /// </summary>
        int IServiceInstaller.InsertUserLicenceToken(UserLicenceToken _UserLicenceToken) => InstallerData.InsertUserLicenceToken(_UserLicenceToken);


        /// <summary>
        /// modification d'un token de licence
        /// </summary>
        int IServiceInstaller.UpdateUserLicenceToken(UserLicenceToken _UserLicenceToken) => InstallerData.UpdateUserLicenceToken(_UserLicenceToken);


        /// <summary>
        /// supression d'un token de licence
        /// </summary>
        int IServiceInstaller.DeleteUserLicenceToken(UserLicenceToken _UserLicenceToken) => InstallerData.DeleteUserLicenceToken(_UserLicenceToken);


        /// <summary>
        /// récupére le max id 
        /// </summary>
        int IServiceInstaller.GetMaxIdUserLicenceToken() => InstallerData.GetMaxIdUserLicenceToken();

        #endregion





        #region "Legalite CG"

        /// <summary>
        /// vérifi si la case des c.g est acceporée
        /// </summary>
        bool IServiceInstaller.CheckXmlAcceptationCG(string _numVersion) => InstallerData.CheckXMLAcceptationCG(_numVersion);


        /// <summary>
        /// m.A.J de l'acceptation des conditions générales
        /// </summary>
        bool IServiceInstaller.UpdateXmlAcceptationCG(string _numVersion) => InstallerData.UpdateXMLAcceptationCG(_numVersion);



        /// <summary>
        /// vérifi le flag si on doit ou non montrer le tableau de bord au demarrage
        /// </summary>
        bool IServiceInstaller.CheckXmlIfShowTableauBordInStart() => InstallerData.CheckXmlShowTableauBordInStart();


        /// <summary>
        /// m.A.J le flag si on doit ou non montrer le tableau de bord au demarrage
        /// </summary>
        bool IServiceInstaller.UpdateXmlShowTableauBordInStart(bool _value) => InstallerData.UpdateXmlShowTableauBordInStart(_value);



        #endregion



    }
}
