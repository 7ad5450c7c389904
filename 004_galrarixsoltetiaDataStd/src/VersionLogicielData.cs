/*
 * Keeps a static registry of master database connection strings and uses it to read one software
 * version record. Four setters (principal, secondary, tertiary, backup) each store their own
 * string and host and add the string, without duplicates, to either a writable or a read-only
 * pool. GetParamVersionLogicielInMaster picks a connection from an explicit string first, then the
 * writable pool, then the read-only pool. It selects the row whose ID matches and maps the reader
 * into a VersionLogiciel through CreateSingleObj. If no explicit string is passed, a setter must
 * run first; otherwise no connection opens and the method returns null.
 */
using System;
using System.Collections.Generic;
using MySql.Data.MySqlClient;

using galrarix.soltetia.CoreStd;


namespace galrarix.soltetia.DataStd
{
    public static class VersionLogicielData
    {
        #region Constantes
        //STRINGs
        private const string m_NomTableVersion = "`versions_logiciel`";
        /// <summary>
        /// Pool filled by the setters when _estWritable is true; the lookup prefers it over the
        /// read-only pool when no explicit string is given.
        /// </summary>
        private static List<string> m_lstConnectionStringMasterWritable = new List<string>();
        /// <summary>
        /// Pool filled by the setters when _estWritable is false; it is consulted only when the
        /// writable pool is empty.
        /// </summary>
        private static List<string> m_lstConnectionStringMasterReadOnly = new List<string>();
        /// <summary>
        /// Each slot holds the last string accepted by its own setter; the pools keep every
        /// accepted string, so replacing a slot does not remove the old string from its pool.
        /// </summary>
        private static string m_MasterConnectionStringPrincipalVPS; private static string m_MasterConnectionStringSecondaireVPS; private static string m_MasterConnectionStringTertiaireVPS; private static string m_MasterConnectionStringSecoursVPS;
        private static string m_MasterHostPrincipalVPS; private static string m_MasterHostSecondaireVPS; private static string m_MasterHostTertiaireVPS; private static string m_MasterHostSecoursVPS;
       
        #endregion
      
        #region DATAACCESS (TO/FromBdd)
        /// <summary>
        /// _connectionStringVPS String de connexion du VPS MASTER DataBase
        /// _hostVPS (ipAdresse ou host) du VPS Master DataBase
        /// _estWritable, si True alors RequestWritable mais aussi reReadOnly autorisée tout de même
        /// </summary>
        /// <returns></returns>
        public static bool DefinitMasterConnectionStringPrincipalVPS(string _connectionStringVPS, string _hostVPS, bool _estWritable)
        {
            // An empty string for either argument returns false and leaves every field and pool
            // unchanged.
            bool m_retour = false;
            if(_connectionStringVPS != "" && _hostVPS != "")
            {
                m_MasterConnectionStringPrincipalVPS = _connectionStringVPS;
                m_MasterHostPrincipalVPS = _hostVPS;
                if(_estWritable)
                {
                    // The Contains check lets the same string be registered twice, for example by
                    // two slots, without a second entry. A string registered once as writable and
                    // once as read-only ends up in both pools.
                    if (!m_lstConnectionStringMasterWritable.Contains(_connectionStringVPS))
                    {
                        m_lstConnectionStringMasterWritable.Add(_connectionStringVPS);
                    }
                }
                else
                {
                    if (!m_lstConnectionStringMasterReadOnly.Contains(_connectionStringVPS))
                    {
                        m_lstConnectionStringMasterReadOnly.Add(_connectionStringVPS);
                    }
                }
                m_retour = true;
            }
            return m_retour;
        }
        /// <summary>
        /// Same rules as the principal setter, writing the secondary slot; all four setters share
        /// the two pools.
        /// </summary>
        public static bool DefinitMasterConnectionStringSecondaireVPS(string _connectionStringVPS, string _hostVPS, bool _estWritable)
        {
            bool m_retour = false;
            if (_connectionStringVPS != "" && _hostVPS != "")
            {
                m_MasterConnectionStringSecondaireVPS = _connectionStringVPS;
                m_MasterHostSecondaireVPS = _hostVPS;
                if (_estWritable)
                {
                    if (!m_lstConnectionStringMasterWritable.Contains(_connectionStringVPS))
                    {
                        m_lstConnectionStringMasterWritable.Add(_connectionStringVPS);
                    }
                }
                else
                {
                    if (!m_lstConnectionStringMasterReadOnly.Contains(_connectionStringVPS))
                    {
                        m_lstConnectionStringMasterReadOnly.Add(_connectionStringVPS);
                    }
                }
                m_retour = true;
            }
            return m_retour;
        }
        /// <summary>
        /// Same rules as the principal setter, writing the tertiary slot.
        /// </summary>
        public static bool DefinitMasterConnectionStringTertiaireVPS(string _connectionStringVPS, string _hostVPS, bool _estWritable)
        {
            bool m_retour = false;
            if (_connectionStringVPS != "" && _hostVPS != "")
            {
                m_MasterConnectionStringTertiaireVPS = _connectionStringVPS;
                m_MasterHostTertiaireVPS = _hostVPS;
                if (_estWritable)
                {
                    if (!m_lstConnectionStringMasterWritable.Contains(_connectionStringVPS))
                    {
                        m_lstConnectionStringMasterWritable.Add(_connectionStringVPS);
                    }
                }
                else
                {
                    if (!m_lstConnectionStringMasterReadOnly.Contains(_connectionStringVPS))
                    {
                        m_lstConnectionStringMasterReadOnly.Add(_connectionStringVPS);
                    }
                }
                m_retour = true;
            }
            return m_retour;
        }
        /// <summary>
        /// Same rules as the principal setter, writing the backup slot.
        /// </summary>
        public static bool DefinitMasterConnectionStringSecoursVPS(string _connectionStringVPS, string _hostVPS, bool _estWritable)
        {
            bool m_retour = false;
            if (_connectionStringVPS != "" && _hostVPS != "")
            {
                m_MasterConnectionStringSecoursVPS = _connectionStringVPS;
                m_MasterHostSecoursVPS = _hostVPS;
                if (_estWritable)
                {
                    if (!m_lstConnectionStringMasterWritable.Contains(_connectionStringVPS))
                    {
                        m_lstConnectionStringMasterWritable.Add(_connectionStringVPS);
                    }
                }
                else
                {
                    if (!m_lstConnectionStringMasterReadOnly.Contains(_connectionStringVPS))
                    {
                        m_lstConnectionStringMasterReadOnly.Add(_connectionStringVPS);
                    }
                }
                m_retour = true;
            }
            return m_retour;
        }


        /// <summary>
        /// Retourne un objet VersionLogiciel du serveur bdd
        /// </summary>
        /// <param name="_IdVersionMajeur"></param>
        /// <returns></returns>
        public static VersionLogiciel GetParamVersionLogicielInMaster(short _IdVersionMajeur, string _connectionString)
        {
            // Stays null when no connection string is available at all, so callers must handle a
            // null result.
            VersionLogiciel m_retour = null;
            MySqlConnection m_cnx = null;
            string m_requete = string.Empty;

            try
            {
                // Only the table name is concatenated; the ID travels as a parameter and never
                // enters the SQL text.
                m_requete = "SELECT * FROM " + m_NomTableVersion + " WHERE `ID` = @ID";
                // Priority order: a non-null, non-empty explicit string wins even when both pools
                // are filled; for example, passing "" with two writable strings registered falls
                // through to the writable pool.
                if (_connectionString != null && _connectionString != "")//si 1 string fournie on l'utilise prioritairement
                {
                    m_cnx = ConnectManager.InitialiseConnection(_connectionString, false, true);
                }
                 else if (m_lstConnectionStringMasterWritable != null && m_lstConnectionStringMasterWritable.Count > 0)//si pas de string fournie on prends dans la liste des writables si ya
                {
                    m_cnx = ConnectManager.InitialiseConnection(m_lstConnectionStringMasterWritable, false);
                }//sinon dans la liste des readonly
                else if (m_lstConnectionStringMasterReadOnly != null && m_lstConnectionStringMasterReadOnly.Count > 0)
                {
                    m_cnx = ConnectManager.InitialiseConnection(m_lstConnectionStringMasterReadOnly, false);
                }

                // With no string supplied and both pools empty, nothing is queried and m_retour is
                // returned as null.
                if (m_cnx != null)
                {
                    MySqlCommand m_cmd = ConnectManager.CreateCommande(m_cnx, m_requete);

                    // The short ID is bound as @ID. For example, 3 selects the row whose ID column
                    // is 3.
                    m_cmd.Parameters.AddWithValue("@ID", _IdVersionMajeur);
                    m_cmd.Parameters["@ID"].Direction = System.Data.ParameterDirection.Input;

                    MySqlDataReader m_dr = ConnectManager.ExecuteSelectRequete(m_cmd);

                    //si resultat

                    VersionLogicielData.CreateSingleObj(m_dr, ref m_retour);

                    // The reader is closed before the finally block closes the connection.
                    ConnectManager.CloseDataReader(m_dr);
                }
            }
            catch (Exception ex)
            {
                // Only the original message is carried over, prefixed with a context label, in a
                // new exception that callers receive.
                Exception e = new Exception("Error Bdd get Version Logiciel : " + ex.Message);
                throw e;
            }
            finally
            {
                // Runs on success and on error, so the connection opened above is released either
                // way.
                ConnectManager.FermeConnection(m_cnx);
            }
            return m_retour;
        }
        #endregion

        #region OUTILS
        /// <summary>
        /// Fills _obj in place through ref, creating it first when the caller passes null.
        /// </summary>
        private static void CreateSingleObj(MySqlDataReader _dr, ref VersionLogiciel _obj)
        {
            try
            {
                if (_obj == null)
                {
                    _obj = new VersionLogiciel();
                }
                if (_dr != null)
                {
                    // Each row read overwrites the same fields, so with several rows the last one
                    // wins; with zero rows _obj keeps its default values.
                    while (_dr.Read())
                    {
                        _obj.Id = ConnectManager.GetSafeIntegerNullValue(_dr, "ID");

                        _obj.VersionMajeur = ConnectManager.GetSafeStringNullValue(_dr, "VERSION_MAJEUR");
                        _obj.VersionActuel = ConnectManager.GetSafeStringNullValue(_dr, "VERSION_ACTUEL");
                        _obj.VersionMini = ConnectManager.GetSafeStringNullValue(_dr, "VERSION_MINI");
                        _obj.UrlDownload = ConnectManager.GetSafeStringNullValue(_dr, "URL_DOWNLOAD");
                        // The HASH column is mapped into HashCode; column names must match the
                        // table exactly for the GetSafe helpers to find them.
                        _obj.HashCode = ConnectManager.GetSafeStringNullValue(_dr, "HASH");

                    }
                }

            }
            catch (Exception)
            {
            }
        }
        /// <summary>
        /// Builds one new VersionLogiciel per row and appends it, so the list preserves the
        /// reader's row order; a null _lst is replaced by a new empty list.
        /// </summary>
        private static void CreateListObj(MySqlDataReader _dr, ref VersionLogicielList _lst)
        {
            try
            {
                if (_lst == null)
                {
                    _lst = new VersionLogicielList();
                }
                VersionLogiciel m_vs = null;
                if (_dr != null)
                {
                    while (_dr.Read())
                    {
                        // A fresh instance per row keeps entries independent; reusing one object
                        // would make every list element the same reference.
                        m_vs = new VersionLogiciel();

                        m_vs.Id = ConnectManager.GetSafeIntegerNullValue(_dr, "ID");
                        m_vs.VersionActuel = ConnectManager.GetSafeStringNullValue(_dr, "VERSION_ACTUEL");
                        m_vs.VersionMajeur = ConnectManager.GetSafeStringNullValue(_dr, "VERSION_MAJEUR");
                        m_vs.VersionMini = ConnectManager.GetSafeStringNullValue(_dr, "VERSION_MINI");
                        m_vs.UrlDownload = ConnectManager.GetSafeStringNullValue(_dr, "URL_DOWNLOAD");
                        m_vs.HashCode = ConnectManager.GetSafeStringNullValue(_dr, "HASH");

                        _lst.Add(m_vs);
                    }
                }
            }
            catch (Exception)
            {

            }
        }
        #endregion


    }
}
