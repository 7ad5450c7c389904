/*
 * Declares PaiementBase writes and reads, plus six setters for connection settings: four VPS
 * master setters and two WWW setters. Every data method takes two flags, so the caller chooses on
 * each call whether to work with the master-host connection and whether to target the site-web
 * database.
 */
using System;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServicePaiementBase
    {
        /// <summary>
        /// Each setter takes a connection string, a host string and a writable flag, and returns a
        /// bool.
        /// </summary>
        bool DefinitMasterConnectionStringPrincipalVPS(string _MasterConnectionStringVPS, string _MasterHostVPS, bool _estMasterWritable);
        bool DefinitMasterConnectionStringSecondaireVPS(string _MasterConnectionStringVPS, string _MasterHostVPS, bool _estMasterWritable);
        bool DefinitMasterConnectionStringTertiaireVPS(string _MasterConnectionStringVPS, string _MasterHostVPS, bool _estMasterWritable);
        bool DefinitMasterConnectionStringSecoursVPS(string _MasterConnectionStringVPS, string _MasterHostVPS, bool _estMasterWritable);
        bool DefinitConnectionStringWWW_Paiement_Principal(string _ConnectionStringBddSiteWeb, string _MasterHostBddSiteWeb, bool _estMasterWritable);
        bool DefinitConnectionStringWWW_Paiement_Secondaire(string _ConnectionStringBddSiteWeb, string _MasterHostBddSiteWeb, bool _estMasterWritable);

        /// <summary>
        /// The two trailing flags appear on insert, update, delete, both list reads and GetMaxId
        /// alike.
        /// </summary>
        int InsertPaiementBase(PaiementBase _paiement, Boolean _WorkWithMasterHostConnectionString, Boolean _ForBddSiteWeb);

        int UpdatePaiementBase(PaiementBase _paiement, Boolean _WorkWithMasterHostConnectionString, Boolean _ForBddSiteWeb);

        int DeletePaiementBase(PaiementBase _paiement, Boolean _WorkWithMasterHostConnectionString, Boolean _ForBddSiteWeb);

        PaiementBaseList GetPaiementBaseList(Boolean _WorkWithMasterHostConnectionString, Boolean _ForBddSiteWeb);
        /// <summary>
        /// Narrows the list with a PaiementBaseFiltre.
        /// </summary>
        PaiementBaseList GetPaiementBaseListByFiltre(PaiementBaseFiltre _filtre, Boolean _WorkWithMasterHostConnectionString, Boolean _ForBddSiteWeb);

        int GetMaxId(Boolean _WorkWithMasterHostConnectionString, Boolean _ForBddSiteWeb);
    }
}
