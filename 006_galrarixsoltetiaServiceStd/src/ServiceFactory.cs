using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    /// <remarks>
    /// ServiceFactory
    /// </remarks>
    public sealed class ServiceFactory
    {
        /// <summary>
        /// Constructeur par défaut
        /// </summary>
        private ServiceFactory()  // impossible de créé une instance de ServiceFactory
        {
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les Installateurs 
        /// Utilise le Service ServiceInstaller
        /// </summary>
        /// <returns>IserviceInstaller</returns>
        public static IServiceInstaller CreateServiceInstaller()
        {
            // Every Create method builds a fresh instance on each call with no caching. Two calls
            // never share an object, so no state carries over between callers.
            return new ServiceInstaller();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les Clients 
        /// Utilise le Service ServiceClient
        /// </summary>
        /// <returns>IserviceClient</returns>
        public static IServiceClient CreateServiceClient()
        {
            // The return type is the interface, so callers depend only on IServiceClient and the
            // concrete class can change behind it.
            return new ServiceClient();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les locations 
        /// Utilise le Service ServiceLocation
        /// </summary>
        /// <returns>IserviceLocation</returns>
        public static IserviceLocation CreateServiceLocation()
        {
            // The interface name is spelled IserviceLocation with a lowercase s. Callers must use
            // that exact spelling.
            return new ServiceLocation();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les Items 
        /// Utilise le Service ServiceItem
        /// </summary>
        /// <returns>IServiceItem</returns>
        public static IServiceItem CreateServiceItem()
        {
            return new ServiceItem();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les BienImmobilier 
        /// Utilise le Service ServiceBienImmobilier
        /// </summary>
        /// <returns>IServiceBienImmobilier</returns>
        public static IServiceBienImmobilier CreateServiceBienImmobilier()
        {
            // Like every factory method, this takes no arguments, so the service needs no
            // configuration when created.
            return new ServiceBienImmobilier();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les Personne 
        /// Utilise le Service ServicePersonne
        /// </summary>
        /// <returns>IServicePersonne</returns>
        public static IServicePersonne CreateServicePersonne()
        {
            return new ServicePersonne();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les Accessoire 
        /// Utilise le Service ServiceAccessoire
        /// </summary>
        /// <returns>IServiceAccessoire</returns>
        public static IServiceAccessoire CreateServiceAccessoire()
        {
            return new ServiceAccessoire();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les Livraison 
        /// Utilise le Service ServiceLivraison
        /// </summary>
        /// <returns>IserviceLivraison</returns>
        public static IserviceLivraison CreateServiceLivraison()
        {
            // IserviceLivraison keeps the lowercase s in its name, as do IserviceCaution and
            // IserviceAlarme.
            return new ServiceLivraison();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les LienItemAccessoire 
        /// Utilise le Service ServiceLienItemAccessoire
        /// </summary>
        /// <returns>IServiceLienItemAccessoire</returns>
        public static IServiceLienItemAccessoire CreateServiceLienItemAccessoire()
        {
            return new ServiceLienItemAccessoire();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les Arrhes 
        /// Utilise le Service ServiceArrhes
        /// </summary>
        /// <returns>IServiceArrhes</returns>
        public static IServiceArrhes CreateServiceArrhes()
        {
            return new ServiceArrhes();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les DepotGarantie 
        /// Utilise le Service ServiceDepotGarantie
        /// </summary>
        /// <returns>IServiceDepotGarantie</returns>
        public static IServiceDepotGarantie CreateServiceDepotGarantie()
        {
            return new ServiceDepotGarantie();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour la Caution
        /// Utilise le Service ServiceCaution
        /// </summary>
        /// <returns>IserviceCaution</returns>
        public static IserviceCaution CreateServiceCaution()
        {
            // The lowercase spelling of IserviceCaution must be matched wherever the type is
            // named.
            return new ServiceCaution();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les Acompte 
        /// Utilise le Service ServiceAcompte
        /// </summary>
        /// <returns>IServiceAcompte</returns>
        public static IServiceAcompte CreateServiceAcompte()
        {
            return new ServiceAcompte();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les MaterielTP 
        /// Utilise le Service ServiceMaterielTP
        /// </summary>
        /// <returns>IServiceMaterielTP</returns>
        public static IServiceMaterielTP CreateServiceMaterielTP()
        {
            return new ServiceMaterielTP();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les VehiculeLivraison 
        /// Utilise le Service ServiceVehiculeLivraison
        /// </summary>
        /// <returns>IServiceVehiculeLivraison</returns>
        public static IServiceVehiculeLivraison CreateServiceVehiculeLivraison()
        {
            return new ServiceVehiculeLivraison();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les Tarification 
        /// Utilise le Service ServiceTarification
        /// </summary>
        /// <returns>IServiceTarification</returns>
        public static IServiceTarification CreateServiceTarification()
        {
            return new ServiceTarification();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les TarificationSpecifique 
        /// Utilise le Service ServiceTarificationSpecifique
        /// </summary>
        /// <returns>IServiceTarificationSpecifique</returns>
        public static IServiceTarificationSpecifique CreateServiceTarificationSpecifique()
        {
            return new ServiceTarificationSpecifique();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les ModeleTarification 
        /// Utilise le Service ServiceModeleTarification
        /// </summary>
        /// <returns>IServiceModeleTarification</returns>
        public static IServiceModeleTarification CreateServiceModeleTarification()
        {
            return new ServiceModeleTarification();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les Evenement 
        /// Utilise le Service ServiceEvenement
        /// </summary>
        /// <returns>IServiceEvenement</returns>
        public static IServiceEvenement CreateServiceEvenement()
        {
            return new ServiceEvenement();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour l'Alarme 
        /// Utilise le Service ServiceAlarme
        /// </summary>
        /// <returns>IserviceAlarme</returns>
        public static IserviceAlarme CreateServiceAlarme()
        {
            // IserviceAlarme is another interface with the lowercase s.
            return new ServiceAlarme();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les LienEvenement 
        /// Utilise le Service ServiceLienEvenement
        /// </summary>
        /// <returns>IServiceLienEvenement</returns>
        public static IServiceLienEvenement CreateServiceLienEvenement()
        {
            return new ServiceLienEvenement();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les ParametrageGeneral 
        /// Utilise le Service ServiceParametrageGeneral
        /// </summary>
        /// <returns>IServiceParametrageGeneral</returns>
        public static IServiceParametrageGeneral CreateServiceParametrageGeneral()
        {
            return new ServiceParametrageGeneral();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les JourFerie 
        /// Utilise le Service ServiceJourFerie
        /// </summary>
        /// <returns>IServiceJourFerie</returns>
        public static IServiceJourFerie CreateServiceJourFerie()
        {
            return new ServiceJourFerie();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les LienItemAccessoireEvent 
        /// Utilise le Service ServiceLienItemAccessoireEvent
        /// </summary>
        /// <returns>IServiceLienItemAccessoireEvent</returns>
        public static IServiceLienItemAccessoireEvent CreateServiceLienItemAccessoireEvent()
        {
            return new ServiceLienItemAccessoireEvent();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les Message 
        /// Utilise le Service ServiceMessage
        /// </summary>
        /// <returns>IServiceMessage</returns>
        public static IServiceMessage CreateServiceMessage()
        {
            // ServiceMessage and ServiceLienMessageEvt are separate services, each with its own
            // factory method.
            return new ServiceMessage();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les ServiceGenericItem 
        /// Utilise le Service ServiceGenericItem
        /// </summary>
        /// <returns>ServiceGenericItem</returns>
        public static IServiceGenericItem CreateServiceGenericItem()
        {
            return new ServiceGenericItem();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les ServiceGenericItemLibelle 
        /// Utilise le Service ServiceGenericItemLibelle
        /// </summary>
        /// <returns>IServiceGenericItemLibelle</returns>
        public static IServiceGenericItemLibelle CreateServiceGenericItemLibelle()
        {
            return new ServiceGenericItemLibelle();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les FactEntete
        /// Utilise le Service ServiceFactEntete
        /// </summary>
        /// <returns>FactEntete</returns>
        public static IServiceFactEntete CreateServiceFactEntete()
        {
            // Invoice headers and invoice lines come from two factory methods. Code handling both
            // must create both services.
            return new ServiceFactEntete();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les FactLigne
        /// Utilise le Service ServiceFactLigne
        /// </summary>
        /// <returns>IServiceFactLigne</returns>
        public static IServiceFactLigne CreateServiceFactLigne()
        {
            return new ServiceFactLigne();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les MessageEvt 
        /// Utilise le Service ServiceLienMessageEvt
        /// </summary>
        /// <returns>IServiceLienMessageEvt</returns>
        public static IServiceLienMessageEvt CreateServiceLienMessageEvt() 
        {
            return new ServiceLienMessageEvt();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les SuiviSoft 
        /// Utilise le Service ServiceSuiviSoft
        /// </summary>
        /// <returns>IServiceSuiviSoft</returns>
        public static IServiceSuiviSoft CreateServiceSuiviSoft()
        {
            return new ServiceSuiviSoft();
        }
        /// <summary>
        ///  Méthode de creation d'un fabriquant de Service pour les ServiceDisplayItemGroup 
        /// Utilise le Service ServiceDisplayItemGroup
        /// </summary>
        /// <returns>IServiceDisplayItemGroup</returns>
        public static IServiceDisplayItemGroup CreateServiceDisplayItemGroup()
        {
            return new ServiceDisplayItemGroup();
        }
        /// <summary>
        ///  Méthode de creation d'un fabriquant de Service pour les ServiceLigneComplementFacture 
        /// Utilise le Service ServiceLigneComplementFacture
        /// </summary>
        /// <returns>IServiceLigneComplementFacture</returns>
        public static IServiceLigneComplementFacture CreateServiceLigneComplementFacture()
        {
            return new ServiceLigneComplementFacture();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les ServiceJeuCouleur
        /// Utilise le Service ServiceJeuCouleur
        /// </summary>
        /// <returns>IServiceJeuCouleur</returns>
        public static IServiceJeuCouleur CreateServiceJeuCouleur() 
        {
            return new ServiceJeuCouleur();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les ServiceRichTextBoxContent
        /// Utilise le Service ServiceRichTextBoxContent
        /// </summary>
        /// <returns>IServiceRichTextBoxContent</returns>
        public static IServiceRichTextBoxContent CreateServiceRichTextBoxContent()
        {
            return new ServiceRichTextBoxContent();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les ServicePrinting
        /// Utilise le Service ServicePrinting
        /// </summary>
        /// <returns>IServicePrinting</returns>
        public static IServicePrinting CreateServicePrinting()
        {
            // ServicePrinting ignores any connection string, as its methods take none. It differs
            // from StockService, which needs one per call.
            return new ServicePrinting();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les ServiceLocalisation
        /// Utilise le Service ServiceLocalisation
        /// </summary>
        /// <returns>IServiceLocalisation</returns>
        public static IServiceLocalisation CreateServiceLocalisation()
        {
            return new ServiceLocalisation();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les PaiementBase
        /// Utilise le Service ServicePaiementBase
        /// </summary>
        /// <returns>IServicePaiementBase</returns>
        public static IServicePaiementBase CreateServicePaiementBase()
        {
            return new ServicePaiementBase();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les ServiceMailing
        /// Utilise le Service ServiceMailing
        /// </summary>
        /// <returns>IServiceMailing</returns>
        public static IServiceMailing CreateServiceMailing()
        {
            return new ServiceMailing();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les ServiceChantier
        /// Utilise le Service ServiceChantier
        /// </summary>
        /// <returns>IServiceChantier</returns>
        public static IServiceChantier CreateServiceChantier()
        {
            return new ServiceChantier();
        }
        /// <summary>
        /// This method has no XML summary, unlike its neighbours. It still follows the same pattern
        /// of one new instance per call.
        /// </summary>
        public static IServiceUtilisateur CreateServiceUtilisateur()
        {
            return new ServiceUtilisateur();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les ServicePeriodeNonFacturable
        /// Utilise le Service ServicePeriodeNonFacturable
        /// </summary>
        /// <returns>IServicePeriodeNonFacturable</returns>
        public static IServicePeriodeNonFacturable CreateServicePeriodeNonFacturable()
        {
            return new ServicePeriodeNonFacturable();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les ServiceImageStored
        /// Utilise le Service ServiceImageStored
        /// </summary>
        /// <returns>IServiceImageStored</returns>
        public static IServiceImageStored CreateServiceImageStored()
        {
            return new ServiceImageStored();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les ServicePetiteAnnonce
        /// Utilise le Service ServicePetiteAnnonce
        /// </summary>
        /// <returns>IServicePetiteAnnonce</returns>
       
        public static IServicePetiteAnnonce CreateServicePetiteAnnonce()
        {
            return new ServicePetiteAnnonce();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les ServiceAgence
        /// Utilise le Service ServiceAgence
        /// </summary>
        /// <returns>IServiceAgence</returns>
        public static IServiceAgence CreateServiceAgence()
        {
            return new ServiceAgence();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les ServiceMasterLocation
        /// Utilise le Service ServiceMasterLocation
        /// </summary>
        /// <returns>IServiceMasterLocation</returns>
        public static IServiceMasterLocation CreateServiceMasterLocation()
        {
            return new ServiceMasterLocation();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les ServiceFacture2018
        /// Utilise le Service ServiceFacture2018
        /// </summary>
        /// <returns>IServiceFacture2018</returns>
        public static IServiceFacture2018 CreateServiceFacture2018()
        {
            // ServiceFacture2018 stands beside ServiceFactEntete and ServiceFactLigne. The factory
            // offers all three, and callers choose which invoice service to use.
            return new ServiceFacture2018();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les Attribut
        /// Utilise le Service Attribut
        /// </summary>
        /// <returns> IObjetAttributService </returns>
        public static IObjetAttributService CreateServiceObjetAttribut()
        {
            // The interface name ends in Service instead of starting with IService. Look it up as
            // IObjetAttributService.
            return new ObjetAttributService();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les Item2018
        /// Utilise le Service Item2018
        /// </summary>
        /// <returns> IItem2018Service </returns>
        public static IItem2018Service CreateServiceItem2018()
        {
            // IItem2018Service sits apart from IServiceItem, which CreateServiceItem returns. The
            // two are distinct types.
            return new Item2018Service();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les ServiceFichierJoint
        /// Utilise le Service ServiceFichierJoint
        /// </summary>
        /// <returns>IServiceFichierJoint</returns>
        public static IServiceFichierJoint CreateServiceFichierJoint()
        {
            return new ServiceFichierJoint();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les Recherches
        /// Utilise le Service RechercheService
        /// </summary>
        /// <returns>RechercheResult</returns>
        public static IRechercheResultService CreateRechercheResultService()
        {
            // The summary says RechercheService, but the class created is RechercheResultService.
            // Its one method needs a connection string per call.
            return new RechercheResultService();
        }
        /// <summary>
        /// Méthode de creation d'un fabriquant de Service pour les qualités versions du logiciel
        /// </summary>
        /// <returns></returns>
        public static IVersionLogicielService CreateVersionLogicielService()
        {
            // This gives IVersionLogicielService, not IServiceSuiviSoft; the two are different
            // services.
            return new VersionLogicielService();
        }
        /// <summary>
        /// Méthode qui retourne un service de stock
        /// </summary>
        /// <returns></returns>
        public static IStockService CreateStockService()
        {
            // StockService's methods all take an explicit connection string, so the caller picks
            // the database.
            return new StockService();
        }
        /// <summary>
        /// Méthode qui retourne un service de tarification
        /// </summary>
        /// <returns></returns>
        public static ITarification2018Service CreateTarification2018Service()
        {
            // ITarification2018Service is distinct from IServiceTarification and
            // IServiceTarificationSpecifique.
            return new Tarification2018Service();
        }
        /// <summary>
        /// Méthode d'instanciation du service de blockchain
        /// </summary>
        /// <returns></returns>
        public static IBlockChainService CreateBlockChainService()
        {
            // Like the others, it is created with no arguments and is not shared between calls.
            return new BlockChainService();
        }

        /// <summary>
        /// Méthode d'instanciation du service de travél
        /// </summary>
        /// <returns></returns>
        public static ITravelService CreateServiceTravel()
        {
            // The method name is CreateServiceTravel, but the type is TravelService, in the
            // Service-suffix naming style.
            return new TravelService();
        }
    }
}
