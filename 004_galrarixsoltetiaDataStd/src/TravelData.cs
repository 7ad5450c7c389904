/*
 * Reads and writes two MySQL tables, `geopoint` and `travel_etape`, turning rows into Geopoint and
 * TravelEtape objects and back. Every public method follows the same sequence: choose a connection
 * string (the argument if non-empty, otherwise the one from the XML file through ConnectManager),
 * build a parameterised command, execute it, map or discard the reader, then close the connection
 * in a finally block. The filtered queries first build WHERE clauses from the filter's
 * HasRestriction checks, then bind every filter parameter. The private Create methods map reader
 * rows and are shared by the single and list queries. Any failure is rethrown as a plain Exception
 * with a prefix naming the operation.
 */
#region USING DIRECTIVES

using System;
using System.Data;
using System.Text;

using MySql.Data.MySqlClient;

using galrarix.soltetia.CoreStd;

#endregion

namespace galrarix.soltetia.DataStd
{
    /// <summary>
    /// Classe permettant de réaliser les appel BDD pour les geopoints et les étapes de trajet
    /// </summary>
    public static class TravelData
    {
        #region CONSTANTES CLASSE
        // Nom de table utilisées : vu la standardisation, doit réduire les erreurs
        private const string m_NomTableGeopoint = "`geopoint`";
        /// <summary>
        /// Backtick-quoted name, used only by InsertTravelEtape when reading back the generated id;
        /// the SELECT, UPDATE and DELETE strings spell `travel_etape` directly.
        /// </summary>
        private const string m_NomTableTravelEtape = "`travel_etape`";
        #endregion CONSTANTES CLASSE

        #region GEOPOINT

        #region SELECT id
        /// <summary>
        /// SELECT d'un geopoint par id
        /// </summary>
        /// <param name="_id">(int) id Geopoint</param>
        /// <param name="_connectionString">Chaine de connection a la BDD si null charge celle du fichier</param>
        /// <returns>(Geopoint) objet null si ID_GEOPOINT non existant</returns>
        public static Geopoint GetGeoPointById(int _id, string _connectionString)
        {
            // Starts as null so the finally block can always pass it to FermeConnection, even when
            // no connection was opened because no connection string was found or opening failed.
            MySqlConnection Connect = null; //Connexion a la base de données
            // SELECT * is enough because CreateSingleGeopoint reads every column by name, not by
            // position; each column name it reads must still exist in the table.
            string COMMAND = "SELECT * FROM `geopoint`";
            COMMAND += " WHERE `ID_GEOPOINT` = @ID_GEOPOINT ";

            // Stays null when no row matches the id, which is how callers tell "not found" apart
            // from an error, since errors throw instead.
            Geopoint result = null;
            try
            {
                //Recuperation de la connection
                if (_connectionString != null && _connectionString != "") // celle du parametre
                {
                    // A non-empty argument always takes priority over the file. The same two flags
                    // are passed to InitialiseConnection by every method in this class.
                    Connect = ConnectManager.InitialiseConnection(_connectionString, false, true);
                }
                else // ou celle du fichier xml
                {
                    // Fallback when the argument is null or empty; if the file also yields
                    // nothing, Connect stays null and is handed as is to CreateCommande and later
                    // to FermeConnection.
                    string conn = ConnectManager.GetConnectionInXmlFile();
                    if (conn != null && conn != "")
                    {
                        Connect = ConnectManager.InitialiseConnection(conn, false, true);
                    }
                }

                // CREATION DE LA COMMAND A PERSONNALISER
                MySqlCommand cmd = ConnectManager.CreateCommande(Connect, COMMAND);
                // PERSONNALISATION COMMAND 
                cmd.Parameters.AddWithValue("@ID_GEOPOINT", _id);
                // The id is not range-checked here, unlike the delete methods: an id of 0 or below
                // still runs the query and normally ends with a null result.
                cmd.Parameters["@ID_GEOPOINT"].Direction = ParameterDirection.Input;

                // execution du CommandSql
                MySqlDataReader DataReader = ConnectManager.ExecuteSelectRequete(cmd);
                // Creation DE LA CLASS
                result = CreateSingleGeopoint(DataReader);
                // The reader is closed right after mapping and before the finally block closes its
                // connection, so the reader is done before the connection goes away.
                ConnectManager.CloseDataReader(DataReader);// fermeture du dr

            }
            catch (Exception Ex)
            {
                // Nested failures stack their prefixes; for example a mapping error becomes "Error
                // Bdd select geopoint : Error Bdd create single -> : Geopoint " followed by the
                // original message. Only the message text is carried into the new exception.
                throw new Exception("Error Bdd select geopoint : " + Ex.Message);
            }
            finally
            {
                // peu importe l Erreur ou le resultat fermeture de la connexion
                ConnectManager.FermeConnection(Connect);
            }
            // Null when no row matched; otherwise the object built from the row.
            return result;
        }
        #endregion SELECT id
        #region SELECT LIST SIMPLE
        /// <summary>
        /// SELECT liste de geopoints 
        /// </summary>
        /// <param name="_connectionString">Chaine de connection a la BDD si null charge celle du fichier</param>
        /// <returns>Liste de geopoints</returns>
        public static GeopointList GetGeopointList(string _connectionString)
        {
            // Replaced by the list from CreateListGeopoint, which is never null, so a normal
            // return always gives a list (possibly empty) and failures throw.
            GeopointList result = null;
            MySqlConnection Connect = null; //Connexion a la base de données

            string SELECT_COMMAND = string.Empty;
            try
            {
                SELECT_COMMAND = "SELECT * FROM `geopoint`";

                //Recuperation de la connection
                if (_connectionString != null && _connectionString != "") // celle du parametre
                {
                    Connect = ConnectManager.InitialiseConnection(_connectionString, false, true);
                }
                else // ou celle du fichier xml
                {
                    string conn = ConnectManager.GetConnectionInXmlFile();
                    if (conn != null && conn != "")
                    {
                        Connect = ConnectManager.InitialiseConnection(conn, false, true);
                    }
                }


                // Builds and runs the command in one step, since there are no parameters to bind;
                // with no ORDER BY, row order is left to the server.
                MySqlDataReader DataReader = ConnectManager.ExecuteSelectRequete(ConnectManager.CreateCommande(Connect, SELECT_COMMAND));
                // Each row read becomes one Geopoint; an empty table yields an empty list, not
                // null.
                result = CreateListGeopoint(DataReader);
                ConnectManager.CloseDataReader(DataReader);
            }
            catch (Exception Ex)
            {
                // Any error, from connecting, executing or mapping, is rethrown with this prefix,
                // after the finally block has closed the connection.
                throw new Exception("Error Bdd createListGeopoint -> Item : " + Ex.Message);
            }
            finally
            {
                // peu importe l Erreur ou le resultat fermeture de la connexion
                ConnectManager.FermeConnection(Connect);
            }
            return result;
        }
        #endregion SELECT LIST SIMPLE
        #region SELECT avec filtre
        /// <summary>
        /// SELECT geopoints par filtre , dans le where en cas de critères la syntaxe donnée est la suivante:
        /// WHERE ( ` A ` = aa AND ` B ` = bb )
        /// </summary>
        /// <param name="_filtre">Filtre utilisé</param>
        /// <param name="_connectionString">Chaine de connection a la BDD si null charge celle du fichier</param>
        /// <returns>Retourne les geopoints selon les critères du filtreSQL</returns>
        public static GeopointList GetMouvementListByFiltre(GeopointFiltre _filtre, string _connectionString)
        {
            // Returned unchanged when _filtre is null: callers get null without any database
            // access, which is different from the empty list a query with no matches gives.
            GeopointList result = null;
            if (_filtre != null)
            {
                MySqlConnection Connect = null; //Connexion a la base de données
                string SELECT_COMMAND = string.Empty;
                try
                {
                    // The WHERE text from GetSqlConditionGeopoint is appended to this base SELECT
                    // before the command is created, so the command text is final before
                    // parameters are bound.
                    SELECT_COMMAND = "SELECT * FROM `geopoint`";
                    // ajout de la condition de recherche
                    SELECT_COMMAND += GetSqlConditionGeopoint(_filtre);

                    //Recuperation de la connection
                    if (_connectionString != null && _connectionString != "") // celle du parametre
                    {
                        Connect = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else // ou celle du fichier xml
                    {
                        string conn = ConnectManager.GetConnectionInXmlFile();
                        if (conn != null && conn != "")
                        {
                            Connect = ConnectManager.InitialiseConnection(conn, false, true);
                        }
                    }


                    // CREATION DE LA COMMAND A PERSONNALISER
                    MySqlCommand cmd = ConnectManager.CreateCommande(Connect, SELECT_COMMAND);
                    // PERSONNALISATION COMMAND 
                    cmd.Parameters.AddWithValue("@ID_GEOPOINT", _filtre.IdGeopoint);
                    // All four filter values are bound whether or not their clause was added. Only
                    // the clauses chosen by the HasRestriction checks in GetSqlConditionGeopoint
                    // refer to them, so the parameter names here must match the placeholders there
                    // exactly.
                    cmd.Parameters["@ID_GEOPOINT"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ID_TYPE", _filtre.IdTypeGeopoint);
                    cmd.Parameters["@ID_TYPE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ID_VILLE", _filtre.IdVille);
                    cmd.Parameters["@ID_VILLE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ID_PAYS", _filtre.IdPays);
                    cmd.Parameters["@ID_PAYS"].Direction = ParameterDirection.Input;

                    // execution du CommandSql
                    MySqlDataReader DataReader = ConnectManager.ExecuteSelectRequete(cmd);
                    // Creation DE LA CLASS
                    result = CreateListGeopoint(DataReader);
                    // Closed here after the list is built; the connection itself is closed in
                    // finally.
                    ConnectManager.CloseDataReader(DataReader);// fermeture du dr
                }
                catch (Exception Ex)
                {
                    // The prefix names the filtered list query even though this public method is
                    // named GetMouvementListByFiltre, which makes the message useful when tracing
                    // it back.
                    throw new Exception("Error Bdd GetListGeopointByFiltre: " + Ex.Message);
                }
                finally
                {
                    // peu importe l Erreur ou le resultat fermeture de la connexion
                    ConnectManager.FermeConnection(Connect);
                }
            }
            // Null only when the filter was null; otherwise the list from CreateListGeopoint.
            return result;
        }
        /// <summary>
        /// GetSQLCondition Geopoint from Filtre
        /// </summary>
        /// <param name="_filtre">Filtre utilisé</param>
        /// <returns>condition SQL</returns>
        private static string GetSqlConditionGeopoint(GeopointFiltre _filtre)
        {
            // Starts empty and grows only through ConnectManager.WHERE_AND_Condition; when no
            // HasRestriction check passes, an empty string is returned and the SELECT reads the
            // whole table.
            StringBuilder CONDITION = new StringBuilder();
            // FILTRE ID GEOPOINT
            if (_filtre.HasRestrictionByIdGeopoint())
            {
                // Each active restriction hands one comparison to WHERE_AND_Condition on the
                // shared builder, which joins them. The checks run in a fixed order (id, type,
                // city, country), so two restrictions give the id clause before the type clause.
                ConnectManager.WHERE_AND_Condition(CONDITION, "`ID_GEOPOINT` = @ID_GEOPOINT");
            }
            if (_filtre.HasRestrictionByIdTypeGeopoint())
            {
                // The type restriction binds @ID_TYPE, which GetMouvementListByFiltre fills from
                // IdTypeGeopoint.
                ConnectManager.WHERE_AND_Condition(CONDITION, " `ID_TYPE` = @ID_TYPE");
            }
            if (_filtre.HasRestrictionByIdVille())
            {
                // The city restriction compares the numeric ID_VILLE column, not the VILLE text
                // column.
                ConnectManager.WHERE_AND_Condition(CONDITION, " `ID_VILLE` = @ID_VILLE");
            }
            if (_filtre.HasRestrictionByIdPays())
            {
                // The country restriction also uses the numeric id column, ID_PAYS, rather than
                // the PAYS text.
                ConnectManager.WHERE_AND_Condition(CONDITION, " `ID_PAYS` = @ID_PAYS");
            }

            // The result is appended directly after "SELECT * FROM `geopoint`", so nothing else
            // may be added to the builder besides WHERE_AND_Condition output.
            return CONDITION.ToString();
        }
        #endregion SELECT avec filtre
        #region CREATE
        /// <summary>
        /// create 1 geoPoint
        /// </summary>
        /// <param name="_dr">DataReader from SELECT</param>
        /// <returns>geoPoint</returns>
        private static Geopoint CreateSingleGeopoint(MySqlDataReader _dr)
        {
            // Stays null when the reader is null or returns no rows.
            Geopoint result = null;
            try
            {
                if (_dr != null)
                {
                    // Each row read replaces result with a new object, so when several rows come
                    // back the last one read is the one returned.
                    while (_dr.Read())
                    {
                        result = new Geopoint();
                        // Every field is read by column name through ConnectManager's GetSafe
                        // helpers, so the property values depend only on the column names, not on
                        // the column order of SELECT *.
                        result.IdGeoPoint = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_GEOPOINT");
                        result.Libelle = ConnectManager.GetSafeStringNullValue(_dr, "LIBELLE");
                        result.AdresseLigne1 = ConnectManager.GetSafeStringNullValue(_dr, "ADRESSE_L1");
                        result.AdresseLigne2 = ConnectManager.GetSafeStringNullValue(_dr, "ADRESSE_L2");
                        result.CodePostal = ConnectManager.GetSafeStringNullValue(_dr, "CP");
                        result.Ville = ConnectManager.GetSafeStringNullValue(_dr, "VILLE");
                        result.IdVille = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_VILLE");
                        result.Pays = ConnectManager.GetSafeStringNullValue(_dr, "PAYS");
                        result.IdPays = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_PAYS");
                        result.Horaires = ConnectManager.GetSafeStringNullValue(_dr, "HORAIRES");
                        // ID_TYPE is read as a short, unlike the other ids, which are read as
                        // integers, so the property types and the helper used must match.
                        result.IdTypeGeoPoint = ConnectManager.GetSafeShortNullValue(_dr, "ID_TYPE");
                        // Latitude and longitude are kept as text, not as numbers, both here and
                        // when they are written back by insert and update.
                        result.Latitude = ConnectManager.GetSafeStringNullValue(_dr, "LATITUDE");
                        result.Longitude = ConnectManager.GetSafeStringNullValue(_dr, "LONGITUDE");
                        result.Descriptif = ConnectManager.GetSafeStringNullValue(_dr, "DESCRIPTIF");
                        result.Contact = ConnectManager.GetSafeStringNullValue(_dr, "CONTACT");
                    }
                }
            }
            catch (Exception Ex)
            {
                // Wrapped here and usually wrapped again by GetGeoPointById, giving a message with
                // two prefixes.
                throw new Exception("Error Bdd create single -> : Geopoint " + Ex.Message);
            }
            return result;
        }
        /// <summary>
        /// create geoPointList
        /// </summary>
        /// <param name="_dr">DataReader from SELECT</param>
        /// <returns>GeopointsList</returns>
        private static GeopointList CreateListGeopoint(MySqlDataReader _dr)
        {
            // Created before the try, so a null reader or zero rows still gives an empty list
            // rather than null.
            GeopointList result = new GeopointList();
            Geopoint TempData = null;
            try
            {
                if (_dr != null)
                {
                    while (_dr.Read())
                    {
                        // A new object for each row is needed; reusing one instance would fill the
                        // list with the same reference, all holding the last row's values.
                        TempData = new Geopoint();
                        TempData.IdGeoPoint = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_GEOPOINT");
                        TempData.Libelle = ConnectManager.GetSafeStringNullValue(_dr, "LIBELLE");
                        TempData.AdresseLigne1 = ConnectManager.GetSafeStringNullValue(_dr, "ADRESSE_L1");
                        TempData.AdresseLigne2 = ConnectManager.GetSafeStringNullValue(_dr, "ADRESSE_L2");
                        TempData.CodePostal = ConnectManager.GetSafeStringNullValue(_dr, "CP");
                        TempData.Ville = ConnectManager.GetSafeStringNullValue(_dr, "VILLE");
                        TempData.IdVille = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_VILLE");
                        TempData.Pays = ConnectManager.GetSafeStringNullValue(_dr, "PAYS");
                        TempData.IdPays = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_PAYS");
                        TempData.Horaires = ConnectManager.GetSafeStringNullValue(_dr, "HORAIRES");
                        // Same short read of ID_TYPE as in CreateSingleGeopoint; the two mappings
                        // are kept field by field identical and must change together.
                        TempData.IdTypeGeoPoint = ConnectManager.GetSafeShortNullValue(_dr, "ID_TYPE");
                        TempData.Latitude = ConnectManager.GetSafeStringNullValue(_dr, "LATITUDE");
                        TempData.Longitude = ConnectManager.GetSafeStringNullValue(_dr, "LONGITUDE");
                        TempData.Descriptif = ConnectManager.GetSafeStringNullValue(_dr, "DESCRIPTIF");
                        TempData.Contact = ConnectManager.GetSafeStringNullValue(_dr, "CONTACT");
                        
                        // Rows are added in the order the reader returns them, so any ORDER BY in
                        // the query decides the list order.
                        result.Add(TempData);
                    }
                }
            }
            catch (Exception Ex)
            {
                // Wrapped message is wrapped again by the calling list method, giving two
                // prefixes.
                throw new Exception("Error Bdd create list -> : Geopoint: " + Ex.Message);
            }
            return result;
        }
        #endregion create
        #region INSERT
        /// <summary>
        /// INSERT 1 geoPoint
        /// </summary>
        /// <param name="_value">objet geopoint</param>
        /// <param name="_connectionString">Chaine de connection a la BDD si null charge celle du fichier</param>
        /// <returns>id geopoint inserer</returns>
        public static int InsertGeopoint(Geopoint _value, string _connectionString)
        {
            // Stays 0 when _value is null, since nothing is inserted and no connection is opened.
            int result = 0;
            MySqlConnection Connect = null; //Connexion a la base de données

            if (_value != null)
            {
                // The INSERT has no column list, so its placeholders must follow the table's
                // column order exactly. In this list ID_TYPE comes before HORAIRES, so the table
                // is expected to declare its columns in that order.
                try
                {
                    // création de la requete
                    string COMMAND = "INSERT INTO `geopoint` VALUES (@ID_GEOPOINT,@LIBELLE,@ADRESSE_L1,@ADRESSE_L2,@CP,@VILLE,@ID_VILLE,@PAYS,@ID_PAYS,@ID_TYPE,@HORAIRES,@LATITUDE,@LONGITUDE,@DESCRIPTIF,@CONTACT);";

                    //Recuperation de la connection
                    if (_connectionString != null && _connectionString != "") // celle du parametre
                    {
                        // Same choice as elsewhere: a non-empty argument first, the XML file
                        // otherwise.
                        Connect = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else // ou celle du fichier xml
                    {
                        string conn = ConnectManager.GetConnectionInXmlFile();
                        if (conn != null && conn != "")
                        {
                            Connect = ConnectManager.InitialiseConnection(conn, false, true);
                        }
                    }

                    // CREATION DE LA COMMAND A PERSONNALISER
                    MySqlCommand cmd = ConnectManager.CreateCommande(Connect, COMMAND);
                    // PERSONNALISATION COMMAND
                    cmd.Parameters.AddWithValue("@ID_GEOPOINT", null);
                    // Null is sent for the id column rather than _value.IdGeoPoint; the id
                    // returned to the caller comes from GetLastInsertId afterwards.
                    cmd.Parameters["@ID_GEOPOINT"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@LIBELLE", _value.Libelle);
                    cmd.Parameters["@LIBELLE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ADRESSE_L1", _value.AdresseLigne1);
                    cmd.Parameters["@ADRESSE_L1"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ADRESSE_L2", _value.AdresseLigne2);
                    cmd.Parameters["@ADRESSE_L2"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@CP", _value.CodePostal);
                    cmd.Parameters["@CP"].Direction = ParameterDirection.Input;

                    cmd.Parameters.AddWithValue("@VILLE", _value.Ville);
                    cmd.Parameters["@VILLE"].Direction = ParameterDirection.Input;
                    // Parameters are bound by name, so the order of these AddWithValue calls
                    // (HORAIRES before ID_TYPE) does not need to match the VALUES list.
                    cmd.Parameters.AddWithValue("@ID_VILLE", _value.IdVille);
                    cmd.Parameters["@ID_VILLE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@PAYS", _value.Pays);
                    cmd.Parameters["@PAYS"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ID_PAYS", _value.IdPays);
                    cmd.Parameters["@ID_PAYS"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@HORAIRES", _value.Horaires);
                    cmd.Parameters["@HORAIRES"].Direction = ParameterDirection.Input;

                    // ID_TYPE is bound from the short IdTypeGeoPoint, the same type used when it
                    // is read back.
                    cmd.Parameters.AddWithValue("@ID_TYPE", _value.IdTypeGeoPoint);
                    cmd.Parameters["@ID_TYPE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@LATITUDE", _value.Latitude);
                    cmd.Parameters["@LATITUDE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@LONGITUDE", _value.Longitude);
                    cmd.Parameters["@LONGITUDE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@DESCRIPTIF", _value.Descriptif);
                    cmd.Parameters["@DESCRIPTIF"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@CONTACT", _value.Contact);
                    cmd.Parameters["@CONTACT"].Direction = ParameterDirection.Input;


                    // execution du CommandSql
                    ConnectManager.CloseDataReader(ConnectManager.ExecuteSelectRequete(cmd));// fermeture du dr
                    // Must run on the same Connect and before the finally block closes it, since
                    // the id is read back from the connection that did the insert.
                    result = ConnectManager.GetLastInsertId(Connect, m_NomTableGeopoint);
                }
                catch (Exception Ex)
                {
                    // On failure nothing is returned; the caller gets this exception after the
                    // connection is closed.
                    throw new Exception("Error Bdd insert Geopoint : " + Ex.Message);
                }
                finally
                {
                    // peu importe l Erreur ou le resultat fermeture de la connexion
                    ConnectManager.FermeConnection(Connect);
                }
            }
            // The new id on success, or 0 when _value was null.
            return result;
        }
        #endregion INSERT
        #region UPDATE
        /// <summary>
        /// Update 1 geoPoint
        /// </summary>
        /// <param name="_value">objet geopoint</param>
        /// <param name="_connectionString">Chaine de connection a la BDD si null charge celle du fichier</param>
        /// <returns>toujours 0</returns>
        public static int UpdateGeopoint(Geopoint _value, string _connectionString)
        {
            // Never changed below, so the method returns 0 on success and on a skipped update
            // alike; failures throw.
            int result = 0;
            MySqlConnection Connect = null; //Connexion a la base de données
            // A null value or an id of 0 or below skips the update entirely, with no connection
            // opened and no error raised.
            if (_value != null && _value.IdGeoPoint > 0)
            {
                // Unlike the INSERT, each column is named in SET, so the column order here is
                // free; the WHERE on ID_GEOPOINT limits the update to the single row with that id.
                string COMMAND = " UPDATE `geopoint`" +
                    "SET `LIBELLE` = @LIBELLE" +
                    ",`ADRESSE_L1` = @ADRESSE_L1" +
                    ",`ADRESSE_L2` = @ADRESSE_L2" +
                    ",`CP` = @CP" +
                    ",`VILLE` = @VILLE" +
                    ",`ID_VILLE` = @ID_VILLE" +
                    ",`PAYS` = @PAYS" +
                    ",`ID_PAYS` = @ID_PAYS" +
                    ",`HORAIRES` = @HORAIRES" +
                    ",`ID_TYPE` = @ID_TYPE" +
                    ",`LATITUDE` = @LATITUDE" +
                    ",`LONGITUDE` = @LONGITUDE" +
                    ",`DESCRIPTIF` = @DESCRIPTIF" +
                    ",`CONTACT` = @CONTACT" +
                    "  WHERE `ID_GEOPOINT` = @ID_GEOPOINT";

                // Only the connection, the command and its execution are inside the try; the guard
                // and the SQL text above cannot reach the finally block.
                try
                {
                    //Recuperation de la connection
                    if (_connectionString != null && _connectionString != "") // celle du parametre
                    {
                        Connect = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else // ou celle du fichier xml
                    {
                        string conn = ConnectManager.GetConnectionInXmlFile();
                        if (conn != null && conn != "")
                        {
                            Connect = ConnectManager.InitialiseConnection(conn, false, true);
                        }
                    }

                    // CREATION DE LA COMMAND A PERSONNALISER
                    MySqlCommand cmd = ConnectManager.CreateCommande(Connect, COMMAND);
                    // PERSONNALISATION COMMAND
                    cmd.Parameters.AddWithValue("@ID_GEOPOINT", _value.IdGeoPoint);
                    // This value feeds only the WHERE clause; ID_GEOPOINT itself is not in the SET
                    // list, so the key is never rewritten.
                    cmd.Parameters["@ID_GEOPOINT"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@LIBELLE", _value.Libelle);
                    cmd.Parameters["@LIBELLE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ADRESSE_L1", _value.AdresseLigne1);
                    cmd.Parameters["@ADRESSE_L1"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ADRESSE_L2", _value.AdresseLigne2);
                    cmd.Parameters["@ADRESSE_L2"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@CP", _value.CodePostal);
                    cmd.Parameters["@CP"].Direction = ParameterDirection.Input;

                    cmd.Parameters.AddWithValue("@VILLE", _value.Ville);
                    cmd.Parameters["@VILLE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ID_VILLE", _value.IdVille);
                    cmd.Parameters["@ID_VILLE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@PAYS", _value.Pays);
                    cmd.Parameters["@PAYS"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ID_PAYS", _value.IdPays);
                    cmd.Parameters["@ID_PAYS"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@HORAIRES", _value.Horaires);
                    cmd.Parameters["@HORAIRES"].Direction = ParameterDirection.Input;

                    cmd.Parameters.AddWithValue("@ID_TYPE", _value.IdTypeGeoPoint);
                    cmd.Parameters["@ID_TYPE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@LATITUDE", _value.Latitude);
                    cmd.Parameters["@LATITUDE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@LONGITUDE", _value.Longitude);
                    cmd.Parameters["@LONGITUDE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@DESCRIPTIF", _value.Descriptif);
                    cmd.Parameters["@DESCRIPTIF"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@CONTACT", _value.Contact);
                    // Every column in SET gets its value from _value, so a property left null or
                    // default overwrites what is stored; there is no partial update.
                    cmd.Parameters["@CONTACT"].Direction = ParameterDirection.Input;

                    // execution du CommandSql
                    ConnectManager.CloseDataReader(ConnectManager.ExecuteSelectRequete(cmd));
                    // fermeture du dr
                }
                catch (Exception Ex)
                {
                    // Rethrown with the update prefix after finally has closed the connection.
                    throw new Exception("Error Bdd update GeoPoint : " + Ex.Message);
                }
                finally
                {
                    // peu importe l Erreur ou le resultat fermeture de la connexion
                    ConnectManager.FermeConnection(Connect);
                }
            }
            // 0 in every case that returns normally.
            return result;
        }
        #endregion UPDATE
        #region DELETE
        /// <summary>
        /// DELETE geoPoint
        /// </summary>
        /// <param name="_id">id geoPoint</param>
        /// <param name="_connectionString">Chaine de connection a la BDD si null charge celle du fichier</param>
        /// <returns>toujours 0</returns>
        public static int DeleteGeoPoint(int _id, string _connectionString)
        {
            // Always returned as 0; deleting an id that does not exist also returns 0 without
            // error.
            int result = 0;
            // Ids of 0 or below return at once without opening a connection.
            if (_id > 0)
            {
                MySqlConnection Connect = null; //Connexion a la base de données
                
                // Removes at most the row whose ID_GEOPOINT equals _id; rows in other tables that
                // hold this id are not touched here.
                string COMMAND = "DELETE FROM `geopoint` WHERE `ID_GEOPOINT` = @ID_GEOPOINT ";
                try
                {
                    //Recuperation de la connection
                    if (_connectionString != null && _connectionString != "") // celle du parametre
                    {
                        Connect = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else // ou celle du fichier xml
                    {
                        string conn = ConnectManager.GetConnectionInXmlFile();
                        if (conn != null && conn != "")
                        {
                            Connect = ConnectManager.InitialiseConnection(conn, false, true);
                        }
                    }

                    // CREATION DE LA COMMAND A PERSONNALISER
                    MySqlCommand cmd = ConnectManager.CreateCommande(Connect, COMMAND);
                    // PERSONNALISATION COMMAND
                    cmd.Parameters.AddWithValue("@ID_GEOPOINT", _id);
                    // The reader returned by executing the DELETE is closed right away, since a
                    // DELETE yields no rows to map.
                    cmd.Parameters["@ID_GEOPOINT"].Direction = ParameterDirection.Input;
                    // execution du CommandSql
                    ConnectManager.CloseDataReader(ConnectManager.ExecuteSelectRequete(cmd)); // fermeture du dr
                }
                catch (Exception Ex)
                {
                    // Rethrown with the delete prefix after finally has closed the connection.
                    throw new Exception("Error Bdd delete GeoPoint : " + Ex.Message);
                }
                finally
                {
                    // peu importe l Erreur ou le resultat fermeture de la connexion
                    ConnectManager.FermeConnection(Connect);
                }
            }
            // 0 whether or not a row was deleted.
            return result;
        }
        #endregion DELETE
        #endregion GEOPOINT

        #region CLASSE TRAVEL ETAPE
        #region SELECT id
        /// <summary>
        /// SELECT d'un etape par id
        /// </summary>
        /// <param name="_id">(int) id TravelEtape</param>
        /// <param name="_connectionString">Chaine de connection a la BDD si null charge celle du fichier</param>
        /// <returns>(TravelEtape) objet null si ID_ETAPE non existant</returns>
        public static TravelEtape GetTravelEtapeById(int _id, string _connectionString)
        {
            // Null at start so the finally block can call FermeConnection even if no connection
            // was made.
            MySqlConnection Connect = null; //Connexion a la base de données
            // Filters on the ID_ETAPE key; CreateSingleTravelEtape reads every column by name, so
            // SELECT * suffices.
            string COMMAND = "SELECT * FROM `travel_etape`";
            COMMAND += " WHERE `ID_ETAPE` = @ID_ETAPE ";

            // Stays null when no step has that id.
            TravelEtape result = null;
            try
            {
                //Recuperation de la connection
                if (_connectionString != null && _connectionString != "") // celle du parametre
                {
                    Connect = ConnectManager.InitialiseConnection(_connectionString, false, true);
                }
                else // ou celle du fichier xml
                {
                    string conn = ConnectManager.GetConnectionInXmlFile();
                    if (conn != null && conn != "")
                    {
                        Connect = ConnectManager.InitialiseConnection(conn, false, true);
                    }
                }
                // CREATION DE LA COMMAND A PERSONNALISER
                MySqlCommand cmd = ConnectManager.CreateCommande(Connect, COMMAND);
                // PERSONNALISATION COMMAND 
                cmd.Parameters.AddWithValue("@ID_ETAPE", _id);
                // As with geopoints, an id of 0 or below is not rejected; the query simply finds
                // nothing.
                cmd.Parameters["@ID_ETAPE"].Direction = ParameterDirection.Input;

                // execution du CommandSql
                MySqlDataReader DataReader = ConnectManager.ExecuteSelectRequete(cmd);
                // Creation DE LA CLASS
                result = CreateSingleTravelEtape(DataReader);
                // The reader is closed before the finally block closes the connection.
                ConnectManager.CloseDataReader(DataReader);// fermeture du dr

            }
            catch (Exception Ex)
            {
                // A mapping failure reaches here already prefixed by CreateSingleTravelEtape, so
                // the message holds both prefixes.
                throw new Exception("Error Bdd select TravelEtape : " + Ex.Message);
            }
            finally
            {
                // peu importe l Erreur ou le resultat fermeture de la connexion
                ConnectManager.FermeConnection(Connect);
            }
            // Null for an unknown id, otherwise the mapped step.
            return result;
        }
        #endregion SELECT id
        #region SELECT LIST SIMPLE
        /// <summary>
        /// SELECT liste de etapes 
        /// </summary>
        /// <param name="_connectionString">Chaine de connection a la BDD si null charge celle du fichier</param>
        /// <returns>Liste de etapes</returns>
        public static TravelEtapeList GetTravelEtapeList(string _connectionString)
        {
            // Replaced by CreateListTravelEtape's result, which is never null, so a normal return
            // always gives a list.
            TravelEtapeList result = null;
            MySqlConnection Connect = null; //Connexion a la base de données

            string SELECT_COMMAND = string.Empty;
            try
            {
                SELECT_COMMAND = "SELECT * FROM `travel_etape`";
                // The unfiltered list is ordered by departure, newest first; the filtered query
                // instead defaults to oldest first unless the filter asks for descending order.
                SELECT_COMMAND += " ORDER BY `DATE_DEPART` DESC ";


                //Recuperation de la connection
                if (_connectionString != null && _connectionString != "") // celle du parametre
                {
                    Connect = ConnectManager.InitialiseConnection(_connectionString, false, true);
                }
                else // ou celle du fichier xml
                {
                    string conn = ConnectManager.GetConnectionInXmlFile();
                    if (conn != null && conn != "")
                    {
                        Connect = ConnectManager.InitialiseConnection(conn, false, true);
                    }
                }


                // No parameters, so the command is built and executed in one line.
                MySqlDataReader DataReader = ConnectManager.ExecuteSelectRequete(ConnectManager.CreateCommande(Connect, SELECT_COMMAND));
                // Rows are mapped in the DATE_DEPART DESC order produced by the query.
                result = CreateListTravelEtape(DataReader);
                ConnectManager.CloseDataReader(DataReader);
            }
            catch (Exception Ex)
            {
                // Any error is rethrown with this prefix after finally has closed the connection.
                throw new Exception("Error Bdd TravelEtapeList -> get: " + Ex.Message);
            }
            finally
            {
                // peu importe l Erreur ou le resultat fermeture de la connexion
                ConnectManager.FermeConnection(Connect);
            }
            // An empty list when the table has no rows.
            return result;
        }
        #endregion SELECT LIST SIMPLE
        #region SELECT avec filtre
        /// <summary>
        /// SELECT etapes par filtre , dans le where en cas de critères la syntaxe donnée est la suivante:
        /// WHERE ( ` A ` = aa AND ` B ` = bb )
        /// </summary>
        /// <param name="_filtre">Filtre utilisé</param>
        /// <param name="_connectionString">Chaine de connection a la BDD si null charge celle du fichier</param>
        /// <returns>Retourne les etapes selon les critères du filtreSQL</returns>
        public static TravelEtapeList GetTravelEtapeListByFiltre(TravelEtapeFiltre _filtre, string _connectionString)
        {
            // Returned as null only when the filter is null, without touching the database.
            TravelEtapeList result = null;
            if (_filtre != null)
            {
                MySqlConnection Connect = null; //Connexion a la base de données
                string SELECT_COMMAND = string.Empty;
                try
                {
                    // GetSqlConditionTravelEtape adds the WHERE clauses and always an ORDER BY, so
                    // nothing may be appended after it.
                    SELECT_COMMAND = "SELECT * FROM `travel_etape`";
                    // ajout de la condition de recherche
                    SELECT_COMMAND += GetSqlConditionTravelEtape(_filtre);
                    //Recuperation de la connection
                    if (_connectionString != null && _connectionString != "") // celle du parametre
                    {
                        Connect = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else // ou celle du fichier xml
                    {
                        string conn = ConnectManager.GetConnectionInXmlFile();
                        if (conn != null && conn != "")
                        {
                            Connect = ConnectManager.InitialiseConnection(conn, false, true);
                        }
                    }


                    // CREATION DE LA COMMAND A PERSONNALISER
                    MySqlCommand cmd = ConnectManager.CreateCommande(Connect, SELECT_COMMAND);
                    // PERSONNALISATION COMMAND 
                    cmd.Parameters.AddWithValue("@ID_ETAPE", _filtre.IdEtape);
                    // All nine filter values are bound whatever restrictions are active; the
                    // placeholder names must match those written in GetSqlConditionTravelEtape.
                    cmd.Parameters["@ID_ETAPE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ID_MASTER_LOC", _filtre.IdMasterLoc);
                    cmd.Parameters["@ID_MASTER_LOC"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ID_TYPE_ETAPE", _filtre.IdTypeEtape);
                    cmd.Parameters["@ID_TYPE_ETAPE"].Direction = ParameterDirection.Input;
                    // The departure range is bound as two values, start and end; both comparisons
                    // are inclusive, so a step leaving exactly at either bound is kept.
                    cmd.Parameters.AddWithValue("@DATE_DEPART_DEBUT", _filtre.PlageDepartDebut);
                    cmd.Parameters["@DATE_DEPART_DEBUT"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@DATE_DEPART_FIN", _filtre.PlageDepartFin);
                    cmd.Parameters["@DATE_DEPART_FIN"].Direction = ParameterDirection.Input;
                    // Same inclusive pair for the arrival range; each range is added only when its
                    // HasRestriction check passes.
                    cmd.Parameters.AddWithValue("@DATE_ARRIVEE_DEBUT", _filtre.PlageArriveeDebut);
                    cmd.Parameters["@DATE_ARRIVEE_DEBUT"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@DATE_ARRIVEE_FIN", _filtre.PlageArriveeFin);
                    cmd.Parameters["@DATE_ARRIVEE_FIN"].Direction = ParameterDirection.Input;
                    // Departure and arrival geopoints are separate filters; using both keeps only
                    // steps that match both ids.
                    cmd.Parameters.AddWithValue("@ID_GEOPOINT_DEPART", _filtre.IdGeopointDepart);
                    cmd.Parameters["@ID_GEOPOINT_DEPART"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ID_GEOPOINT_ARRIVEE", _filtre.IdGeopointArrivee);
                    cmd.Parameters["@ID_GEOPOINT_ARRIVEE"].Direction = ParameterDirection.Input;



                    // execution du CommandSql
                    MySqlDataReader DataReader = ConnectManager.ExecuteSelectRequete(cmd);
                    // Creation DE LA CLASS
                    result = CreateListTravelEtape(DataReader);
                    // Closed after mapping, before the connection is closed in finally.
                    ConnectManager.CloseDataReader(DataReader);// fermeture du dr
                }
                catch (Exception Ex)
                {
                    // Rethrown with this prefix; a mapping error carries the inner list prefix
                    // too.
                    throw new Exception("Error Bdd GetListTravelEtapeByFiltre: " + Ex.Message);
                }
                finally
                {
                    // peu importe l Erreur ou le resultat fermeture de la connexion
                    ConnectManager.FermeConnection(Connect);
                }
            }
            // Null for a null filter, otherwise a list, possibly empty.
            return result;
        }

        /// <summary>
        /// GetSQLCondition TravelEtape from Filtre
        /// </summary>
        /// <param name="_filtre">Filtre utilisé</param>
        /// <returns>condition SQL</returns>
        private static string GetSqlConditionTravelEtape(TravelEtapeFiltre _filtre)
        {
            // Starts empty; with no active restriction the result is only the ORDER BY clause, so
            // every step is returned, sorted by departure.
            StringBuilder CONDITION = new StringBuilder();

            // FILTRE ID TravelEtape
            if (_filtre.HasRestrictionByIdEtape())
            {
                // Each active restriction hands one clause to WHERE_AND_Condition on the shared
                // builder, in the fixed order below.
                ConnectManager.WHERE_AND_Condition(CONDITION, " `ID_ETAPE` = @ID_ETAPE");
            }

            // FILTRE ID MASTER LOC
            if (_filtre.HasRestrictionByIdMasterLoc())
            {
                // Restricting by ID_MASTER_LOC returns every step linked to that value, the same
                // set DeleteTravelEtapeByIdMasterLoc removes.
                ConnectManager.WHERE_AND_Condition(CONDITION, " `ID_MASTER_LOC` = @ID_MASTER_LOC");
            }

            // FILTRE ID TYPE ETAPE
            if (_filtre.HasRestrictionByIdTypeEtape())
            {
                // The step type is compared with the short IdTypeEtape bound as @ID_TYPE_ETAPE.
                ConnectManager.WHERE_AND_Condition(CONDITION, " `ID_TYPE_ETAPE` = @ID_TYPE_ETAPE");
            }

            // FILTRE ID GEOPOINT DEPART
            if (_filtre.HasRestrictionByIdGeopointDepart())
            {
                // Compared with the departure geopoint id stored on the step.
                ConnectManager.WHERE_AND_Condition(CONDITION, " `ID_GEOPOINT_DEPART` = @ID_GEOPOINT_DEPART");
            }
            // FILTRE ID GEOPOINT ARRIVEE
            if (_filtre.HasRestrictionByIdGeopointArrivee())
            {
                // Compared with the arrival geopoint id stored on the step.
                ConnectManager.WHERE_AND_Condition(CONDITION, " `ID_GEOPOINT_ARRIVEE` = @ID_GEOPOINT_ARRIVEE");
            }

            // FILTRE DATE_DEPART
            if (_filtre.HasRestrictionByPlageDateDepart())
            {
                // Wrapped in parentheses so that both bounds stay grouped when the helper joins
                // this clause with the others.
                ConnectManager.WHERE_AND_Condition(CONDITION, " (`DATE_DEPART` >= @DATE_DEPART_DEBUT AND `DATE_DEPART` <= @DATE_DEPART_FIN) ");
            }

            // FILTRE DATE_ARRIVEE
            if (_filtre.HasRestrictionByPlageDateArrivee())
            {
                // Same inclusive, parenthesised range, applied to DATE_ARRIVEE.
                ConnectManager.WHERE_AND_Condition(CONDITION, " (`DATE_ARRIVEE` >= @DATE_ARRIVEE_DEBUT AND `DATE_ARRIVEE` <= @DATE_ARRIVEE_FIN ) ");
            }
            // toujours trier par date de depart
            if (_filtre.HasRestrictionByOrderByDesc())
            {
                // The ORDER BY is appended directly, not through the helper, and only after all
                // WHERE clauses, since SQL requires it to follow the WHERE part.
                CONDITION.Append(" ORDER BY `DATE_DEPART` DESC");
            }
            else
            {
                // Ascending is the default when the filter does not ask for descending order, so
                // departures run oldest first.
                CONDITION.Append(" ORDER BY `DATE_DEPART` ASC");
            }
            // Appended as is to "SELECT * FROM `travel_etape`" by the caller.
            return CONDITION.ToString();
        }
        #endregion SELECT avec filtre
        #region CREATE
        /// <summary>
        /// create 1 TravelEtape
        /// </summary>
        /// <param name="_dr">DataReader from SELECT</param>
        /// <returns>objet TravelEtape</returns>
        private static TravelEtape CreateSingleTravelEtape(MySqlDataReader _dr)
        {
            // Stays null when the reader is null or empty.
            TravelEtape result = null;
            try
            {
                if (_dr != null)
                {
                    // Each row read builds a fresh object, so with several rows the last one read
                    // is returned.
                    while (_dr.Read())
                    {
                        result = new TravelEtape();
                        // Scalar fields are read by column name through ConnectManager's GetSafe
                        // helpers; list fields are handled separately below.
                        result.IdEtape = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_ETAPE");
                        result.IdMasterLoc = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_MASTER_LOC");
                        // liste id item_livrer
                        if (_dr["ITEM_LIER_LIST"] != DBNull.Value)
                        {
                            // The stored column is a single text value; when it is present, the
                            // list is emptied and then refilled from it by
                            // RempliListIntFromString.
                            if(result.ListIdItemALivrer != null)
                            {
                                result.ListIdItemALivrer.Clear();// vide la liste car pas reset lors de l init
                            }
                            // Parses the stored text with ConnectManager.RempliListIntFromString,
                            // the reverse of ConvertiListIntToString used by insert and update, so
                            // the two must stay compatible.
                            ConnectManager.RempliListIntFromString(_dr.GetString("ITEM_LIER_LIST"), result.ListIdItemALivrer);
                        }
                        else
                        {
                            // A NULL column gives an empty list rather than leaving whatever the
                            // new object held.
                            result.ListIdItemALivrer.Clear();
                        }
                        // liste id acc_livrer
                        if (_dr["ACC_LIER_LIST"] != DBNull.Value)
                        {
                            if (result.ListIdAccALivrer != null)
                            {
                                result.ListIdAccALivrer.Clear();// vide la liste car pas reset lors de l init
                            }
                            // Same text-to-list conversion as above, for the ACC_LIER_LIST column.
                            ConnectManager.RempliListIntFromString(_dr.GetString("ACC_LIER_LIST"), result.ListIdAccALivrer);
                        }
                        else
                        {
                            result.ListIdAccALivrer.Clear();
                        }
                        // Read between the list columns, but since reading is by name, the order
                        // of these reads does not matter.
                        result.Libelle = ConnectManager.GetSafeStringNullValue(_dr, "LIBELLE");
                        // The step type is read as a short, matching how it is filtered and
                        // written.
                        result.IdTypeEtape = ConnectManager.GetSafeShortNullValue(_dr, "ID_TYPE_ETAPE");
                        // liste id chauffeus -- attention stoké en string
                        if (_dr["CHAUFFEUR_LIST_ID"] != DBNull.Value)
                        {
                            if(result.ListIdChauffeur != null)
                            {
                                result.ListIdChauffeur.Clear();// vide la liste car pas reset lors de l init
                            }
                            // Driver ids are parsed into an int list; the matching names come from
                            // a separate text column just below.
                            ConnectManager.RempliListIntFromString(_dr.GetString("CHAUFFEUR_LIST_ID"), result.ListIdChauffeur);
                        }
                        else
                        {
                            result.ListIdChauffeur.Clear();
                        }
                        // liste nom chauffeur
                        if (_dr["CHAUFFEUR_LIST_STR"] != DBNull.Value)
                        {
                            if(result.ListChauffeurs != null)
                            {
                                result.ListChauffeurs.Clear();// vide la liste car pas reset lors de l init
                            }
                            // Names use RempliListStringFromString, the reverse of
                            // ConvertiListStringToString used on write.
                            ConnectManager.RempliListStringFromString(_dr.GetString("CHAUFFEUR_LIST_STR"), result.ListChauffeurs);
                        }
                        else
                        {
                            result.ListChauffeurs.Clear();
                        }

                        // liste id vehicules
                        if (_dr["VEHICULE_LIVR_LIST_ID"] != DBNull.Value)
                        {
                            if(result.ListIdVehicules != null)
                            {
                                result.ListIdVehicules.Clear();// vide la liste car pas reset lors de l init
                            }
                            // Vehicle ids follow the same NULL-or-parse rule as the other id
                            // lists.
                            ConnectManager.RempliListIntFromString(_dr.GetString("VEHICULE_LIVR_LIST_ID"), result.ListIdVehicules);
                        }
                        else
                        {
                            result.ListIdVehicules.Clear();
                        }
                        // liste vehicules str
                        if (_dr["VEHICULE_LIVR_LIST_STR"] != DBNull.Value)
                        {
                            if(result.ListVehicules != null)
                            {
                                result.ListVehicules.Clear();// vide la liste car pas reset lors de l init
                            }
                            // Vehicle labels are parsed as strings, paired with the id list above.
                            ConnectManager.RempliListStringFromString(_dr.GetString("VEHICULE_LIVR_LIST_STR"), result.ListVehicules);
                        }
                        else
                        {
                            result.ListVehicules.Clear();
                        }
                        // Links to rows of `geopoint` by id; no geopoint is loaded here, only the
                        // numbers.
                        result.IdGeopointDepart = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_GEOPOINT_DEPART");
                        result.IdGeopointArrivee = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_GEOPOINT_ARRIVEE");
                        // Dates are read through GetSafeDateValue, while the amounts below use the
                        // Null variants of the helpers.
                        result.DateDepart = ConnectManager.GetSafeDateValue(_dr, "DATE_DEPART");
                        result.DateArrivee = ConnectManager.GetSafeDateValue(_dr, "DATE_ARRIVEE");
                        // Distances, amounts, the return coefficient and TVA are all read as
                        // decimals.
                        result.DistanceMetre = ConnectManager.GetSafeDecimalNullValue(_dr, "DISTANCE_METRE");
                        result.DistanceHeure = ConnectManager.GetSafeDecimalNullValue(_dr, "DISTANCE_HEURE");
                        result.TarifFixe_HT = ConnectManager.GetSafeDecimalNullValue(_dr, "TARIF_FIXE_HT");
                        result.TarifFixe_TTC = ConnectManager.GetSafeDecimalNullValue(_dr, "TARIF_FIXE_TTC");
                        result.TarifFirstItem_HT = ConnectManager.GetSafeDecimalNullValue(_dr, "FIRST_ITEM_HT");
                        result.TarifFirstItem_TTC = ConnectManager.GetSafeDecimalNullValue(_dr, "FIRST_ITEM_TTC");
                        result.TarifItemSuivant_HT = ConnectManager.GetSafeDecimalNullValue(_dr, "NEXT_ITEM_HT");
                        result.TarifItemSuivant_TTC = ConnectManager.GetSafeDecimalNullValue(_dr, "NEXT_ITEM_TTC");
                        result.TarifChauffeurs_HT = ConnectManager.GetSafeDecimalNullValue(_dr, "CHAUFFEURS_HT");
                        result.TarifChauffeurs_TTC = ConnectManager.GetSafeDecimalNullValue(_dr, "CHAUFFEURS_TTC");
                        result.TarifVehiculesLivr_HT = ConnectManager.GetSafeDecimalNullValue(_dr, "VEHICULES_LIVR_HT");
                        result.TarifVehiculesLivr_TTC = ConnectManager.GetSafeDecimalNullValue(_dr, "VEHICULES_LIVR_TTC");
                        result.CoefficiantTrajetRetour = ConnectManager.GetSafeDecimalNullValue(_dr, "COEFF_RETOUR");
                        result.TauxTva = ConnectManager.GetSafeDecimalNullValue(_dr, "TVA");
                        // The only boolean field, read with GetSafeBooleanNullValue.
                        result.PrintRemarque = ConnectManager.GetSafeBooleanNullValue(_dr, "PRINT_REMARQUE");
                        result.Remarque = ConnectManager.GetSafeStringNullValue(_dr, "REMARQUE");
                    }
                }
            }
            catch (Exception Ex)
            {
                // Usually wrapped again by GetTravelEtapeById, giving two prefixes.
                throw new Exception("Error Bdd create single -> : TravelEtape " + Ex.Message);
            }
            // Null when no row was read.
            return result;
        }
        /// <summary>
        /// create  TravelEtapeList
        /// </summary>
        /// <param name="_dr">DataReader from SELECT</param>
        /// <returns>objet TravelEtapeList</returns>
        private static TravelEtapeList CreateListTravelEtape(MySqlDataReader _dr)
        {
            // Created before the try, so a null reader or no rows gives an empty list.
            TravelEtapeList result = new TravelEtapeList();
            TravelEtape TempData = null;
            try
            {
                if (_dr != null)
                {
                    while (_dr.Read())
                    {
                        // A new object for each row keeps list entries independent; reusing one
                        // would make every entry the last row.
                        TempData = new TravelEtape();
                        TempData.IdEtape = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_ETAPE");
                        TempData.IdMasterLoc = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_MASTER_LOC");
                        // liste id item_livrer
                        if (_dr["ITEM_LIER_LIST"] != DBNull.Value)
                        {
                            // Same list handling as CreateSingleTravelEtape: emptied and refilled
                            // when the column has a value, emptied when it is NULL.
                            if (TempData.ListIdItemALivrer != null)
                            {
                                TempData.ListIdItemALivrer.Clear();// vide la liste car pas reset lors de l init
                            }
                            // Parsed with RempliListIntFromString; this mapping must be kept
                            // identical to the single-row version field by field.
                            ConnectManager.RempliListIntFromString(_dr.GetString("ITEM_LIER_LIST"), TempData.ListIdItemALivrer);
                        }
                        else
                        {
                            TempData.ListIdItemALivrer.Clear();
                        }
                        // liste id acc_livrer
                        if (_dr["ACC_LIER_LIST"] != DBNull.Value)
                        {
                            if (TempData.ListIdAccALivrer != null)
                            {
                                TempData.ListIdAccALivrer.Clear();// vide la liste car pas reset lors de l init
                            }
                            ConnectManager.RempliListIntFromString(_dr.GetString("ACC_LIER_LIST"), TempData.ListIdAccALivrer);
                        }
                        else
                        {
                            TempData.ListIdAccALivrer.Clear();
                        }
                        // Label and type are read in the same order and with the same helpers as
                        // in the single-row mapping.
                        TempData.Libelle = ConnectManager.GetSafeStringNullValue(_dr, "LIBELLE");
                        TempData.IdTypeEtape = ConnectManager.GetSafeShortNullValue(_dr, "ID_TYPE_ETAPE");
                        // liste id chauffeus -- attention stoké en string
                        if (_dr["CHAUFFEUR_LIST_ID"] != DBNull.Value)
                        {
                            if (TempData.ListIdChauffeur != null)
                            {
                                TempData.ListIdChauffeur.Clear();// vide la liste car pas reset lors de l init
                            }
                            // Driver ids, parsed the same way as the other id lists.
                            ConnectManager.RempliListIntFromString(_dr.GetString("CHAUFFEUR_LIST_ID"), TempData.ListIdChauffeur);
                        }
                        else
                        {
                            TempData.ListIdChauffeur.Clear();
                        }
                        // liste nom chauffeur
                        if (_dr["CHAUFFEUR_LIST_STR"] != DBNull.Value)
                        {
                            if (TempData.ListChauffeurs != null)
                            {
                                TempData.ListChauffeurs.Clear();// vide la liste car pas reset lors de l init
                            }
                            // Driver names, parsed with the string-list helper.
                            ConnectManager.RempliListStringFromString(_dr.GetString("CHAUFFEUR_LIST_STR"), TempData.ListChauffeurs);
                        }
                        else
                        {
                            TempData.ListChauffeurs.Clear();
                        }

                        // liste id vehicules
                        if (_dr["VEHICULE_LIVR_LIST_ID"] != DBNull.Value)
                        {
                            if (TempData.ListIdVehicules != null)
                            {
                                TempData.ListIdVehicules.Clear();// vide la liste car pas reset lors de l init
                            }
                            // Vehicle ids, same NULL-or-parse rule.
                            ConnectManager.RempliListIntFromString(_dr.GetString("VEHICULE_LIVR_LIST_ID"), TempData.ListIdVehicules);
                        }
                        else
                        {
                            TempData.ListIdVehicules.Clear();
                        }
                        // liste vehicules str
                        if (_dr["VEHICULE_LIVR_LIST_STR"] != DBNull.Value)
                        {
                            if (TempData.ListVehicules != null)
                            {
                                TempData.ListVehicules.Clear();// vide la liste car pas reset lors de l init
                            }
                            // Vehicle labels, parsed as strings.
                            ConnectManager.RempliListStringFromString(_dr.GetString("VEHICULE_LIVR_LIST_STR"), TempData.ListVehicules);
                        }
                        else
                        {
                            TempData.ListVehicules.Clear();
                        }
                        TempData.IdGeopointDepart = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_GEOPOINT_DEPART");
                        TempData.IdGeopointArrivee = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_GEOPOINT_ARRIVEE");
                        // Departure and arrival dates use GetSafeDateValue, as in the single
                        // mapping.
                        TempData.DateDepart = ConnectManager.GetSafeDateValue(_dr, "DATE_DEPART");
                        TempData.DateArrivee = ConnectManager.GetSafeDateValue(_dr, "DATE_ARRIVEE");
                        TempData.DistanceMetre = ConnectManager.GetSafeDecimalNullValue(_dr, "DISTANCE_METRE");
                        TempData.DistanceHeure = ConnectManager.GetSafeDecimalNullValue(_dr, "DISTANCE_HEURE");
                        // Each amount is mapped from its column as a decimal; column names here
                        // must stay in step with the INSERT and UPDATE parameter names.
                        TempData.TarifFixe_HT = ConnectManager.GetSafeDecimalNullValue(_dr, "TARIF_FIXE_HT");
                        TempData.TarifFixe_TTC = ConnectManager.GetSafeDecimalNullValue(_dr, "TARIF_FIXE_TTC");
                        TempData.TarifFirstItem_HT = ConnectManager.GetSafeDecimalNullValue(_dr, "FIRST_ITEM_HT");
                        TempData.TarifFirstItem_TTC = ConnectManager.GetSafeDecimalNullValue(_dr, "FIRST_ITEM_TTC");
                        TempData.TarifItemSuivant_HT = ConnectManager.GetSafeDecimalNullValue(_dr, "NEXT_ITEM_HT");
                        TempData.TarifItemSuivant_TTC = ConnectManager.GetSafeDecimalNullValue(_dr, "NEXT_ITEM_TTC");
                        TempData.TarifChauffeurs_HT = ConnectManager.GetSafeDecimalNullValue(_dr, "CHAUFFEURS_HT");
                        TempData.TarifChauffeurs_TTC = ConnectManager.GetSafeDecimalNullValue(_dr, "CHAUFFEURS_TTC");
                        TempData.TarifVehiculesLivr_HT = ConnectManager.GetSafeDecimalNullValue(_dr, "VEHICULES_LIVR_HT");
                        TempData.TarifVehiculesLivr_TTC = ConnectManager.GetSafeDecimalNullValue(_dr, "VEHICULES_LIVR_TTC");
                        TempData.CoefficiantTrajetRetour = ConnectManager.GetSafeDecimalNullValue(_dr, "COEFF_RETOUR");
                        TempData.TauxTva = ConnectManager.GetSafeDecimalNullValue(_dr, "TVA");
                        TempData.PrintRemarque = ConnectManager.GetSafeBooleanNullValue(_dr, "PRINT_REMARQUE");
                        TempData.Remarque = ConnectManager.GetSafeStringNullValue(_dr, "REMARQUE");
                        // Added in reader order, so the query's ORDER BY decides list order.
                        result.Add(TempData);
                    }
                }
            }
            catch (Exception Ex)
            {
                // Rethrown with the list prefix; the calling method adds its own prefix again.
                throw new Exception("Error Bdd create list -> : TravelEtape: " + Ex.Message);
            }
            // Never null; empty when there were no rows.
            return result;
        }
        #endregion create
        #region INSERT
        /// <summary>
        /// INSERT 1 TravelEtape
        /// </summary>
        /// <param name="_value">objet TravelEtape</param>
        /// <param name="_connectionString">Chaine de connection a la BDD si null charge celle du fichier</param>
        /// <returns>id TravelEtape inserer</returns>
        public static int InsertTravelEtape(TravelEtape _value, string _connectionString)
        {
            // Stays 0 when _value is null, since no insert is attempted.
            int result = 0;
            MySqlConnection Connect = null; //Connexion a la base de données

            if (_value != null)
            {
                // The INSERT has no column list, so its thirty placeholders must follow the
                // table's column order; this list puts @TVA last, after @PRINT_REMARQUE and
                // @REMARQUE, and the table is expected to match.
                try
                {
                    // création de la requete
                    string COMMAND = "INSERT INTO `travel_etape` VALUES (@ID_ETAPE,@ID_MASTER_LOC,@ITEM_LIER_LIST,@ACC_LIER_LIST,@LIBELLE,@ID_TYPE_ETAPE,@CHAUFFEUR_LIST_ID,@CHAUFFEUR_LIST_STR,@VEHICULE_LIVR_LIST_ID,@VEHICULE_LIVR_LIST_STR,@ID_GEOPOINT_DEPART,@ID_GEOPOINT_ARRIVEE,@DATE_DEPART,@DATE_ARRIVEE,@DISTANCE_METRE,@DISTANCE_HEURE,@TARIF_FIXE_HT,@TARIF_FIXE_TTC,@FIRST_ITEM_HT,@FIRST_ITEM_TTC,@NEXT_ITEM_HT,@NEXT_ITEM_TTC,@CHAUFFEURS_HT,@CHAUFFEURS_TTC,@VEHICULES_LIVR_HT,@VEHICULES_LIVR_TTC,@COEFF_RETOUR,@PRINT_REMARQUE,@REMARQUE,@TVA);";

                    //Recuperation de la connection
                    if (_connectionString != null && _connectionString != "") // celle du parametre
                    {
                        // A non-empty argument first, the XML file otherwise.
                        Connect = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else // ou celle du fichier xml
                    {
                        string conn = ConnectManager.GetConnectionInXmlFile();
                        if (conn != null && conn != "")
                        {
                            Connect = ConnectManager.InitialiseConnection(conn, false, true);
                        }
                    }


                    // CREATION DE LA COMMAND A PERSONNALISER
                    MySqlCommand cmd = ConnectManager.CreateCommande(Connect, COMMAND);
                    // PERSONNALISATION COMMAND
                    cmd.Parameters.AddWithValue("@ID_ETAPE", null);
                    // Null is sent for the id column; the id handed back to the caller comes from
                    // GetLastInsertId afterwards.
                    cmd.Parameters["@ID_ETAPE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ID_MASTER_LOC", _value.IdMasterLoc);
                    cmd.Parameters["@ID_MASTER_LOC"].Direction = ParameterDirection.Input;
                    // Each list property is turned into one text value by ConvertiListIntToString,
                    // the form that RempliListIntFromString parses back when reading.
                    cmd.Parameters.AddWithValue("@ITEM_LIER_LIST", ConnectManager.ConvertiListIntToString(_value.ListIdItemALivrer));
                    cmd.Parameters["@ITEM_LIER_LIST"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ACC_LIER_LIST", ConnectManager.ConvertiListIntToString(_value.ListIdAccALivrer));
                    cmd.Parameters["@ACC_LIER_LIST"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@LIBELLE", _value.Libelle);
                    cmd.Parameters["@LIBELLE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ID_TYPE_ETAPE", _value.IdTypeEtape);
                    cmd.Parameters["@ID_TYPE_ETAPE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@CHAUFFEUR_LIST_ID", ConnectManager.ConvertiListIntToString(_value.ListIdChauffeur));
                    cmd.Parameters["@CHAUFFEUR_LIST_ID"].Direction = ParameterDirection.Input;
                    // Name lists use ConvertiListStringToString, paired with
                    // RempliListStringFromString on read.
                    cmd.Parameters.AddWithValue("@CHAUFFEUR_LIST_STR", ConnectManager.ConvertiListStringToString(_value.ListChauffeurs));
                    cmd.Parameters["@CHAUFFEUR_LIST_STR"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@VEHICULE_LIVR_LIST_ID", ConnectManager.ConvertiListIntToString(_value.ListIdVehicules));
                    cmd.Parameters["@VEHICULE_LIVR_LIST_ID"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@VEHICULE_LIVR_LIST_STR", ConnectManager.ConvertiListStringToString(_value.ListVehicules));
                    cmd.Parameters["@VEHICULE_LIVR_LIST_STR"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ID_GEOPOINT_DEPART", _value.IdGeopointDepart);
                    cmd.Parameters["@ID_GEOPOINT_DEPART"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ID_GEOPOINT_ARRIVEE", _value.IdGeopointArrivee);
                    cmd.Parameters["@ID_GEOPOINT_ARRIVEE"].Direction = ParameterDirection.Input;
                    // Dates are bound directly from the object's properties, with no conversion
                    // here.
                    cmd.Parameters.AddWithValue("@DATE_DEPART", _value.DateDepart);
                    cmd.Parameters["@DATE_DEPART"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@DATE_ARRIVEE", _value.DateArrivee);
                    cmd.Parameters["@DATE_ARRIVEE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@DISTANCE_METRE", _value.DistanceMetre);
                    cmd.Parameters["@DISTANCE_METRE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@DISTANCE_HEURE", _value.DistanceHeure);
                    cmd.Parameters["@DISTANCE_HEURE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@TARIF_FIXE_HT", _value.TarifFixe_HT);
                    cmd.Parameters["@TARIF_FIXE_HT"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@TARIF_FIXE_TTC", _value.TarifFixe_TTC);
                    cmd.Parameters["@TARIF_FIXE_TTC"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@FIRST_ITEM_HT", _value.TarifFirstItem_HT);
                    cmd.Parameters["@FIRST_ITEM_HT"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@FIRST_ITEM_TTC", _value.TarifFirstItem_TTC);
                    cmd.Parameters["@FIRST_ITEM_TTC"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@NEXT_ITEM_HT", _value.TarifItemSuivant_HT);
                    cmd.Parameters["@NEXT_ITEM_HT"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@NEXT_ITEM_TTC", _value.TarifItemSuivant_TTC);
                    cmd.Parameters["@NEXT_ITEM_TTC"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@CHAUFFEURS_HT", _value.TarifChauffeurs_HT);
                    cmd.Parameters["@CHAUFFEURS_HT"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@CHAUFFEURS_TTC", _value.TarifChauffeurs_TTC);
                    cmd.Parameters["@CHAUFFEURS_TTC"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@VEHICULES_LIVR_HT", _value.TarifVehiculesLivr_HT);
                    cmd.Parameters["@VEHICULES_LIVR_HT"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@VEHICULES_LIVR_TTC", _value.TarifVehiculesLivr_TTC);
                    cmd.Parameters["@VEHICULES_LIVR_TTC"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@COEFF_RETOUR", _value.CoefficiantTrajetRetour);
                    cmd.Parameters["@COEFF_RETOUR"].Direction = ParameterDirection.Input;
                    // Parameters are bound by name, so this binding order (TVA last) need not
                    // match the VALUES list, only the placeholder names must.
                    cmd.Parameters.AddWithValue("@PRINT_REMARQUE", _value.PrintRemarque);
                    cmd.Parameters["@PRINT_REMARQUE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@REMARQUE", _value.Remarque);
                    cmd.Parameters["@REMARQUE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@TVA", _value.TauxTva);
                    cmd.Parameters["@TVA"].Direction = ParameterDirection.Input;
                    

                    // execution du CommandSql
                    ConnectManager.CloseDataReader(ConnectManager.ExecuteSelectRequete(cmd));// fermeture du dr
                    // Must run on the same Connect before finally closes it, since the generated
                    // id is read back from that connection.
                    result = ConnectManager.GetLastInsertId(Connect, m_NomTableTravelEtape);
                }
                catch (Exception Ex)
                {
                    // Rethrown with the insert prefix after the connection is closed.
                    throw new Exception("Error Bdd insert TravelEtape : " + Ex.Message);
                }
                finally
                {
                    // peu importe l Erreur ou le resultat fermeture de la connexion
                    ConnectManager.FermeConnection(Connect);
                }
            }
            // The new id on success, 0 when _value was null.
            return result;
        }
        #endregion INSERT
        #region UPDATE
        /// <summary>
        /// Update 1 TravelEtape
        /// </summary>
        /// <param name="_value">objet TravelEtape</param>
        /// <param name="_connectionString">Chaine de connection a la BDD si null charge celle du fichier</param>
        /// <returns>toujours 0</returns>
        public static int UpdateTravelEtape(TravelEtape _value, string _connectionString)
        {
            // Never changed, so the return value says nothing about whether a row was updated.
            int result = 0;
            MySqlConnection Connect = null; //Connexion a la base de données

            // A null value or an IdEtape of 0 or below skips the update without opening a
            // connection.
            if (_value != null && _value.IdEtape > 0)
            {
                // Columns are named in SET, so their order here is free; ID_ETAPE appears only in
                // WHERE and is never rewritten.
                string COMMAND = " UPDATE `travel_etape`" +
                    "SET " +
                    "`ID_MASTER_LOC`= @ID_MASTER_LOC, " +
                    "`ITEM_LIER_LIST`= @ITEM_LIER_LIST," +
                    "`ACC_LIER_LIST`= @ACC_LIER_LIST," +
                    "`LIBELLE` = @LIBELLE," +
                    "`ID_TYPE_ETAPE` = @ID_TYPE_ETAPE," +
                    "`CHAUFFEUR_LIST_ID` = @CHAUFFEUR_LIST_ID," +
                    "`CHAUFFEUR_LIST_STR`= @CHAUFFEUR_LIST_STR," +
                    "`VEHICULE_LIVR_LIST_ID` = @VEHICULE_LIVR_LIST_ID," +
                    "`VEHICULE_LIVR_LIST_STR`= @VEHICULE_LIVR_LIST_STR," +
                    "`ID_GEOPOINT_DEPART`= @ID_GEOPOINT_DEPART," +
                    "`ID_GEOPOINT_ARRIVEE` = @ID_GEOPOINT_ARRIVEE," +
                    "`DATE_DEPART` = @DATE_DEPART," +
                    "`DATE_ARRIVEE` = @DATE_ARRIVEE," +
                    "`DISTANCE_METRE`= @DISTANCE_METRE," +
                    "`DISTANCE_HEURE` = @DISTANCE_HEURE," +
                    "`TARIF_FIXE_HT`= @TARIF_FIXE_HT," +
                    "`TARIF_FIXE_TTC`= @TARIF_FIXE_TTC," +
                    "`FIRST_ITEM_HT`= @FIRST_ITEM_HT," +
                    "`FIRST_ITEM_TTC`= @FIRST_ITEM_TTC," +
                    "`NEXT_ITEM_HT`= @NEXT_ITEM_HT," +
                    "`NEXT_ITEM_TTC`= @NEXT_ITEM_TTC," +
                    "`CHAUFFEURS_HT`= @CHAUFFEURS_HT," +
                    "`CHAUFFEURS_TTC`= @CHAUFFEURS_TTC," +
                    "`VEHICULES_LIVR_HT`= @VEHICULES_LIVR_HT," +
                    "`VEHICULES_LIVR_TTC` = @VEHICULES_LIVR_TTC," +
                    "`COEFF_RETOUR` = @COEFF_RETOUR," +
                    "`PRINT_REMARQUE`= @PRINT_REMARQUE," +
                    "`REMARQUE` = @REMARQUE," +
                    "`TVA` = @TVA " +
                    "WHERE `ID_ETAPE`= @ID_ETAPE";

                // The guard and SQL text are outside the try; only connecting and executing can
                // reach the finally block.
                try
                {
                    //Recuperation de la connection
                    if (_connectionString != null && _connectionString != "") // celle du parametre
                    {
                        Connect = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else // ou celle du fichier xml
                    {
                        string conn = ConnectManager.GetConnectionInXmlFile();
                        if (conn != null && conn != "")
                        {
                            Connect = ConnectManager.InitialiseConnection(conn, false, true);
                        }
                    }

                    // CREATION DE LA COMMAND A PERSONNALISER
                    MySqlCommand cmd = ConnectManager.CreateCommande(Connect, COMMAND);
                    // PERSONNALISATION COMMAND
                    cmd.Parameters.AddWithValue("@ID_ETAPE", _value.IdEtape);
                    // Feeds only the WHERE clause, selecting the single step to overwrite.
                    cmd.Parameters["@ID_ETAPE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ID_MASTER_LOC", _value.IdMasterLoc);
                    cmd.Parameters["@ID_MASTER_LOC"].Direction = ParameterDirection.Input;
                    // Lists are written back as text with the same converters InsertTravelEtape
                    // uses, so a step read, changed and updated keeps its list format.
                    cmd.Parameters.AddWithValue("@ITEM_LIER_LIST", ConnectManager.ConvertiListIntToString(_value.ListIdItemALivrer));
                    cmd.Parameters["@ITEM_LIER_LIST"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ACC_LIER_LIST", ConnectManager.ConvertiListIntToString(_value.ListIdAccALivrer));
                    cmd.Parameters["@ACC_LIER_LIST"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@LIBELLE", _value.Libelle);
                    cmd.Parameters["@LIBELLE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ID_TYPE_ETAPE", _value.IdTypeEtape);
                    cmd.Parameters["@ID_TYPE_ETAPE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@CHAUFFEUR_LIST_ID", ConnectManager.ConvertiListIntToString(_value.ListIdChauffeur));
                    cmd.Parameters["@CHAUFFEUR_LIST_ID"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@CHAUFFEUR_LIST_STR", ConnectManager.ConvertiListStringToString(_value.ListChauffeurs));
                    cmd.Parameters["@CHAUFFEUR_LIST_STR"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@VEHICULE_LIVR_LIST_ID", ConnectManager.ConvertiListIntToString(_value.ListIdVehicules));
                    cmd.Parameters["@VEHICULE_LIVR_LIST_ID"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@VEHICULE_LIVR_LIST_STR", ConnectManager.ConvertiListStringToString(_value.ListVehicules));
                    cmd.Parameters["@VEHICULE_LIVR_LIST_STR"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ID_GEOPOINT_DEPART", _value.IdGeopointDepart);
                    cmd.Parameters["@ID_GEOPOINT_DEPART"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ID_GEOPOINT_ARRIVEE", _value.IdGeopointArrivee);
                    cmd.Parameters["@ID_GEOPOINT_ARRIVEE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@DATE_DEPART", _value.DateDepart);
                    cmd.Parameters["@DATE_DEPART"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@DATE_ARRIVEE", _value.DateArrivee);
                    cmd.Parameters["@DATE_ARRIVEE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@DISTANCE_METRE", _value.DistanceMetre);
                    cmd.Parameters["@DISTANCE_METRE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@DISTANCE_HEURE", _value.DistanceHeure);
                    cmd.Parameters["@DISTANCE_HEURE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@TARIF_FIXE_HT", _value.TarifFixe_HT);
                    cmd.Parameters["@TARIF_FIXE_HT"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@TARIF_FIXE_TTC", _value.TarifFixe_TTC);
                    cmd.Parameters["@TARIF_FIXE_TTC"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@FIRST_ITEM_HT", _value.TarifFirstItem_HT);
                    cmd.Parameters["@FIRST_ITEM_HT"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@FIRST_ITEM_TTC", _value.TarifFirstItem_TTC);
                    cmd.Parameters["@FIRST_ITEM_TTC"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@NEXT_ITEM_HT", _value.TarifItemSuivant_HT);
                    cmd.Parameters["@NEXT_ITEM_HT"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@NEXT_ITEM_TTC", _value.TarifItemSuivant_TTC);
                    cmd.Parameters["@NEXT_ITEM_TTC"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@CHAUFFEURS_HT", _value.TarifChauffeurs_HT);
                    cmd.Parameters["@CHAUFFEURS_HT"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@CHAUFFEURS_TTC", _value.TarifChauffeurs_TTC);
                    cmd.Parameters["@CHAUFFEURS_TTC"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@VEHICULES_LIVR_HT", _value.TarifVehiculesLivr_HT);
                    cmd.Parameters["@VEHICULES_LIVR_HT"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@VEHICULES_LIVR_TTC", _value.TarifVehiculesLivr_TTC);
                    cmd.Parameters["@VEHICULES_LIVR_TTC"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@COEFF_RETOUR", _value.CoefficiantTrajetRetour);
                    cmd.Parameters["@COEFF_RETOUR"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@PRINT_REMARQUE", _value.PrintRemarque);
                    cmd.Parameters["@PRINT_REMARQUE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@REMARQUE", _value.Remarque);
                    cmd.Parameters["@REMARQUE"].Direction = ParameterDirection.Input;
                    // Every column is overwritten from _value, so any property left at its default
                    // replaces the stored value.
                    cmd.Parameters.AddWithValue("@TVA", _value.TauxTva);
                    cmd.Parameters["@TVA"].Direction = ParameterDirection.Input;
                    
                    // execution du CommandSql
                    ConnectManager.CloseDataReader(ConnectManager.ExecuteSelectRequete(cmd));
                    // fermeture du dr
                }
                catch (Exception Ex)
                {
                    // Rethrown with the update prefix after the connection is closed.
                    throw new Exception("Error Bdd update TravelEtape : " + Ex.Message);
                }
                finally
                {
                    // peu importe l Erreur ou le resultat fermeture de la connexion
                    ConnectManager.FermeConnection(Connect);
                }
            }
            // 0 in every case that returns normally.
            return result;
        }
        #endregion UPDATE
        #region DELETE
        /// <summary>
        /// DELETE TravelEtape by id
        /// </summary>
        /// <param name="_idEtape">idEtape</param>
        /// <param name="_connectionString">Chaine de connection a la BDD si null charge celle du fichier</param>
        /// <returns>toujours 0</returns>
        public static int DeleteTravelEtapeByIdEtape(int _idEtape, string _connectionString)
        {
            // Always 0; removing an id that does not exist returns 0 too.
            int result = 0;
            // Ids of 0 or below return at once without touching the database.
            if (_idEtape > 0)
            {
                MySqlConnection Connect = null; //Connexion a la base de données

                // Deletes at most the one row with that key.
                string COMMAND = "DELETE FROM `travel_etape` WHERE `ID_ETAPE` = @ID_ETAPE ";
                try
                {
                    //Recuperation de la connection
                    if (_connectionString != null && _connectionString != "") // celle du parametre
                    {
                        Connect = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else // ou celle du fichier xml
                    {
                        string conn = ConnectManager.GetConnectionInXmlFile();
                        if (conn != null && conn != "")
                        {
                            Connect = ConnectManager.InitialiseConnection(conn, false, true);
                        }
                    }

                    // CREATION DE LA COMMAND A PERSONNALISER
                    MySqlCommand cmd = ConnectManager.CreateCommande(Connect, COMMAND);
                    // PERSONNALISATION COMMAND
                    cmd.Parameters.AddWithValue("@ID_ETAPE", _idEtape);
                    // The reader from the DELETE has no rows and is closed immediately.
                    cmd.Parameters["@ID_ETAPE"].Direction = ParameterDirection.Input;
                    // execution du CommandSql
                    ConnectManager.CloseDataReader(ConnectManager.ExecuteSelectRequete(cmd)); // fermeture du dr
                }
                catch (Exception Ex)
                {
                    // Rethrown with this prefix after finally has closed the connection.
                    throw new Exception("Error Bdd delete TravelEtape by id : " + Ex.Message);
                }
                finally
                {
                    // peu importe l Erreur ou le resultat fermeture de la connexion
                    ConnectManager.FermeConnection(Connect);
                }
            }
            // 0 whether or not a row was removed.
            return result;
        }

        /// <summary>
        /// DELETE TravelEtape by ID_MASTER_LOC
        /// </summary>
        /// <param name="_idMasterLoc">(int)ID_MASTER_LOC</param>
        /// <param name="_connectionString">Chaine de connection a la BDD si null charge celle du fichier</param>
        /// <returns>toujours 0</returns>
        public static int DeleteTravelEtapeByIdMasterLoc(int _idMasterLoc, string _connectionString)
        {
            // Always 0, however many rows the delete removes.
            int result = 0;
            // A value of 0 or below returns without opening a connection.
            if (_idMasterLoc > 0)
            {
                MySqlConnection Connect = null; //Connexion a la base de données

                // Unlike the delete by id, this can remove several rows: every step whose
                // ID_MASTER_LOC equals the argument.
                string COMMAND = "DELETE FROM `travel_etape` WHERE `ID_MASTER_LOC` = @ID_MASTER_LOC ";
                try
                {
                    //Recuperation de la connection
                    if (_connectionString != null && _connectionString != "") // celle du parametre
                    {
                        Connect = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else // ou celle du fichier xml
                    {
                        string conn = ConnectManager.GetConnectionInXmlFile();
                        if (conn != null && conn != "")
                        {
                            Connect = ConnectManager.InitialiseConnection(conn, false, true);
                        }
                    }

                    // CREATION DE LA COMMAND A PERSONNALISER
                    MySqlCommand cmd = ConnectManager.CreateCommande(Connect, COMMAND);
                    // PERSONNALISATION COMMAND
                    cmd.Parameters.AddWithValue("@ID_MASTER_LOC", _idMasterLoc);
                    // Bound as an input parameter, the same name the filtered query uses for this
                    // column.
                    cmd.Parameters["@ID_MASTER_LOC"].Direction = ParameterDirection.Input;
                    // execution du CommandSql
                    ConnectManager.CloseDataReader(ConnectManager.ExecuteSelectRequete(cmd)); // fermeture du dr
                }
                catch (Exception Ex)
                {
                    // Rethrown with this prefix after finally has closed the connection.
                    throw new Exception("Error Bdd delete TravelEtape by ID_MASTER_LOC : " + Ex.Message);
                }
                finally
                {
                    // peu importe l Erreur ou le resultat fermeture de la connexion
                    ConnectManager.FermeConnection(Connect);
                }
            }
            // 0 whether zero, one or many steps were deleted.
            return result;
        }
        #endregion DELETE
        #endregion CLASSE TRAVEL ETAPE
    }
}
