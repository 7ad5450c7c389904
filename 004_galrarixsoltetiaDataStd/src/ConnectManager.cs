using galrarix.soltetia.CoreStd;
using MySql.Data.MySqlClient;
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Net.NetworkInformation;
using System.Text;
using System.Xml;

namespace galrarix.soltetia.DataStd
{
    //Classe de gestion de la méthode d'accès à la sauvegarde de base
    public static class ConnectManager
    {
        /// <summary>
        /// Permet d'éxécuter un script (procédure stockée) au sein de la base
        /// </summary>
        /// <param name="_script"></param>
        /// <returns></returns>
        public static int ExectureRequeteStoredPrecedure(MySqlScript _script)
        {
            try
            {
                // Returns -1 both for a null script or connection and for any exception, so -1
                // from the script itself cannot be told apart from a failure.
                if (_script != null && _script.Connection != null)
                {
                    return _script.Execute();
                }
                return -1;
            }
            catch (Exception) { return -1; }
        }

        /// <summary>
        /// Execute une requete select
        /// </summary>
        /// <param name="_cmd"></param>
        /// <returns></returns>
        public static MySqlDataReader ExecuteSelectRequete(MySqlCommand _cmd)
        {
            try
            {
                if (_cmd != null && _cmd.Connection != null)
                {
                    // The caller owns the returned reader and must close it, for example with
                    // CloseDataReader; null means a null command or connection, or a failed query.
                    return _cmd.ExecuteReader();
                }
                return null;
            }
            catch (Exception) { return null; }
        }

        /// <summary>
        /// Ferme l'utilisation
        /// </summary>
        /// <param name="_dr"></param>
        public static void CloseDataReader(MySqlDataReader _dr)
        {
            if (_dr != null)
            {
                _dr.Close();
            }
        }

        /// <summary>
        /// Test par ping l'accessibilité de l'hôte de la chaine de connexion passée en paramètre
        /// </summary>
        /// <param name="_connectstring"></param>
        /// <returns></returns>
        public static bool TestHostConnectionByPing(string _connectstring)
        {
            // ExtraitHostUrl never returns null, so the Trim is safe; a string with no server=
            // part gives an empty host and false without any ping.
            string hostname = ExtraitHostUrl(_connectstring);
            hostname = hostname.Trim();

            // Wait 1.5 seconds for a reply.
            int timeout = 1500;

            try
            {
                if (hostname != string.Empty)
                {
                    int nbTest = 0;
                    // Up to six attempts (counts 0 through 5), each waiting 1.5 s, so an
                    // unreachable host costs about 9 s before false is returned.
                    while (nbTest <= 5)
                    {
                        // A new Ping per attempt; any exception, such as an unresolvable host
                        // name, ends all attempts and returns false.
                        Ping pingSender = new Ping();
                        PingReply reply = pingSender.Send(hostname, timeout);
                        if (reply.Status == IPStatus.Success)
                            return true;
                        else
                            nbTest++;
                    }
                }

                return false;
            }
            catch (Exception) { return false; }
        }

        //Retourne l'url du server de la chaine de connexion
        public static string ExtraitHostUrl(string _connectString)
        {
            if (_connectString != null && _connectString != string.Empty)
            {
                //On recupère l'url du host dans la chaine de connexion
                string[] splitTabConnectionString = _connectString.Split(';');
                foreach (string sep in splitTabConnectionString)
                {
                    // The match ignores case and surrounding spaces on the segment, so "Server="
                    // or " server=" after a space is found too.
                    string seg = sep.Trim();
                    if (seg.StartsWith("server=", StringComparison.OrdinalIgnoreCase))
                    {
                        // For example "server=db01;port=3306;database=soltetia" gives "db01". Only
                        // the prefix is removed from the segment.
                        return seg.Substring("server=".Length);
                    }
                }
            }
            // Returned for a null or empty string and when no segment starts with "server=".
            return string.Empty;
        }

        /// <summary>
        /// Test l'accés a l'url ainsi que l'ouverture d'une connexion mysql
        /// </summary>
        /// <param name="_connstring"></param>
        /// <returns></returns>
        public static bool TestAccesHostWidthOuvertureBddConnection(string _connstring)
        {
            MySqlConnection con = null;
            try
            {
                con = new MySqlConnection(_connstring);
                // Open throws on failure, which the catch turns into false; the connection is
                // closed again on success so only reachability is tested.
                con.Open();
                if (con.State == ConnectionState.Open)
                {
                    con.Close();
                    return true;
                }
                return false;
            }
            catch (Exception) { return false; }
        }

        public static bool VerifyEtatConnexion(MySqlConnection _conn)
        {
            try
            {
                bool _etatConnexion = false;

                // Returns the same result as RefreshConnexionState; its exceptions are already
                // caught there.
                if (RefreshConnexionState(_conn))
                {
                    _etatConnexion = true;
                }

                return _etatConnexion;
            }
            catch (MySqlException) { return false; }
            catch (Exception) { return false; }
        }

        /// <summary>
        /// Vérification de l'état de la connexion réelle avec la base de données.
        /// Dans le cas d'une connexion non ouverte on la ferme puis on la reouvre.
        /// </summary>
        /// <param name="_conn"></param>
        /// <returns>retourne un boolean permettant de savoir
        /// si on a pu garder l'ancienne connexion</returns>
        public static bool RefreshConnexionState(MySqlConnection _conn)
        {
            try
            {
                //On test si la connexion à bel est bien était fermer..
                if (_conn.State != ConnectionState.Open)
                {
                    //Alors on force la fermeture (cela peut arrivée)
                    _conn.Close();
                    //puis on essaie la réouverture
                    _conn.Open();
                }

                // False also covers a null connection, since its exception is caught.
                if (_conn.State == ConnectionState.Open)
                {
                    return true;
                }

                return false;
            }
            catch (Exception) { return false; }
        }

        /// <summary>
        /// Méthode permettant d'initialiser la connexion
        /// </summary>
        /// <param name="_str">chaine de connexion à utiliser</param>
        /// <returns></returns>
        public static MySqlConnection InitialiseConnection(String _str,
            bool _SaveConnectionStringFonctionnelInXml = false,
            bool _affichMessDemandeRetry = true)
        {
            try
            {
                // The host is pinged and a throwaway connection is opened and closed before the
                // real one is opened, so a working string costs two opens and up to 9 s of pinging
                // when the host is down.
                if (TestHostConnectionByPing(_str) == true
                    && TestAccesHostWidthOuvertureBddConnection(_str) == true)
                {
                    MySqlConnection con = new
                            MySqlConnection(_str);
                    con.Open();

                    // The caller owns the returned open connection and must close it; null means
                    // the ping, the test open or this open failed.
                    return con;
                }
                else
                    return null;
            }
            catch (MySqlException) { return null; }
            catch (Exception) { return null; }
        }

        /// <summary>
        /// Méthode permettant d'initialiser la connexion en testant une liste de
        /// connexion.
        /// </summary>
        /// <param name="_lst">Liste de chaine de connexions à utiliser</param>
        /// <returns></returns>
        public static MySqlConnection InitialiseConnection(List<string> _lst,
            bool _SaveConnectionStringFonctionnelInXml = false)
        {
            try
            {
                if (_lst != null && _lst.Count > 0)
                {
                    // Strings are tried in list order and the first one that passes both tests
                    // wins; the rest are never tried.
                    foreach (string _str in _lst)
                    {
                        if (TestHostConnectionByPing(_str) == true
                            && TestAccesHostWidthOuvertureBddConnection(_str) == true)
                        {
                            MySqlConnection con = new
                                    MySqlConnection(_str);
                            con.Open();

                            return con;
                        }
                    }
                }
                // Also returned for a null or empty list and when no string passes.
                return null;
            }
            catch (MySqlException) { return null; }
            catch (Exception) { return null; }
        }

        /// <summary>
        /// Permet de ferme la connexion de manière persistante
        /// </summary>
        /// <param name="_myconnection"></param>
        /// <returns></returns>
        public static bool FermeConnection(MySqlConnection _myconnection)
        {
            try
            {
                // Close is skipped on a connection already Closed or Broken; only MySqlException
                // from Close is swallowed, other exceptions reach the caller.
                if (_myconnection != null && _myconnection.State != ConnectionState.Closed
                    && _myconnection.State != ConnectionState.Broken)
                {
                    _myconnection.Close();
                }
            }
            catch (MySqlException) { }
            finally
            {
                // After a successful Close the state is Closed, so Dispose runs only when the
                // connection is still in another state at this point.
                if (_myconnection != null && _myconnection.State != ConnectionState.Closed
                    && _myconnection.State != ConnectionState.Broken)
                {
                    _myconnection.Dispose();
                }
            }
            // Always true, whatever happened to the connection.
            return true;
        }

        /// <summary>
        /// Créert un objet de type MySqlCommand avec la requete et la connection en
        /// paramètre.
        /// </summary>
        /// <param name="_connection">Connection associé à la commande</param>
        /// <param name="_requete">requete mysql à constitue la commande</param>
        /// <returns></returns>
        public static MySqlCommand CreateCommande(MySqlConnection _connection, string _requete)
        {
            // The command is not executed here; the caller owns it together with the connection it
            // was given.
            MySqlCommand _command = new MySqlCommand();
            _command.CommandText = _requete;
            _command.Connection = _connection;

            return _command;
        }

        //PROCEDURE GENERIQUE
        //PERMET DE RECUPERER LE DERNIER ID SUR LE CHAMP AUTO-INCREMENTS

        /// <summary>
        /// Permet de récupérer le dernier ID (clé primaire) venant d'être
        /// saisie sur le champs AUTO_INCREMENTS
        /// </summary>
        /// <param name="_conn">connexion mysql à base de données</param>
        /// <param name="_nomTable">Nom de la table</param>
        /// <returns></returns>
        public static int GetLastInsertId(MySqlConnection _conn, string _nomTable)
        {
            // Stays 0 when the connection is null or no row is read.
            int _value = 0;
            MySqlDataReader _dr = null;
            //On prépare la requête
            String _strSql = "SELECT LAST_INSERT_ID() AS LAST_ID FROM " + _nomTable;
            try
            {
                if (_conn != null)
                {
                    // LAST_INSERT_ID is per connection, so this must run on the same connection
                    // that did the insert.
                    _dr = ExecuteSelectRequete(CreateCommande(_conn, _strSql));
                    // One row per table row is returned, all with the same value; the loop keeps
                    // the last one, and an empty table leaves 0.
                    while (_dr.Read())
                    {
                        _value = _dr.GetInt32("LAST_ID");
                    }
                }
            }
            catch (MySqlException _ex)
            {
                // Only MySqlException is wrapped here; other exceptions propagate unchanged.
                throw new Exception("Error request GetLastInsertBlockChainId to Database : " + _ex.ToString());
            }
            finally { ConnectManager.FermeConnection(_conn); }
            return _value;
        }

        /// <summary>
        /// Récupère l'id maximum d'une table sur le champ : ID_MASTER
        /// </summary>
        /// <param name="_conn">connexion mysql à base de données</param>
        /// <param name="_nomTable">Nom de la table</param>
        /// <returns></returns>
        public static int GetMaxId(MySqlConnection _conn, string _nomTable)
        {
            int _value = 0;
            MySqlDataReader _dr = null;
            //On prépare la requête
            String _strSql = "SELECT MAX(`ID_MASTER`) AS MAX_ID FROM " + _nomTable;
            try
            {
                if (_conn != null)
                {
                    _dr = ExecuteSelectRequete(CreateCommande(_conn, _strSql));
                    while (_dr.Read())
                    {
                        _value = GetSafeIntegerNullValue(_dr, "MAX_ID");
                    }
                }
            }
            catch (MySqlException _ex)
            {
                throw new Exception("Error request GetLastInsertBlockChainId to Database : " + _ex.ToString());
            }
            finally { ConnectManager.FermeConnection(_conn); }
            return _value;
        }

        //CONSTRUCTION REQUETE SQL
        #region CONSTRUCTION REQUETE SQL

        /// <summary>
        /// Ajoute un test de condition AND si le StringBuilder n'est pas vide.
        /// </summary>
        /// <param name="sql">StringBuilder en cours</param>
        /// <param name="condition">Pour : WHERE TABLENAME.VALUE = 10 AND</param>
        /// <returns></returns>
        public static StringBuilder WHERE_AND_Condition(StringBuilder sql, string condition)
        {
            // The builder must hold only the WHERE clause being built: any existing text, not just
            // a previous condition, makes this append AND. Empty gives " WHERE A=1", then " WHERE
            // A=1 AND B=2".
            if (sql.Length > 0)
                sql.Append(" AND " + condition);
            else
                sql.Append(" WHERE " + condition);
            return sql;
        }

        /// <summary>
        /// Ajoute un test de condition OR si le StringBuilder n'est pas vide.
        /// </summary>
        /// <param name="sql">StringBuilder en cours</param>
        /// <param name="condition">Pour : WHERE TABLENAME.VALUE = 10 OR</param>
        /// <returns></returns>
        public static StringBuilder WHERE_OR_Condition(StringBuilder sql, string condition)
        {
            // Same rule with OR: empty gives " WHERE A=1", then " WHERE A=1 OR B=2". Mixing AND
            // and OR adds no parentheses.
            if (sql.Length > 0)
                sql.Append(" OR " + condition);
            else
                sql.Append(" WHERE " + condition);
            return sql;
        }

        #endregion

        #region GESTION RECUPERATION DES VALEUR EN LECTURE DE BASE DE DONNEES

        /// <summary>
        /// Récupère une valeur de type short
        /// </summary>
        /// <param name="_reader"></param>
        /// <param name="_colIndex"></param>
        /// <returns></returns>
        public static short GetSafeShortNullValue(MySqlDataReader _reader, Int32 _colIndex)
        {
            // A NULL column gives 0, so a stored 0 and a NULL cannot be told apart by the caller.
            if (!_reader.IsDBNull(_colIndex))
            {
                return _reader.GetInt16(_colIndex);
            }
            return 0;
        }

        /// <summary>
        /// Récupère une valeur de type short
        /// </summary>
        /// <param name="_reader"></param>
        /// <param name="_colName"></param>
        /// <returns></returns>
        public static short GetSafeShortNullValue(MySqlDataReader _reader, String _colName)
        {
            // Reading by name throws when the column is not in the result set; only a NULL value
            // gets the default.
            if (_reader[_colName] != DBNull.Value)
            {
                return _reader.GetInt16(_colName);
            }
            return 0;
        }

        /// <summary>
        /// Récupère une valeur de type integer
        /// </summary>
        /// <param name="_reader"></param>
        /// <param name="_colIndex"></param>
        /// <returns></returns>
        public static Int32 GetSafeIntegerNullValue(MySqlDataReader _reader, Int32 _colIndex)
        {
            if (!_reader.IsDBNull(_colIndex))
            {
                return _reader.GetInt32(_colIndex);
            }
            return 0;
        }

        /// <summary>
        /// Récupère une valeur de type integer
        /// </summary>
        /// <param name="_reader"></param>
        /// <param name="_colName"></param>
        /// <returns></returns>
        public static Int32 GetSafeIntegerNullValue(MySqlDataReader _reader, String _colName)
        {
            if (_reader[_colName] != DBNull.Value)
            {
                return _reader.GetInt32(_colName);
            }
            return 0;
        }

        /// <summary>
        /// Récupère une valeur de type Int64
        /// </summary>
        /// <param name="_reader"></param>
        /// <param name="_colIndex"></param>
        /// <returns></returns>
        public static Int64 GetSafeDoubleNullValue(MySqlDataReader _reader, Int32 _colIndex)
        {
            if (!_reader.IsDBNull(_colIndex))
            {
                return _reader.GetInt64(_colIndex);
            }
            return 0;
        }

        /// <summary>
        /// Récupère une valeur de type Int64
        /// </summary>
        /// <param name="_reader"></param>
        /// <param name="_colName"></param>
        /// <returns></returns>
        public static Int64 GetSafeDoubleNullValue(MySqlDataReader _reader, String _colName)
        {
            if (_reader[_colName] != DBNull.Value)
            {
                return _reader.GetInt64(_colName);
            }
            return 0;
        }

        /// <summary>
        /// Récupère une valeur de type decimal
        /// </summary>
        /// <param name="_reader"></param>
        /// <param name="_colIndex"></param>
        /// <returns></returns>
        public static decimal GetSafeDecimalNullValue(MySqlDataReader _reader, Int32 _colIndex)
        {
            if (!_reader.IsDBNull(_colIndex))
            {
                return _reader.GetDecimal(_colIndex);
            }
            return Convert.ToDecimal(0);
        }

        /// <summary>
        /// Récupère une valeur de type decimal
        /// </summary>
        /// <param name="_reader"></param>
        /// <param name="_colName"></param>
        /// <returns></returns>
        public static decimal GetSafeDecimalNullValue(MySqlDataReader _reader, String _colName)
        {
            if (_reader[_colName] != DBNull.Value)
            {
                return _reader.GetDecimal(_colName);
            }
            return Convert.ToDecimal(0);
        }

        /// <summary>
        /// Récupère une valeur de type string
        /// </summary>
        /// <param name="_reader"></param>
        /// <param name="_colIndex"></param>
        /// <returns></returns>
        public static String GetSafeStringNullValue(MySqlDataReader _reader, Int32 _colIndex)
        {
            // A NULL column gives an empty string, never null.
            if (!_reader.IsDBNull(_colIndex))
            {
                return _reader.GetString(_colIndex);
            }
            return string.Empty;
        }

        /// <summary>
        /// Récupère une valeur de type string
        /// </summary>
        /// <param name="_reader"></param>
        /// <param name="_colName"></param>
        /// <returns></returns>
        public static String GetSafeStringNullValue(MySqlDataReader _reader, String _colName)
        {
            if (_reader[_colName] != DBNull.Value)
            {
                return _reader.GetString(_colName);
            }
            return string.Empty;
        }

        /// <summary>
        /// Récupère une valeur de type booléene
        /// </summary>
        /// <param name="_reader"></param>
        /// <param name="_colIndex"></param>
        /// <returns></returns>
        public static bool GetSafeBooleanNullValue(MySqlDataReader _reader, Int32 _colIndex)
        {
            if (!_reader.IsDBNull(_colIndex))
            {
                return _reader.GetBoolean(_colIndex);
            }
            // NULL is read as false.
            return false;
        }

        /// <summary>
        /// Récupère une valeur de type booléenne
        /// </summary>
        /// <param name="_reader"></param>
        /// <param name="_colName"></param>
        /// <returns></returns>
        public static bool GetSafeBooleanNullValue(MySqlDataReader _reader, String _colName)
        {
            if (_reader[_colName] != DBNull.Value)
            {
                return _reader.GetBoolean(_colName);
            }
            return false;
        }

        /// <summary>
        /// Récupère une valeur de type date nullable
        /// </summary>
        /// <param name="_reader"></param>
        /// <param name="_colIndex"></param>
        /// <returns></returns>
        public static DateTime? GetSafeDateNullValue(MySqlDataReader _reader, Int32 _colIndex)
        {
            if (!_reader.IsDBNull(_colIndex))
            {
                return _reader.GetDateTime(_colIndex);
            }
            // Unlike GetSafeDateValue, NULL stays null here.
            return null;
        }

        /// <summary>
        /// Récupère une valeur de type date nullable
        /// </summary>
        /// <param name="_reader"></param>
        /// <param name="_colName"></param>
        /// <returns></returns>
        public static DateTime? GetSafeDateNullValue(MySqlDataReader _reader, String _colName)
        {
            if (_reader[_colName] != DBNull.Value)
            {
                return _reader.GetDateTime(_colName);
            }
            return null;
        }

        /// <summary>
        /// Récupère une valeur de type date
        /// </summary>
        /// <param name="_reader"></param>
        /// <param name="_colIndex"></param>
        /// <returns></returns>
        public static DateTime GetSafeDateValue(MySqlDataReader _reader, Int32 _colIndex)
        {
            if (!_reader.IsDBNull(_colIndex))
            {
                return _reader.GetDateTime(_colIndex);
            }
            // 1901-01-01 is the value a NULL date is read as; callers comparing against it must
            // use this same date.
            return new DateTime(1901, 01, 01);
        }

        /// <summary>
        /// Récupère une valeur de type date
        /// </summary>
        /// <param name="_reader"></param>
        /// <param name="_colName"></param>
        /// <returns></returns>
        public static DateTime GetSafeDateValue(MySqlDataReader _reader, String _colName)
        {
            if (_reader[_colName] != DBNull.Value)
            {
                return _reader.GetDateTime(_colName);
            }
            return new DateTime(1901, 01, 01);
        }

        /// <summary>
        /// Récupère une chaine de caractère et l'insère dans une liste de valeurs de type entier
        /// </summary>
        /// <param name="_reader"></param>
        /// <param name="_colIndex"></param>
        /// <param name="_readOnlyListOfInteger"></param>
        public static void GetSafeListShortFromStringNullValue(MySqlDataReader _reader
            , int _colIndex, List<Int32> _readOnlyListOfInteger)
        {
            // Values are parsed from a comma-separated string and appended to the given list,
            // which is not cleared first.
            if (!_reader.IsDBNull(_colIndex))
            {
                ConnectManager.RempliListIntFromString(_reader.GetString(_colIndex)
                    , _readOnlyListOfInteger);
            }
        }

        /// <summary>
        /// Récupère une chaine de caractère et l'insère dans une liste de valeurs de type entier
        /// </summary>
        /// <param name="_reader"></param>
        /// <param name="_colName"></param>
        /// <param name="_readOnlyListOfInteger"></param>
        public static void GetSafeListIntFromStringNullValue(MySqlDataReader _reader
            , string _colName, List<Int32> _readOnlyListOfInteger)
        {
            if (_reader[_colName] != DBNull.Value)
            {
                ConnectManager.RempliListIntFromString(_reader.GetString(_colName)
                    , _readOnlyListOfInteger);
            }
        }

        /// <summary>
        /// Remplie une liste de l'objet _readOnlyListOfShort
        /// </summary>
        /// <param name="_str"></param>
        /// <param name="_readOnlyListOfShort"></param>
        public static void RempliListShortFromString(String _str
            , List<Int16> _readOnlyListOfShort)
        {
            // Values are appended to the existing list, not replacing it. "3,7,9" adds 3, 7 and 9;
            // an empty string adds nothing; "3,,9" or a non-number throws FormatException, leaving
            // the values parsed before it in the list.
            if (_readOnlyListOfShort != null && _str != null && _str != String.Empty)
            {
                foreach (String _val in _str.Split(','))
                {
                    // Int16.Parse also throws OverflowException outside -32768..32767.
                    _readOnlyListOfShort.Add(Int16.Parse(_val));
                }
            }
            else
            {
                _readOnlyListOfShort = new List<short>();
            }
        }

        /// <summary>
        /// Remplie une liste de l'objet _readOnlyListOfInteger
        /// </summary>
        /// <param name="_str"></param>
        /// <param name="_readOnlyListOfInteger"></param>
        public static void RempliListIntFromString(String _str
            , List<Int32> _readOnlyListOfInteger)
        { 
            // Same rule as for shorts: "3,7,9" appends 3, 7 and 9; an empty part such as in "3,,9"
            // throws FormatException after 3 was added.
            if (_readOnlyListOfInteger != null && _str != null && _str != String.Empty)
            {
                foreach (String _val in _str.Split(','))
                {
                    _readOnlyListOfInteger.Add(Int32.Parse(_val));
                }
            }
            else
            {
                _readOnlyListOfInteger = new List<int>();
            }
        }

        /// <summary>
        /// Remplie une liste de String
        /// </summary>
        /// <param name="_str"></param>
        /// <param name="_readOnlyListOfString"></param>
        public static void RempliListStringFromString(String _str
            , List<String> _readOnlyListOfString)
        {
            // Parts are added without trimming, so "a, b" gives "a" and " b"; "a,,b" adds an empty
            // string.
            if (_readOnlyListOfString != null && _str != null && _str != string.Empty)
            {
                foreach (String _val in _str.Split(','))
                {
                    _readOnlyListOfString.Add(_val);
                }
            }
        }

        /// <summary>
        /// Convertie une liste de valeurs de type short en CSV
        /// </summary>
        /// <param name="_readOnlyListOfShort"></param>
        /// <returns></returns>
        public static string ConvertiListShortToString(
            List<Int16> _readOnlyListOfShort)
        {
            string _str = "";

            if (_readOnlyListOfShort != null && _readOnlyListOfShort.Count > 0)
            {
                // _i counts items from 1 so no comma follows the last one: [3,7,9] gives "3,7,9",
                // a null or empty list gives "".
                int _i = 1;
                foreach (Int16 _val in _readOnlyListOfShort)
                {
                    _str += _val;
                    if (_i < _readOnlyListOfShort.Count)
                        _str += ",";
                    _i++;
                }
            }
            return _str;
        }

        /// <summary>
        /// Convertie une liste de valeurs de type entiers en CSV
        /// </summary>
        /// <param name="_readOnlyListOfInteger"></param>
        /// <returns></returns>
        public static string ConvertiListIntToString(
            List<Int32> _readOnlyListOfInteger)
        {
            string _str = "";

            if (_readOnlyListOfInteger != null && _readOnlyListOfInteger.Count > 0)
            {
                int _i = 1;
                foreach (Int32 _val in _readOnlyListOfInteger)
                {
                    _str += _val;
                    if (_i < _readOnlyListOfInteger.Count)
                        _str += ",";
                    _i++;
                }
            }
            return _str;
        }

        /// <summary>
        /// Convertie une liste de valeurs de type string en CSV
        /// </summary>
        /// <param name="_readOnlyListOfString"></param>
        /// <returns></returns>
        public static string ConvertiListStringToString(
            List<String> _readOnlyListOfString)
        {
            string _str = "";

            if (_readOnlyListOfString != null && _readOnlyListOfString.Count > 0)
            {
                // Strings are joined as they are; a value containing a comma is split into two
                // when read back with RempliListStringFromString.
                int _i = 1;
                foreach (String _val in _readOnlyListOfString)
                {
                    _str += _val;
                    if (_i < _readOnlyListOfString.Count)
                        _str += ",";
                    _i++;
                }
            }
            return _str;
        }

        #endregion

        //Récupère la chaine de connexion depuis le fichier de configuration xml
        public static string GetConnectionInXmlFile()
        {
            return GetConnectionStringComplete();            
        }

        /// <summary>
        /// Récupère la chaine de connexion portant la bonne chaine d'accés en mode réseau ou en mode local
        /// </summary>
        /// <returns></returns>
        public static string GetConnectionStringComplete()
        {
            try
            {
                // The user file is in LocalApplicationData under the LocaPlanning_v5 folder; when
                // it is missing the copy shipped in the Installer folder next to the assembly is
                // read instead.
                string cheminFinalFileConfig = Path.Combine(
                    Environment.GetFolderPath(Environment.SpecialFolder
                    .LocalApplicationData), m_NomDossierRacine+@"\LocaPlanning.User.Config.xml");

                XmlTextReader reader;
                string _connectionString = string.Empty;
                CryptoTools _crypto = new CryptoTools();

                //Ouvre le fichier XML.
                if (File.Exists(cheminFinalFileConfig)==false)
                {
                    reader = OuvreLecteurXml(CheminConfigInstaller());
                }
                else
                {
                    reader = OuvreLecteurXml(cheminFinalFileConfig);
                }

                // Any mode other than 0 reads MysqlConnectionStringComplete, mode 0 reads
                // MysqlConnectionStringCompleteLocal; the mode is read from the XML files by a
                // separate pass.
                if (GetFonctionnementNetwork() != (short)InstallerNetworkEnum.OrdiSeul)
                {
                    while (reader.Read())
                    {

                        if (reader.NodeType == XmlNodeType.Element)
                        {
                            // When the element appears more than once, the last one decrypted
                            // wins.
                            if (reader.Name == "MysqlConnectionStringComplete")
                            {
                                // Any decryption or read exception makes the whole method return
                                // an empty string.
                                _connectionString = _crypto.decryptString(reader.ReadElementString());
                            }
                        }
                    }

                    //check du fichier config en lui même (pour savoir si besoin de MAJ ou pas...)
                    if (File.Exists(cheminFinalFileConfig)
                        && _connectionString == string.Empty)
                    {
                        //Ouvre le fichier XML.
                        reader = OuvreLecteurXml(CheminConfigInstaller());

                        while (reader.Read())
                        {
                            if (reader.NodeType == XmlNodeType.Element)
                            {
                                if (reader.Name == "MysqlConnectionStringComplete")
                                {
                                    _connectionString = _crypto.decryptString(reader.ReadElementString());
                                }
                            }
                        }
                    }

                    reader.Close();
                }
                else
                {
                    while (reader.Read())
                    {
                        if (reader.NodeType == XmlNodeType.Element)
                        {
                            if (reader.Name == "MysqlConnectionStringCompleteLocal")
                            {
                                _connectionString = _crypto.decryptString(reader.ReadElementString());
                            }
                        }
                    }

                    //check du fichier config en lui même (pour savoir si besoin de MAJ ou pas...)
                    if (File.Exists(cheminFinalFileConfig)
                        && _connectionString == string.Empty)
                    {
                        //Ouvre le fichier XML.
                        reader = OuvreLecteurXml(CheminConfigInstaller());

                        while (reader.Read())
                        {
                            if (reader.NodeType == XmlNodeType.Element)
                            {
                                if (reader.Name == "MysqlConnectionStringCompleteLocal")
                                {
                                    _connectionString = _crypto.decryptString(reader.ReadElementString());
                                }
                            }
                        }
                    }

                    reader.Close();
                }

                // Empty means no usable string in either file, or a failure while reading.
                return _connectionString;
            }
            catch (Exception) { return String.Empty; }
        }

        //Récupère le type de fonctionnement : 0 = server, 1 = reseau, 2 = local
        public static Int16 GetFonctionnementNetwork()
        {
            try
            {
                string cheminFinalFileConfig = Path.Combine(
                    Environment.GetFolderPath(Environment.SpecialFolder
                    .LocalApplicationData), m_NomDossierRacine+@"\LocaPlanning.User.Config.xml");

                XmlTextReader _xmlreader;
                string _isFonctionnementNetwork = string.Empty;
                //Ouvre le fichier XML.
                if (File.Exists(cheminFinalFileConfig) == false)
                {
                    _xmlreader = OuvreLecteurXml(CheminConfigInstaller());
                }
                else
                {
                    _xmlreader = OuvreLecteurXml(cheminFinalFileConfig);
                }

                //Parcour du fichier de sauvegarde
                while (_xmlreader.Read())
                {
                    if (_xmlreader.NodeType == XmlNodeType.Element)
                    {
                        if (_xmlreader.Name == "IsFonctionnementNetwork")
                        {
                            _isFonctionnementNetwork = _xmlreader.ReadElementString();
                        }
                    }
                }

                //check du fichier config en lui même (pour savoir si besoin de MAJ ou pas...)
                if (File.Exists(cheminFinalFileConfig)
                    && _isFonctionnementNetwork == string.Empty)
                {
                    //Ouvre le fichier XML.
                    _xmlreader = OuvreLecteurXml(CheminConfigInstaller());

                    while (_xmlreader.Read())
                    {
                        if (_xmlreader.NodeType == XmlNodeType.Element)
                        {
                            if (_xmlreader.Name == "IsFonctionnementNetwork")
                            {
                                _isFonctionnementNetwork = _xmlreader.ReadElementString();
                            }
                        }
                    }
                }

                _xmlreader.Close();

                // An empty or non-numeric value makes Convert.ToInt16 throw, so a missing element
                // in both files gives 2 through the catch.
                return Convert.ToInt16(_isFonctionnementNetwork);
            }
            catch (Exception) { return 2; }
        }

        //Chemin du fichier de configuration livré avec l'installation
        private static string CheminConfigInstaller()
        {
            // The installer copy is located relative to the executing assembly, not the working
            // directory.
            return Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
                + @"\Installer\LocaPlanning.User.Config.xml";
        }

        //Ouvre un lecteur XML sans DTD ni résolution d'entités externes
        private static XmlTextReader OuvreLecteurXml(string _chemin)
        {
            XmlTextReader _lecteur = new XmlTextReader(_chemin);
            _lecteur.DtdProcessing = DtdProcessing.Prohibit;
            _lecteur.XmlResolver = null;
            return _lecteur;
        }

        static string m_NomDossierRacine = "LocaPlanning_v5";
    }
}
