/*
 * Reads and writes rows of five MySQL tables: `master_tarification`, `forfait2018`,
 * `forfait2018_ligne`, `tarification2018` and `tarification2018_ligne`. Each method that reaches
 * the database opens its own connection, from the given string or else from
 * ConnectManager.GetConnectionInXmlFile, and builds one SQL statement with named parameters. It
 * runs that statement through ConnectManager.ExecuteSelectRequete, closes the reader inside the
 * try and closes the connection in finally. Reads pass the reader to a private CreateSingle or
 * CreateList mapper that fills CoreStd objects column by column, and filtered reads first build
 * their WHERE text with a GetSqlCondition helper. Inserts return the value of GetLastInsertId,
 * updates and deletes return 0, and nothing is shared between calls except the table name
 * constants.
 */
using System;
using galrarix.soltetia.CoreStd;
using MySql.Data.MySqlClient;

namespace galrarix.soltetia.DataStd
{
    /// <summary>
    /// Static class with no fields besides constants, so every call stands alone and no method
    /// depends on an earlier call having run; only the rows in the database link one call to the
    /// next. Parent and line tables are written by separate methods, and no delete here cascades to
    /// another table.
    /// </summary>
    public static class Tarification2018Data
    {
        #region Constantes
        /// <summary>
        /// Each name carries MySQL backtick quoting and is concatenated into the SQL as it stands.
        /// Inserts also pass it, quotes included, to GetLastInsertId. Renaming a table here changes
        /// every statement for that table at once.
        /// </summary>
        private const string m_NomTableMastertarification = "`master_tarification`";
        private const string m_NomTableForfait = "`forfait2018`";
        /// <summary>
        /// Rows of `forfait2018_ligne` are selected and deleted here by their ID_FORFAIT column,
        /// and rows of `tarification2018_ligne` by ID_TARIFICATION. That is how each line table is
        /// read and cleared per parent row.
        /// </summary>
        private const string m_NomTableLigneForfait = "`forfait2018_ligne`";
        private const string m_NomTableTarification = "`tarification2018`";
        private const string m_NomTableLigneTarification = "`tarification2018_ligne`";
        #endregion

        #region Gestion des MasterTarification
        #region GetList
        /// <summary>
        /// Returns every row of `master_tarification` as a list with only the id filled in. It
        /// never returns null: the list mapper always builds a list, which is empty when the table
        /// has no rows, and any failure is thrown.
        /// </summary>
        public static MasterTarificationList GetMasterTarificationList(string _connectionString)
        {
            MasterTarificationList listMasterTarification = null;
            MySqlConnection mySqlConnection = null;
            try
            {
                // No WHERE is added, so the whole table is read in one query with no paging; the
                // size of the result grows with the table.
                string sql = "SELECT * FROM " + m_NomTableMastertarification;
                sql += ";";
                // A non-empty _connectionString wins; otherwise the string read by
                // ConnectManager.GetConnectionInXmlFile is used. If both are null or empty,
                // mySqlConnection stays null and is passed on as null to CreateCommande and later
                // to FermeConnection. The same block opens every public method below.
                if (_connectionString != null && _connectionString != "")
                {
                    mySqlConnection = ConnectManager.InitialiseConnection(_connectionString, false, true);
                }
                else
                {
                    string strConnect = ConnectManager.GetConnectionInXmlFile();
                    if (strConnect != null && strConnect != "")
                    {
                        mySqlConnection = ConnectManager.InitialiseConnection(strConnect, false, true);
                    }
                }
                // The reader from ExecuteSelectRequete is handed straight to the list mapper,
                // which reads every row before the reader is closed on the next line.
                MySqlDataReader mySqlDataReader = ConnectManager.ExecuteSelectRequete(ConnectManager.CreateCommande(mySqlConnection, sql));
                listMasterTarification = CreateListMasterTarification(mySqlDataReader);
                // The reader is closed inside the try, before finally closes the connection. When
                // an exception is thrown earlier, this line is skipped and only FermeConnection
                // runs.
                ConnectManager.CloseDataReader(mySqlDataReader);
            }
            catch (Exception e)
            {
                // Any failure, whether in connecting, running the query or mapping, is rethrown as
                // a plain Exception whose message is this prefix plus the original message. The
                // original exception is not passed as InnerException, so its type and stack trace
                // stop here.
                throw new Exception("Error Bdd get mastertarification list : " + e.Message);
            }
            finally
            {
                // Runs on success and on failure, so FermeConnection is called exactly once per
                // call, even when the connection is still null.
                ConnectManager.FermeConnection(mySqlConnection);
            }
            return listMasterTarification;
        }
        /// <summary>
        /// Fetches the `master_tarification` row with this id, or null when none matches. Any int
        /// is accepted, including 0 or a negative value, which simply matches nothing unless such a
        /// row is stored.
        /// </summary>
        public static MasterTarification GetMasterTarificationByIdMaster(int _idMasterTarification, string _connectionString)
        {
            MySqlConnection mySqlConnection = null;
            string sql = "SELECT * FROM " + m_NomTableMastertarification;
            // The id is compared through a named parameter bound below, so its value never becomes
            // part of the SQL text.
            sql += " WHERE `ID_MASTER_TARIFICATION` = @ID_MASTER_TARIFICATION ";
            sql += ";";
            MasterTarification mastertarification = null;
            try
            {
                if (_connectionString != null && _connectionString != "")
                {
                    mySqlConnection = ConnectManager.InitialiseConnection(_connectionString, false, true);
                }
                else
                {
                    string strConnect = ConnectManager.GetConnectionInXmlFile();
                    if (strConnect != null && strConnect != "")
                    {
                        mySqlConnection = ConnectManager.InitialiseConnection(strConnect, false, true);
                    }
                }
                MySqlCommand cmdsql = ConnectManager.CreateCommande(mySqlConnection, sql);
                // AddWithValue infers the MySQL type from the .NET value. Setting Direction to
                // Input only restates the ADO.NET default for a query parameter; the same two-line
                // pattern is used for every parameter in this class.
                cmdsql.Parameters.AddWithValue("@ID_MASTER_TARIFICATION", _idMasterTarification);
                cmdsql.Parameters["@ID_MASTER_TARIFICATION"].Direction = System.Data.ParameterDirection.Input;
                MySqlDataReader mySqlDataReader2 = ConnectManager.ExecuteSelectRequete(cmdsql);
                // If several rows matched, CreateSingleMasterTarification would keep only the last
                // one read.
                mastertarification = CreateSingleMasterTarification(mySqlDataReader2);
                ConnectManager.CloseDataReader(mySqlDataReader2);
            }
            catch (Exception e)
            {
                throw new Exception("Error Bdd select master tarification : " + e.Message);
            }
            finally
            {
                ConnectManager.FermeConnection(mySqlConnection);
            }
            return mastertarification;
        }
        /// <summary>
        /// Turns a reader into at most one MasterTarification, reading only ID_MASTER_TARIFICATION.
        /// Each row replaces the previous object, so rows with ids 4 then 9 give an object with id
        /// 9. No rows, or a null reader, give null.
        /// </summary>
        private static MasterTarification CreateSingleMasterTarification(MySqlDataReader _dr)
        {
            MasterTarification singleMasterTarification = null;
            try
            {
                if (_dr != null)
                {
                    // Read is called until it returns false, so the reader is fully consumed and
                    // the caller can only close it afterwards.
                    while (_dr.Read())
                    {
                        singleMasterTarification = new MasterTarification();
                        singleMasterTarification.IdMasterTarification = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_MASTER_TARIFICATION");
                    }
                }
            }
            catch (Exception e)
            {
                throw new Exception("Error Bdd create single -> master tarification " + e.Message);
            }
            return singleMasterTarification;
        }
        /// <summary>
        /// Like CreateSingleMasterTarification, but it appends a new object for each row in reader
        /// order. The list is created before the try, so a null reader or an empty result gives an
        /// empty list rather than null.
        /// </summary>
        private static MasterTarificationList CreateListMasterTarification(MySqlDataReader _dr)
        {
            MasterTarificationList listMasterTarification = new MasterTarificationList();
            MasterTarification singleMasterTarification = null;
            try
            {
                if (_dr != null)
                {
                    while (_dr.Read())
                    {
                        singleMasterTarification = new MasterTarification();
                        singleMasterTarification.IdMasterTarification = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_MASTER_TARIFICATION");

                        listMasterTarification.Add(singleMasterTarification);
                    }
                }
            }
            catch (Exception e)
            {
                throw new Exception("Error Bdd create single->forfait " + e.Message);
            }
            return listMasterTarification;
        }
        #endregion
        #region Insert
        /// <summary>
        /// Adds a row to `master_tarification` and returns the id reported by GetLastInsertId.
        /// _value only has to be non-null, because none of its properties are written. A null
        /// _value returns 0 without opening a connection.
        /// </summary>
        public static int InsertMasterTarification(MasterTarification _value, string _connectionString)
        {
            int retour = 0;
            MySqlConnection mySqlConnection = null;

            if (_value != null)
            {
                // An INSERT without a column list needs one value per table column, in table
                // order. This single placeholder therefore fits only a table with exactly one
                // column, and a new column in the table would make this statement fail until the
                // VALUES list grows to match.
                string sql = " INSERT INTO " + m_NomTableMastertarification + " VALUES (@ID_MASTER_TARIFICATION) ";
                try
                {
                    if (_connectionString != null && _connectionString != "")
                    {
                        mySqlConnection = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        string strConnect = ConnectManager.GetConnectionInXmlFile();
                        if (strConnect != null && strConnect != "")
                        {
                            mySqlConnection = ConnectManager.InitialiseConnection(strConnect, false, true);
                        }
                    }
                    MySqlCommand cmdsql = ConnectManager.CreateCommande(mySqlConnection, sql);
                    // The id is sent as null rather than read from _value, so any
                    // IdMasterTarification set on the object is ignored. The caller learns the id
                    // through the return value.
                    cmdsql.Parameters.AddWithValue("@ID_MASTER_TARIFICATION", null);
                    cmdsql.Parameters["@ID_MASTER_TARIFICATION"].Direction = System.Data.ParameterDirection.Input;
                    // The INSERT goes through the same ExecuteSelectRequete path as the SELECTs.
                    // The reader it returns has no result rows and is closed at once without being
                    // read.
                    MySqlDataReader mySqlDataReader = ConnectManager.ExecuteSelectRequete(cmdsql);

                    ConnectManager.CloseDataReader(mySqlDataReader);
                    // GetLastInsertId receives the still-open connection that ran the INSERT, so
                    // this call must stay before FermeConnection in finally. Its result is the
                    // only non-zero value this method can return.
                    retour = ConnectManager.GetLastInsertId(mySqlConnection, m_NomTableMastertarification);
                }
                catch (Exception e)
                {
                    // This prefix is the same text InsertForfait uses, so the message alone does
                    // not tell which of the two inserts failed.
                    throw new Exception("Error Bdd insert forfait : " + e.Message);
                }
                finally
                {
                    ConnectManager.FermeConnection(mySqlConnection);
                }
            }
            else
            {
                // This early return and the final return both give 0. A caller can therefore tell
                // a skipped insert apart only by a non-zero id on success.
                return retour;
            }
            return retour;
        }
        #endregion
        #region Update
        /// <summary>
        /// Takes a value and a connection string but opens no connection, runs no SQL and returns 0
        /// for any input, null included.
        /// </summary>
        public static int UpdateMasterTarification(MasterTarification _value, string _connectionString)
        {
            int retour = 0;
            // aucun traitement
            return retour;

        }
        #endregion
        #region Delete

        /// <summary>
        /// Deletes the `master_tarification` row with this id and returns 0 whether or not a row
        /// matched. The result therefore tells the caller nothing about what was removed.
        /// </summary>
        public static int DeleteMasterTarification(int _id, string _connectionString)
        {
            int retour = 0;
            // Ids of 0 or below skip the database entirely: calls with 0 or -3 return 0 without
            // opening a connection. Rows of `tarification2018` whose ID_MASTER_TARIFICATION equals
            // the id are not touched here.
            if (_id > 0)
            {
                MySqlConnection mySqlConnection = null;
                string sql = "DELETE FROM " + m_NomTableMastertarification;
                sql += " WHERE `ID_MASTER_TARIFICATION` = @ID_MASTER_TARIFICATION ";

                try
                {
                    if (_connectionString != null && _connectionString != "")
                    {
                        mySqlConnection = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        string strConnect = ConnectManager.GetConnectionInXmlFile();
                        if (strConnect != null && strConnect != "")
                        {
                            mySqlConnection = ConnectManager.InitialiseConnection(strConnect, false, true);
                        }
                    }
                    MySqlCommand cmdsql = ConnectManager.CreateCommande(mySqlConnection, sql);
                    cmdsql.Parameters.AddWithValue("@ID_MASTER_TARIFICATION", _id);
                    cmdsql.Parameters["@ID_MASTER_TARIFICATION"].Direction = System.Data.ParameterDirection.Input;
                    // The DELETE runs through ExecuteSelectRequete like every other statement. Its
                    // reader is closed unread and the number of affected rows is never looked at.
                    MySqlDataReader mySqlDataReader = ConnectManager.ExecuteSelectRequete(cmdsql);
                    ConnectManager.CloseDataReader(mySqlDataReader);
                }
                catch (Exception e)
                {
                    throw new Exception("Error Bdd delete master tarification : " + e.Message);
                }
                finally
                {
                    ConnectManager.FermeConnection(mySqlConnection);
                }
            }
            return retour;
        }
        #endregion
        #endregion

        #region Gestion des forfaits2018
        #region GetList
        /// <summary>
        /// Fetches one `forfait2018` row by ID_FORFAIT through CreateSingleForfait and returns null
        /// when nothing matches. The row's lines are not loaded; GetListLigneForfaitByIdForfait
        /// reads those with a separate query.
        /// </summary>
        public static Forfait2018 GetForfaitById(int _idForfait, string _connectionString)
        {
            MySqlConnection mySqlConnection = null;
            string sql = "SELECT * FROM " + m_NomTableForfait;
            sql += " WHERE `ID_FORFAIT` = @ID_FORFAIT ";
            sql += ";";
            Forfait2018 forfait = null;
            try
            {
                if (_connectionString != null && _connectionString != "")
                {
                    mySqlConnection = ConnectManager.InitialiseConnection(_connectionString, false, true);
                }
                else
                {
                    string strConnect = ConnectManager.GetConnectionInXmlFile();
                    if (strConnect != null && strConnect != "")
                    {
                        mySqlConnection = ConnectManager.InitialiseConnection(strConnect, false, true);
                    }
                }
                MySqlCommand cmdsql = ConnectManager.CreateCommande(mySqlConnection, sql);
                cmdsql.Parameters.AddWithValue("@ID_FORFAIT", _idForfait);
                cmdsql.Parameters["@ID_FORFAIT"].Direction = System.Data.ParameterDirection.Input;
                MySqlDataReader mySqlDataReader2 = ConnectManager.ExecuteSelectRequete(cmdsql);
                // With no matching row the mapper returns null, and that null goes back to the
                // caller unchanged.
                forfait = CreateSingleForfait(mySqlDataReader2);
                ConnectManager.CloseDataReader(mySqlDataReader2);
            }
            catch (Exception e)
            {
                throw new Exception("Error Bdd select forfait : " + e.Message);
            }
            finally
            {
                ConnectManager.FermeConnection(mySqlConnection);
            }
            return forfait;
        }
        /// <summary>
        /// Returns the `forfait2018` rows that pass the restrictions switched on in _filtre. A null
        /// _filtre returns null without opening a connection. A filter with no restriction switched
        /// on produces no WHERE text, so the whole table comes back.
        /// </summary>
        public static Forfait2018List GetForfaitListByFiltre(Forfait2018Filtre _filtre, string _connectionString)
        {
            Forfait2018List listForfait = null;
            if (_filtre != null)
            {
                MySqlConnection mySqlConnection = null;
                try
                {
                    string sql = "SELECT * FROM " + m_NomTableForfait;
                    // GetSqlConditionForfait writes only the fragments for active restrictions.
                    // The parameter names inside those fragments must match the names bound below,
                    // or MySQL receives an unbound placeholder.
                    sql += GetSqlConditionForfait(_filtre);
                    sql += ";";
                    if (_connectionString != null && _connectionString != "")
                    {
                        mySqlConnection = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        string strConnect = ConnectManager.GetConnectionInXmlFile();
                        if (strConnect != null && strConnect != "")
                        {
                            mySqlConnection = ConnectManager.InitialiseConnection(strConnect, false, true);
                        }
                    }
                    MySqlCommand cmdsql = ConnectManager.CreateCommande(mySqlConnection, sql);
                    // Both parameters are bound on every call, even when their fragment was left
                    // out, and only fragments present in the SQL read them. For example, a filter
                    // restricting TypeForfait alone still binds @ID_FORFAIT to _filtre.IdForfait,
                    // but the query compares TYPE_FORFAIT only.
                    cmdsql.Parameters.AddWithValue("@ID_FORFAIT", _filtre.IdForfait);
                    cmdsql.Parameters["@ID_FORFAIT"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@TYPE_FORFAIT", _filtre.TypeForfait);
                    cmdsql.Parameters["@TYPE_FORFAIT"].Direction = System.Data.ParameterDirection.Input;
                    MySqlDataReader mySqlDataReader2 = ConnectManager.ExecuteSelectRequete(cmdsql);
                    listForfait = CreateListForfait(mySqlDataReader2);
                    ConnectManager.CloseDataReader(mySqlDataReader2);
                }
                catch (Exception e)
                {
                    throw new Exception("Error Bdd get forfait by filtre : " + e.Message);
                }
                finally
                {
                    ConnectManager.FermeConnection(mySqlConnection);
                }
            }
            return listForfait;
        }
        /// <summary>
        /// Builds the WHERE part from _filtre's HasRestriction checks, ID_FORFAIT first and
        /// TYPE_FORFAIT second. Each fragment is passed to ConnectManager.WHERE_AND_Condition with
        /// the same StringBuilder. _filtre must be non-null, which GetForfaitListByFiltre checks
        /// before calling.
        /// </summary>
        private static string GetSqlConditionForfait(Forfait2018Filtre _filtre)
        {
            System.Text.StringBuilder result = new System.Text.StringBuilder();
            if (_filtre.HasRestrictionByIdForfait())
            {
                // Each fragment starts with a space and names a parameter. A new restriction needs
                // a fragment here and a matching AddWithValue in GetForfaitListByFiltre.
                ConnectManager.WHERE_AND_Condition(result, " `ID_FORFAIT` = @ID_FORFAIT");
            }
            if (_filtre.HasRestrictionByTypeForfait())
            {
                ConnectManager.WHERE_AND_Condition(result, " `TYPE_FORFAIT` = @TYPE_FORFAIT");
            }
            // When no restriction is active the builder was never written to, so an empty string
            // comes back and the caller's query has no WHERE.
            return result.ToString();
        }
        /// <summary>
        /// Maps at most one `forfait2018` row; each row read overwrites the previous object, so the
        /// last one wins. No rows, or a null reader, give null. Columns are fetched by name, so
        /// their order in the table does not matter here, unlike in InsertForfait.
        /// </summary>
        private static Forfait2018 CreateSingleForfait(MySqlDataReader _dr)
        {
            Forfait2018 singleForfait = null;
            try
            {
                if (_dr != null)
                {
                    while (_dr.Read())
                    {
                        singleForfait = new Forfait2018();
                        singleForfait.IdForfait = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_FORFAIT");
                        singleForfait.LibelleForfait = ConnectManager.GetSafeStringNullValue(_dr, "LIBELLE");
                        singleForfait.DescriptifForfait = ConnectManager.GetSafeStringNullValue(_dr, "DESCRIPTIF");
                        // TYPE_FORFAIT goes through the short helper while the id uses the integer
                        // one. The helper chosen for a column has to fit the type of the property
                        // it fills.
                        singleForfait.TypeForfait = ConnectManager.GetSafeShortNullValue(_dr, "TYPE_FORFAIT");
                        singleForfait.TotalForfaitHT = ConnectManager.GetSafeDecimalNullValue(_dr, "TOTAL_HT");
                        singleForfait.TotalForfaitTTC = ConnectManager.GetSafeDecimalNullValue(_dr, "TOTAL_TTC");
                    }
                }
            }
            catch (Exception e)
            {
                throw new Exception("Error Bdd create single -> forfait " + e.Message);
            }
            return singleForfait;
        }
        /// <summary>
        /// Uses the same six columns as CreateSingleForfait and appends one Forfait2018 per row in
        /// reader order. A null reader or an empty result gives an empty list, never null. A column
        /// change in one mapper has to be repeated in the other.
        /// </summary>
        private static Forfait2018List CreateListForfait(MySqlDataReader _dr)
        {
            Forfait2018List listForfait = new Forfait2018List();
            Forfait2018 singleForfait = null;
            try
            {
                if (_dr != null)
                {
                    while (_dr.Read())
                    {
                        singleForfait = new Forfait2018();
                        singleForfait.IdForfait = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_FORFAIT");
                        singleForfait.LibelleForfait = ConnectManager.GetSafeStringNullValue(_dr, "LIBELLE");
                        singleForfait.DescriptifForfait = ConnectManager.GetSafeStringNullValue(_dr, "DESCRIPTIF");
                        singleForfait.TypeForfait = ConnectManager.GetSafeShortNullValue(_dr, "TYPE_FORFAIT");
                        singleForfait.TotalForfaitHT = ConnectManager.GetSafeDecimalNullValue(_dr, "TOTAL_HT");
                        singleForfait.TotalForfaitTTC = ConnectManager.GetSafeDecimalNullValue(_dr, "TOTAL_TTC");
                        listForfait.Add(singleForfait);
                    }
                }
            }
            catch (Exception e)
            {
                throw new Exception("Error Bdd create single->forfait " + e.Message);
            }
            return listForfait;
        }
        #endregion
        #region Insert
        /// <summary>
        /// Adds a `forfait2018` row built from _value and returns the id reported by
        /// GetLastInsertId. A null _value returns 0 without a connection. _value.IdForfait is
        /// ignored because the id slot is always sent as null.
        /// </summary>
        public static int InsertForfait(Forfait2018 _value, string _connectionString)
        {
            int retour = 0;
            MySqlConnection mySqlConnection = null;

            if (_value != null)
            {
                // With no column list, these six placeholders must line up with the table's
                // columns in order. Parameters below are matched by name, so their binding order
                // is free, but the placeholder order in this string decides which value lands in
                // which column.
                string sql = " INSERT INTO " + m_NomTableForfait + " VALUES (@ID_FORFAIT,@LIBELLE,@DESCRIPTIF,@TYPE_FORFAIT,@TOTAL_HT,@TOTAL_TTC) ";
                try
                {
                    if (_connectionString != null && _connectionString != "")
                    {
                        mySqlConnection = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        string strConnect = ConnectManager.GetConnectionInXmlFile();
                        if (strConnect != null && strConnect != "")
                        {
                            mySqlConnection = ConnectManager.InitialiseConnection(strConnect, false, true);
                        }
                    }
                    MySqlCommand cmdsql = ConnectManager.CreateCommande(mySqlConnection, sql);
                    // Null is sent for the id instead of _value.IdForfait, so the key of the new
                    // row never comes from the object.
                    cmdsql.Parameters.AddWithValue("@ID_FORFAIT", null);
                    cmdsql.Parameters["@ID_FORFAIT"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@LIBELLE", _value.LibelleForfait);
                    cmdsql.Parameters["@LIBELLE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@DESCRIPTIF", _value.DescriptifForfait);
                    cmdsql.Parameters["@DESCRIPTIF"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@TYPE_FORFAIT", _value.TypeForfait);
                    cmdsql.Parameters["@TYPE_FORFAIT"].Direction = System.Data.ParameterDirection.Input;
                    // TOTAL_HT and TOTAL_TTC are stored as the object holds them. This method
                    // neither computes one from the other nor sums the package's lines.
                    cmdsql.Parameters.AddWithValue("@TOTAL_HT", _value.TotalForfaitHT);
                    cmdsql.Parameters["@TOTAL_HT"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@TOTAL_TTC", _value.TotalForfaitTTC);
                    cmdsql.Parameters["@TOTAL_TTC"].Direction = System.Data.ParameterDirection.Input;
                    MySqlDataReader mySqlDataReader = ConnectManager.ExecuteSelectRequete(cmdsql);

                    ConnectManager.CloseDataReader(mySqlDataReader);
                    // Called on the open connection that ran the INSERT, with the quoted table
                    // name, before finally closes that connection.
                    retour = ConnectManager.GetLastInsertId(mySqlConnection, m_NomTableForfait);
                }
                catch (Exception e)
                {
                    throw new Exception("Error Bdd insert forfait : " + e.Message);
                }
                finally
                {
                    ConnectManager.FermeConnection(mySqlConnection);
                }
            }
            else
            {
                return retour;
            }
            return retour;
        }
        #endregion
        #region Update
        /// <summary>
        /// Overwrites five columns of the `forfait2018` row whose ID_FORFAIT equals
        /// _value.IdForfait and always returns 0. A null _value, or an id of 0 or below, does
        /// nothing and opens no connection.
        /// </summary>
        public static int UpdateForfait(Forfait2018 _value, string _connectionString)
        {
            int retour = 0;
            MySqlConnection mySqlConnection = null;
            if (_value != null && _value.IdForfait > 0)
            {
                string sql = " UPDATE " + m_NomTableForfait;
                // ID_FORFAIT appears only in the WHERE, so an update never changes a package's
                // key. Every other listed column takes the object's current value, so a property
                // left at its default overwrites what was stored.
                sql += "SET `LIBELLE` = @LIBELLE,`DESCRIPTIF` = @DESCRIPTIF,`TYPE_FORFAIT` = @TYPE_FORFAIT,";
                sql += "`TOTAL_HT` = @TOTAL_HT,`TOTAL_TTC` = @TOTAL_TTC";
                sql += " WHERE `ID_FORFAIT` = @ID_FORFAIT";
                try
                {
                    if (_connectionString != null && _connectionString != "")
                    {
                        mySqlConnection = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        string strConnect = ConnectManager.GetConnectionInXmlFile();
                        if (strConnect != null && strConnect != "")
                        {
                            mySqlConnection = ConnectManager.InitialiseConnection(strConnect, false, true);
                        }
                    }
                    MySqlCommand cmdsql = ConnectManager.CreateCommande(mySqlConnection, sql);
                    cmdsql.Parameters.AddWithValue("@ID_FORFAIT", _value.IdForfait);
                    cmdsql.Parameters["@ID_FORFAIT"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@LIBELLE", _value.LibelleForfait);
                    cmdsql.Parameters["@LIBELLE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@DESCRIPTIF", _value.DescriptifForfait);
                    cmdsql.Parameters["@DESCRIPTIF"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@TYPE_FORFAIT", _value.TypeForfait);
                    cmdsql.Parameters["@TYPE_FORFAIT"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@TOTAL_HT", _value.TotalForfaitHT);
                    cmdsql.Parameters["@TOTAL_HT"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@TOTAL_TTC", _value.TotalForfaitTTC);
                    cmdsql.Parameters["@TOTAL_TTC"].Direction = System.Data.ParameterDirection.Input;
                    // When no row has that id the UPDATE changes nothing and raises no error here,
                    // since the affected row count is not read.
                    MySqlDataReader mySqlDataReader = ConnectManager.ExecuteSelectRequete(cmdsql);
                    ConnectManager.CloseDataReader(mySqlDataReader);
                }
                catch (Exception e)
                {
                    throw new Exception("Error Bdd update forfait : " + e.Message);
                }
                finally
                {
                    ConnectManager.FermeConnection(mySqlConnection);
                }
            }
            return retour;

        }
        #endregion
        #region Delete

        /// <summary>
        /// Deletes the `forfait2018` row with this id when _id is above 0 and always returns 0. Its
        /// rows in `forfait2018_ligne` stay as they are unless the caller also calls
        /// DeleteLigneForfaitByIdForfait.
        /// </summary>
        public static int DeleteForfait(int _id, string _connectionString)
        {
            int retour = 0;
            if (_id > 0)
            {
                MySqlConnection mySqlConnection = null;
                string sql = "DELETE FROM " + m_NomTableForfait + " WHERE `ID_FORFAIT` = @ID_FORFAIT ";

                try
                {
                    if (_connectionString != null && _connectionString != "")
                    {
                        mySqlConnection = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        string strConnect = ConnectManager.GetConnectionInXmlFile();
                        if (strConnect != null && strConnect != "")
                        {
                            mySqlConnection = ConnectManager.InitialiseConnection(strConnect, false, true);
                        }
                    }
                    MySqlCommand cmdsql = ConnectManager.CreateCommande(mySqlConnection, sql);
                    cmdsql.Parameters.AddWithValue("@ID_FORFAIT", _id);
                    cmdsql.Parameters["@ID_FORFAIT"].Direction = System.Data.ParameterDirection.Input;
                    MySqlDataReader mySqlDataReader = ConnectManager.ExecuteSelectRequete(cmdsql);
                    ConnectManager.CloseDataReader(mySqlDataReader);
                }
                catch (Exception e)
                {
                    throw new Exception("Error Bdd delete forfait : " + e.Message);
                }
                finally
                {
                    ConnectManager.FermeConnection(mySqlConnection);
                }
            }
            return retour;
        }
        #endregion
        #endregion

        #region Gestion des LignesForfaits2018
        #region GetList
        /// <summary>
        /// Fetches one `forfait2018_ligne` row by ID_LIGNE through CreateSingleForfaitLigne and
        /// returns null when nothing matches.
        /// </summary>
        public static Forfait2018Ligne GetLigneForfaitById(int _idLigne, string _connectionString)
        {
            MySqlConnection mySqlConnection = null;
            string sql = "SELECT * FROM " + m_NomTableLigneForfait;
            sql += " WHERE `ID_LIGNE` = @ID_LIGNE";
            sql += ";";
            Forfait2018Ligne ligneForfait = null;
            try
            {
                if (_connectionString != null && _connectionString != "")
                {
                    mySqlConnection = ConnectManager.InitialiseConnection(_connectionString, false, true);
                }
                else
                {
                    string strConnect = ConnectManager.GetConnectionInXmlFile();
                    if (strConnect != null && strConnect != "")
                    {
                        mySqlConnection = ConnectManager.InitialiseConnection(strConnect, false, true);
                    }
                }
                MySqlCommand cmdsql = ConnectManager.CreateCommande(mySqlConnection, sql);
                cmdsql.Parameters.AddWithValue("@ID_LIGNE", _idLigne);
                cmdsql.Parameters["@ID_LIGNE"].Direction = System.Data.ParameterDirection.Input;
                MySqlDataReader mySqlDataReader2 = ConnectManager.ExecuteSelectRequete(cmdsql);
                ligneForfait = CreateSingleForfaitLigne(mySqlDataReader2);
                ConnectManager.CloseDataReader(mySqlDataReader2);
            }
            catch (Exception e)
            {
                throw new Exception("Error Bdd select Ligne : " + e.Message);
            }
            finally
            {
                ConnectManager.FermeConnection(mySqlConnection);
            }
            return ligneForfait;
        }
        /// <summary>
        /// Returns every line whose ID_FORFAIT matches. The list mapper always builds a list, so an
        /// unknown id gives an empty list, not null. No ORDER BY is sent, so the row order is
        /// whatever MySQL returns; ORDRE is read into OrdreLigneSurForfait but not used for
        /// sorting.
        /// </summary>
        public static Forfait2018LigneList GetListLigneForfaitByIdForfait(int _idForfait, string _connectionString)
        {
            MySqlConnection mySqlConnection = null;
            string sql = "SELECT * FROM " + m_NomTableLigneForfait;
            sql += " WHERE `ID_FORFAIT` = @ID_FORFAIT ";
            sql += ";";
            Forfait2018LigneList ligneForfaitList = null;
            try
            {
                if (_connectionString != null && _connectionString != "")
                {
                    mySqlConnection = ConnectManager.InitialiseConnection(_connectionString, false, true);
                }
                else
                {
                    string strConnect = ConnectManager.GetConnectionInXmlFile();
                    if (strConnect != null && strConnect != "")
                    {
                        mySqlConnection = ConnectManager.InitialiseConnection(strConnect, false, true);
                    }
                }
                MySqlCommand cmdsql = ConnectManager.CreateCommande(mySqlConnection, sql);
                cmdsql.Parameters.AddWithValue("@ID_FORFAIT", _idForfait);
                cmdsql.Parameters["@ID_FORFAIT"].Direction = System.Data.ParameterDirection.Input;
                MySqlDataReader mySqlDataReader2 = ConnectManager.ExecuteSelectRequete(cmdsql);
                ligneForfaitList = CreateListForfaitLigne(mySqlDataReader2);
                ConnectManager.CloseDataReader(mySqlDataReader2);
            }
            catch (Exception e)
            {
                throw new Exception("Error Bdd select Ligne forfait  : " + e.Message);
            }
            finally
            {
                ConnectManager.FermeConnection(mySqlConnection);
            }
            return ligneForfaitList;
        }
        /// <summary>
        /// Returns `forfait2018_ligne` rows matching up to four restrictions, on ID_LIGNE,
        /// ID_FORFAIT, ID_ARTICLE_COMPTABLE and ID_EVT, combined by GetSqlConditionForfaitLigne. A
        /// null _filtre returns null without a connection. A filter with nothing active returns
        /// every line in the table.
        /// </summary>
        public static Forfait2018LigneList GetListLigneForfaitByFiltre(Forfait2018LigneFiltre _filtre, string _connectionString)
        {
            Forfait2018LigneList listForfait = null;
            if (_filtre != null)
            {
                MySqlConnection mySqlConnection = null;
                try
                {
                    string sql = "SELECT * FROM " + m_NomTableLigneForfait;
                    sql += GetSqlConditionForfaitLigne(_filtre);
                    sql += ";";
                    if (_connectionString != null && _connectionString != "")
                    {
                        mySqlConnection = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        string strConnect = ConnectManager.GetConnectionInXmlFile();
                        if (strConnect != null && strConnect != "")
                        {
                            mySqlConnection = ConnectManager.InitialiseConnection(strConnect, false, true);
                        }
                    }
                    MySqlCommand cmdsql = ConnectManager.CreateCommande(mySqlConnection, sql);
                    // All four parameters are bound on every call, and the SQL uses only those
                    // whose fragment was appended. For example, restricting IdForfait and
                    // IdEvenement produces two fragments, while @ID_LIGNE and
                    // @ID_ARTICLE_COMPTABLE stay bound but unread.
                    cmdsql.Parameters.AddWithValue("@ID_LIGNE", _filtre.IdLigne);
                    cmdsql.Parameters["@ID_LIGNE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_FORFAIT", _filtre.IdForfait);
                    cmdsql.Parameters["@ID_FORFAIT"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_ARTICLE_COMPTABLE", _filtre.IdArticleComptable);
                    cmdsql.Parameters["@ID_ARTICLE_COMPTABLE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_EVT", _filtre.IdEvenement);
                    cmdsql.Parameters["@ID_EVT"].Direction = System.Data.ParameterDirection.Input;

                    MySqlDataReader mySqlDataReader2 = ConnectManager.ExecuteSelectRequete(cmdsql);
                    listForfait = CreateListForfaitLigne(mySqlDataReader2);
                    ConnectManager.CloseDataReader(mySqlDataReader2);

                }
                catch (Exception e)
                {
                    throw new Exception("Error Bdd get ligne forfait by filtre : " + e.Message);
                }
                finally
                {
                    ConnectManager.FermeConnection(mySqlConnection);
                }
            }
            return listForfait;
        }
        /// <summary>
        /// Appends up to four fragments in a fixed order: ID_LIGNE, ID_FORFAIT,
        /// ID_ARTICLE_COMPTABLE, ID_EVT. Since the conditions are ANDed, the order changes only the
        /// SQL text, not which rows match. Returns an empty string when no restriction is active.
        /// </summary>
        private static string GetSqlConditionForfaitLigne(Forfait2018LigneFiltre _filtre)
        {
            System.Text.StringBuilder result = new System.Text.StringBuilder();
            if (_filtre.HasRestrictionByIdLigne())
            {
                ConnectManager.WHERE_AND_Condition(result, " `ID_LIGNE` = @ID_LIGNE");
            }

            if (_filtre.HasRestrictionByIdForfait())
            {
                ConnectManager.WHERE_AND_Condition(result, " `ID_FORFAIT` = @ID_FORFAIT");
            }

            if (_filtre.HasRestrictionByIdArticleComptable())
            {
                ConnectManager.WHERE_AND_Condition(result, " `ID_ARTICLE_COMPTABLE` = @ID_ARTICLE_COMPTABLE");
            }

            if (_filtre.HasRestrictionByIdEvenement())
            {
                ConnectManager.WHERE_AND_Condition(result, " `ID_EVT` = @ID_EVT");
            }
            return result.ToString();
        }
        /// <summary>
        /// Maps at most one `forfait2018_ligne` row, keeping the last row read, and gives null for
        /// no rows or a null reader. It reads fifteen columns by name. CreateListForfaitLigne
        /// repeats the same fifteen, so the two must change together.
        /// </summary>
        private static Forfait2018Ligne CreateSingleForfaitLigne(MySqlDataReader _dr)
        {
            Forfait2018Ligne singleForfaitLigne = null;
            try
            {
                if (_dr != null)
                {
                    while (_dr.Read())
                    {
                        singleForfaitLigne = new Forfait2018Ligne();
                        singleForfaitLigne.IdLigne = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_LIGNE");
                        singleForfaitLigne.IdForfait = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_FORFAIT");
                        singleForfaitLigne.LibelleLigne = ConnectManager.GetSafeStringNullValue(_dr, "LIBELLE_LIGNE");
                        singleForfaitLigne.IdArticleComptable = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_ARTICLE_COMPTABLE");
                        singleForfaitLigne.IdEvenement = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_EVT");
                        // MONTANT_UNITAIRE, QUANTITE, POURCENTAGE_REDUC and TAUX_TVA are read as
                        // decimals and stored as read. Nothing in this class multiplies or
                        // combines them into a total.
                        singleForfaitLigne.MontantUnitaire = ConnectManager.GetSafeDecimalNullValue(_dr, "MONTANT_UNITAIRE");
                        singleForfaitLigne.Quantite = ConnectManager.GetSafeDecimalNullValue(_dr, "QUANTITE");
                        singleForfaitLigne.PourcentageReduction = ConnectManager.GetSafeDecimalNullValue(_dr, "POURCENTAGE_REDUC");
                        singleForfaitLigne.TauxTva = ConnectManager.GetSafeDecimalNullValue(_dr, "TAUX_TVA");
                        // SENS_OP_COMPTABLE, TARIF_BASE_TYPE, TARIF_BASE_FREQUENCE, ORDRE and
                        // TYPE_LIGNE come through the short helper, so the properties receiving
                        // them must accept that type.
                        singleForfaitLigne.SensOpderationComptable = ConnectManager.GetSafeShortNullValue(_dr, "SENS_OP_COMPTABLE");
                        singleForfaitLigne.CodeComptable = ConnectManager.GetSafeStringNullValue(_dr, "CODE_COMPTABLE");
                        singleForfaitLigne.IdTarifBaseType = ConnectManager.GetSafeShortNullValue(_dr, "TARIF_BASE_TYPE");
                        singleForfaitLigne.IdTarifBaseFrequence = ConnectManager.GetSafeShortNullValue(_dr, "TARIF_BASE_FREQUENCE");
                        singleForfaitLigne.OrdreLigneSurForfait = ConnectManager.GetSafeShortNullValue(_dr, "ORDRE");
                        singleForfaitLigne.TypeLigne = ConnectManager.GetSafeShortNullValue(_dr, "TYPE_LIGNE");
                    }
                }
            }
            catch (Exception e)
            {
                throw new Exception("Error Bdd create single ligne forfait " + e.Message);
            }
            return singleForfaitLigne;
        }
        /// <summary>
        /// List counterpart of CreateSingleForfaitLigne, appending one Forfait2018Ligne per row in
        /// reader order. A null reader or an empty result gives an empty list.
        /// </summary>
        private static Forfait2018LigneList CreateListForfaitLigne(MySqlDataReader _dr)
        {
            Forfait2018LigneList listForfait = new Forfait2018LigneList();
            Forfait2018Ligne singleForfaitLigne = null;
            try
            {
                if (_dr != null)
                {
                    while (_dr.Read())
                    {
                        singleForfaitLigne = new Forfait2018Ligne();
                        singleForfaitLigne.IdLigne = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_LIGNE");
                        singleForfaitLigne.IdForfait = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_FORFAIT");
                        singleForfaitLigne.LibelleLigne = ConnectManager.GetSafeStringNullValue(_dr, "LIBELLE_LIGNE");
                        singleForfaitLigne.IdArticleComptable = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_ARTICLE_COMPTABLE");
                        singleForfaitLigne.IdEvenement = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_EVT");
                        singleForfaitLigne.MontantUnitaire = ConnectManager.GetSafeDecimalNullValue(_dr, "MONTANT_UNITAIRE");
                        singleForfaitLigne.Quantite = ConnectManager.GetSafeDecimalNullValue(_dr, "QUANTITE");
                        singleForfaitLigne.PourcentageReduction = ConnectManager.GetSafeDecimalNullValue(_dr, "POURCENTAGE_REDUC");
                        singleForfaitLigne.TauxTva = ConnectManager.GetSafeDecimalNullValue(_dr, "TAUX_TVA");
                        singleForfaitLigne.SensOpderationComptable = ConnectManager.GetSafeShortNullValue(_dr, "SENS_OP_COMPTABLE");
                        singleForfaitLigne.CodeComptable = ConnectManager.GetSafeStringNullValue(_dr, "CODE_COMPTABLE");
                        singleForfaitLigne.IdTarifBaseType = ConnectManager.GetSafeShortNullValue(_dr, "TARIF_BASE_TYPE");
                        singleForfaitLigne.IdTarifBaseFrequence = ConnectManager.GetSafeShortNullValue(_dr, "TARIF_BASE_FREQUENCE");
                        singleForfaitLigne.OrdreLigneSurForfait = ConnectManager.GetSafeShortNullValue(_dr, "ORDRE");
                        singleForfaitLigne.TypeLigne = ConnectManager.GetSafeShortNullValue(_dr, "TYPE_LIGNE");
                        listForfait.Add(singleForfaitLigne);
                    }
                }
            }
            catch (Exception e)
            {
                throw new Exception("Error Bdd create list ligne forfait " + e.Message);
            }
            return listForfait;
        }
        #endregion
        #region Insert
        /// <summary>
        /// Adds one `forfait2018_ligne` row from _value and returns the id reported by
        /// GetLastInsertId. It is the only insert in this class that opens a transaction.
        /// _value.IdLigne is not used, and a null _value returns 0 without a connection.
        /// </summary>
        public static int InsertLigneForfait(Forfait2018Ligne _value, string _connectionString)
        {
            int retour = 0;
            MySqlConnection mySqlConnection = null;
            // Declared outside the try so the catch can tell whether BeginTransaction was reached.
            // It stays null if the failure happened before that call.
            MySqlTransaction transaction = null;
            if (_value != null)
            {
                string sql = "INSERT INTO " + m_NomTableLigneForfait;
                // Fifteen placeholders and no column list, so they must follow the table's column
                // order. The parameters bound below are matched by name, but this string decides
                // which value goes into which column.
                sql += " VALUES (@ID_LIGNE,@ID_FORFAIT,@LIBELLE_LIGNE,@MONTANT_UNITAIRE,@QUANTITE,@POURCENTAGE_REDUC,@TAUX_TVA, ";
                sql += "@ID_EVT,@ID_ARTICLE_COMPTABLE, @CODE_COMPTABLE,@SENS_OP_COMPTABLE,@TARIF_BASE_TYPE,@TARIF_BASE_FREQUENCE, @ORDRE,@TYPE_LIGNE);";

                try
                {
                    if (_connectionString != null && _connectionString != "")
                    {
                        mySqlConnection = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        string strConnect = ConnectManager.GetConnectionInXmlFile();
                        if (strConnect != null && strConnect != "")
                        {
                            mySqlConnection = ConnectManager.InitialiseConnection(strConnect, false, true);
                        }
                    }
                    // Called on the connection chosen above. If neither connection string was
                    // usable, that reference is null, and this call throws a
                    // NullReferenceException, which the catch wraps like any other failure.
                    transaction = mySqlConnection.BeginTransaction();
                    MySqlCommand cmdsql = ConnectManager.CreateCommande(mySqlConnection, sql);
                    // The line id is sent as null, so _value.IdLigne never sets the key; the
                    // caller learns the new id only from the return value.
                    cmdsql.Parameters.AddWithValue("@ID_LIGNE", null);
                    cmdsql.Parameters["@ID_LIGNE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_FORFAIT", _value.IdForfait);
                    cmdsql.Parameters["@ID_FORFAIT"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@LIBELLE_LIGNE", _value.LibelleLigne);
                    cmdsql.Parameters["@LIBELLE_LIGNE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@MONTANT_UNITAIRE", _value.MontantUnitaire);
                    cmdsql.Parameters["@MONTANT_UNITAIRE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@QUANTITE", _value.Quantite);
                    cmdsql.Parameters["@QUANTITE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@POURCENTAGE_REDUC", _value.PourcentageReduction);
                    cmdsql.Parameters["@POURCENTAGE_REDUC"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@TAUX_TVA", _value.TauxTva);
                    cmdsql.Parameters["@TAUX_TVA"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_EVT", _value.IdEvenement);
                    cmdsql.Parameters["@ID_EVT"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_ARTICLE_COMPTABLE", _value.IdArticleComptable);
                    cmdsql.Parameters["@ID_ARTICLE_COMPTABLE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@CODE_COMPTABLE", _value.CodeComptable);
                    cmdsql.Parameters["@CODE_COMPTABLE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@SENS_OP_COMPTABLE", _value.SensOpderationComptable);
                    cmdsql.Parameters["@SENS_OP_COMPTABLE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@TARIF_BASE_TYPE", _value.IdTarifBaseType);
                    cmdsql.Parameters["@TARIF_BASE_TYPE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@TARIF_BASE_FREQUENCE", _value.IdTarifBaseFrequence);
                    cmdsql.Parameters["@TARIF_BASE_FREQUENCE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ORDRE", _value.OrdreLigneSurForfait);
                    cmdsql.Parameters["@ORDRE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@TYPE_LIGNE", _value.TypeLigne);
                    cmdsql.Parameters["@TYPE_LIGNE"].Direction = System.Data.ParameterDirection.Input;
                    MySqlDataReader mySqlDataReader = ConnectManager.ExecuteSelectRequete(cmdsql);

                    ConnectManager.CloseDataReader(mySqlDataReader);
                    // Commit comes before GetLastInsertId. If reading the id then fails, the row
                    // stays committed, and the catch still attempts a rollback on the finished
                    // transaction before rethrowing.
                    transaction.Commit();
                    retour = ConnectManager.GetLastInsertId(mySqlConnection, m_NomTableLigneForfait);
                }
                catch (Exception e)
                {
                    // A rollback is attempted only if BeginTransaction had returned a transaction.
                    // Any exception from Rollback itself is dropped, so the exception the caller
                    // sees always wraps the original failure.
                    if (transaction != null)
                    {
                        try
                        {
                            transaction.Rollback();
                        }
                        catch (Exception)
                        {
                        }
                    }
                    throw new Exception("Error Bdd insert forfait : " + e.Message);
                }
                finally
                {
                    ConnectManager.FermeConnection(mySqlConnection);
                }
            }
            else
            {
                return retour;
            }
            return retour;
        }
        #endregion
        #region Update
        /// <summary>
        /// Rewrites every column except ID_LIGNE of the `forfait2018_ligne` row whose ID_LIGNE
        /// equals _value.IdLigne, and always returns 0. A null _value, or an IdLigne of 0 or below,
        /// does nothing. Unlike InsertLigneForfait, it opens no transaction.
        /// </summary>
        public static int UpdateLigneForfait(Forfait2018Ligne _value, string _connectionString)
        {
            int retour = 0;
            MySqlConnection mySqlConnection = null;
            if (_value != null && _value.IdLigne > 0)
            {
                // ID_FORFAIT is among the columns set, so changing _value.IdForfait moves the line
                // to another package. Every column takes the object's current value, so unset
                // properties are written with their defaults.
                string sql = " UPDATE " + m_NomTableLigneForfait + "SET `ID_FORFAIT` = @ID_FORFAIT,`LIBELLE_LIGNE` = @LIBELLE_LIGNE,`MONTANT_UNITAIRE` = @MONTANT_UNITAIRE,";
                sql += "`QUANTITE` = @QUANTITE,`POURCENTAGE_REDUC` = @POURCENTAGE_REDUC,`TAUX_TVA` = @TAUX_TVA,`ID_EVT` = @ID_EVT,`ID_ARTICLE_COMPTABLE` = @ID_ARTICLE_COMPTABLE,";
                sql += "`CODE_COMPTABLE` = @CODE_COMPTABLE,`SENS_OP_COMPTABLE` = @SENS_OP_COMPTABLE,`TARIF_BASE_TYPE` = @TARIF_BASE_TYPE,";
                sql += "`TARIF_BASE_FREQUENCE` = @TARIF_BASE_FREQUENCE,`ORDRE` = @ORDRE,`TYPE_LIGNE` = @TYPE_LIGNE";
                sql += " WHERE `ID_LIGNE` = @ID_LIGNE";
                sql += ";";

                try
                {
                    if (_connectionString != null && _connectionString != "")
                    {
                        mySqlConnection = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        string strConnect = ConnectManager.GetConnectionInXmlFile();
                        if (strConnect != null && strConnect != "")
                        {
                            mySqlConnection = ConnectManager.InitialiseConnection(strConnect, false, true);
                        }
                    }
                    MySqlCommand cmdsql = ConnectManager.CreateCommande(mySqlConnection, sql);
                    cmdsql.Parameters.AddWithValue("@ID_LIGNE", _value.IdLigne);
                    cmdsql.Parameters["@ID_LIGNE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_FORFAIT", _value.IdForfait);
                    cmdsql.Parameters["@ID_FORFAIT"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@LIBELLE_LIGNE", _value.LibelleLigne);
                    cmdsql.Parameters["@LIBELLE_LIGNE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@MONTANT_UNITAIRE", _value.MontantUnitaire);
                    cmdsql.Parameters["@MONTANT_UNITAIRE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@QUANTITE", _value.Quantite);
                    cmdsql.Parameters["@QUANTITE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@POURCENTAGE_REDUC", _value.PourcentageReduction);
                    cmdsql.Parameters["@POURCENTAGE_REDUC"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@TAUX_TVA", _value.TauxTva);
                    cmdsql.Parameters["@TAUX_TVA"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_EVT", _value.IdEvenement);
                    cmdsql.Parameters["@ID_EVT"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_ARTICLE_COMPTABLE", _value.IdArticleComptable);
                    cmdsql.Parameters["@ID_ARTICLE_COMPTABLE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@CODE_COMPTABLE", _value.CodeComptable);
                    cmdsql.Parameters["@CODE_COMPTABLE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@SENS_OP_COMPTABLE", _value.SensOpderationComptable);
                    cmdsql.Parameters["@SENS_OP_COMPTABLE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@TARIF_BASE_TYPE", _value.IdTarifBaseType);
                    cmdsql.Parameters["@TARIF_BASE_TYPE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@TARIF_BASE_FREQUENCE", _value.IdTarifBaseFrequence);
                    cmdsql.Parameters["@TARIF_BASE_FREQUENCE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ORDRE", _value.OrdreLigneSurForfait);
                    cmdsql.Parameters["@ORDRE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@TYPE_LIGNE", _value.TypeLigne);
                    cmdsql.Parameters["@TYPE_LIGNE"].Direction = System.Data.ParameterDirection.Input;
                    // An IdLigne with no matching row updates nothing and raises no error, since
                    // the affected row count is not read.
                    MySqlDataReader mySqlDataReader = ConnectManager.ExecuteSelectRequete(cmdsql);
                    ConnectManager.CloseDataReader(mySqlDataReader);
                }
                catch (Exception e)
                {
                    throw new Exception("Error Bdd update forfait : " + e.Message);
                }
                finally
                {
                    ConnectManager.FermeConnection(mySqlConnection);
                }
            }
            return retour;

        }
        #endregion
        #region Delete

        /// <summary>
        /// Deletes one `forfait2018_ligne` row by ID_LIGNE when the id is above 0 and always
        /// returns 0. A zero or negative id opens no connection, and an unknown id passes without
        /// error.
        /// </summary>
        public static int DeleteLigneForfaitByIdLigne(int _idLigne, string _connectionString)
        {
            int retour = 0;
            if (_idLigne > 0)
            {
                MySqlConnection mySqlConnection = null;
                string sql = "DELETE FROM " + m_NomTableLigneForfait;
                sql += " WHERE `ID_LIGNE` = @ID_LIGNE ";
                sql += ";";
                try
                {
                    if (_connectionString != null && _connectionString != "")
                    {
                        mySqlConnection = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        string strConnect = ConnectManager.GetConnectionInXmlFile();
                        if (strConnect != null && strConnect != "")
                        {
                            mySqlConnection = ConnectManager.InitialiseConnection(strConnect, false, true);
                        }
                    }
                    MySqlCommand cmdsql = ConnectManager.CreateCommande(mySqlConnection, sql);
                    cmdsql.Parameters.AddWithValue("@ID_LIGNE", _idLigne);
                    cmdsql.Parameters["@ID_LIGNE"].Direction = System.Data.ParameterDirection.Input;
                    MySqlDataReader mySqlDataReader = ConnectManager.ExecuteSelectRequete(cmdsql);
                    ConnectManager.CloseDataReader(mySqlDataReader);
                }
                catch (Exception e)
                {
                    throw new Exception("Error Bdd delete ligne forfait : " + e.Message);
                }
                finally
                {
                    ConnectManager.FermeConnection(mySqlConnection);
                }
            }
            return retour;
        }
        /// <summary>
        /// Deletes, in one statement, every line whose ID_FORFAIT equals _idForfait, for example
        /// all lines of package 12, and leaves the `forfait2018` row itself. It always returns 0.
        /// An id of 0 or below does nothing, so lines stored with ID_FORFAIT 0 cannot be removed
        /// through this method.
        /// </summary>
        public static int DeleteLigneForfaitByIdForfait(int _idForfait, string _connectionString)
        {
            int retour = 0;
            if (_idForfait > 0)
            {
                MySqlConnection mySqlConnection = null;
                string sql = "DELETE FROM " + m_NomTableLigneForfait;
                sql += " WHERE `ID_FORFAIT` = @ID_FORFAIT ";
                sql += ";";
                try
                {
                    if (_connectionString != null && _connectionString != "")
                    {
                        mySqlConnection = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        string strConnect = ConnectManager.GetConnectionInXmlFile();
                        if (strConnect != null && strConnect != "")
                        {
                            mySqlConnection = ConnectManager.InitialiseConnection(strConnect, false, true);
                        }
                    }
                    MySqlCommand cmdsql = ConnectManager.CreateCommande(mySqlConnection, sql);
                    cmdsql.Parameters.AddWithValue("@ID_FORFAIT", _idForfait);
                    cmdsql.Parameters["@ID_FORFAIT"].Direction = System.Data.ParameterDirection.Input;
                    MySqlDataReader mySqlDataReader = ConnectManager.ExecuteSelectRequete(cmdsql);
                    ConnectManager.CloseDataReader(mySqlDataReader);
                }
                catch (Exception e)
                {
                    throw new Exception("Error Bdd delete ligne forfait : " + e.Message);
                }
                finally
                {
                    ConnectManager.FermeConnection(mySqlConnection);
                }
            }
            return retour;
        }
        #endregion
        #endregion

        #region Gestion des Tarification2018
        #region GetList
        /// <summary>
        /// Fetches one `tarification2018` row by ID_TARIFICATION through CreateSingleTarification
        /// and returns null when nothing matches. Its lines are not loaded here;
        /// GetListLigneTarificationByIdTarification reads them.
        /// </summary>
        public static Tarification2018 GetTarificationByIdTarification(int _idTarification, string _connectionString)
        {
            MySqlConnection mySqlConnection = null;
            string sql = "SELECT * FROM " + m_NomTableTarification;
            sql += " WHERE `ID_TARIFICATION` = @ID_TARIFICATION ";
            sql += ";";
            Tarification2018 tarification = null;
            try
            {
                if (_connectionString != null && _connectionString != "")
                {
                    mySqlConnection = ConnectManager.InitialiseConnection(_connectionString, false, true);
                }
                else
                {
                    string strConnect = ConnectManager.GetConnectionInXmlFile();
                    if (strConnect != null && strConnect != "")
                    {
                        mySqlConnection = ConnectManager.InitialiseConnection(strConnect, false, true);
                    }
                }
                MySqlCommand cmdsql = ConnectManager.CreateCommande(mySqlConnection, sql);
                cmdsql.Parameters.AddWithValue("@ID_TARIFICATION", _idTarification);
                cmdsql.Parameters["@ID_TARIFICATION"].Direction = System.Data.ParameterDirection.Input;
                MySqlDataReader mySqlDataReader2 = ConnectManager.ExecuteSelectRequete(cmdsql);
                tarification = CreateSingleTarification(mySqlDataReader2);
                ConnectManager.CloseDataReader(mySqlDataReader2);
            }
            catch (Exception e)
            {
                throw new Exception("Error Bdd select Tarification : " + e.Message);
            }
            finally
            {
                ConnectManager.FermeConnection(mySqlConnection);
            }
            return tarification;
        }
        /// <summary>
        /// Fetches the `tarification2018` row whose ID_EVT equals _idEvt. The query does not limit
        /// the result to one row: if several rows share the value, CreateSingleTarification keeps
        /// the last one read. With no ORDER BY, the SQL does not fix which row that is.
        /// </summary>
        public static Tarification2018 GetTarificationByIdEvt(int _idEvt, string _connectionString)
        {
            MySqlConnection mySqlConnection = null;
            string sql = "SELECT * FROM " + m_NomTableTarification;
            sql += " WHERE `ID_EVT` = @ID_EVT ";
            sql += ";";
            Tarification2018 tarification = null;
            try
            {
                if (_connectionString != null && _connectionString != "")
                {
                    mySqlConnection = ConnectManager.InitialiseConnection(_connectionString, false, true);
                }
                else
                {
                    string strConnect = ConnectManager.GetConnectionInXmlFile();
                    if (strConnect != null && strConnect != "")
                    {
                        mySqlConnection = ConnectManager.InitialiseConnection(strConnect, false, true);
                    }
                }
                MySqlCommand cmdsql = ConnectManager.CreateCommande(mySqlConnection, sql);
                cmdsql.Parameters.AddWithValue("@ID_EVT", _idEvt);
                cmdsql.Parameters["@ID_EVT"].Direction = System.Data.ParameterDirection.Input;
                MySqlDataReader mySqlDataReader2 = ConnectManager.ExecuteSelectRequete(cmdsql);
                // Returns null when no row carries this ID_EVT, the same as when the id is
                // unknown.
                tarification = CreateSingleTarification(mySqlDataReader2);
                ConnectManager.CloseDataReader(mySqlDataReader2);
            }
            catch (Exception e)
            {
                throw new Exception("Error Bdd select Tarification : " + e.Message);
            }
            finally
            {
                ConnectManager.FermeConnection(mySqlConnection);
            }
            return tarification;
        }
        /// <summary>
        /// Returns the `tarification2018` rows that pass the active restrictions in _filtre, over
        /// ID_TARIFICATION, ID_MASTER_TARIFICATION, TYPE_ELEMENT_TARIFER and ID_EVT. A null _filtre
        /// returns null without a connection. A filter with nothing active returns the whole table.
        /// </summary>
        public static Tarification2018List GetTarificationListByFiltre(Tarification2018Filtre _filtre, string _connectionString)
        {
            Tarification2018List listTarification = null;
            if (_filtre != null)
            {
                MySqlConnection mySqlConnection = null;
                try
                {
                    string sql = "SELECT * FROM " + m_NomTableTarification;
                    sql += GetSqlConditionTarification(_filtre);
                    sql += ";";
                    if (_connectionString != null && _connectionString != "")
                    {
                        mySqlConnection = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        string strConnect = ConnectManager.GetConnectionInXmlFile();
                        if (strConnect != null && strConnect != "")
                        {
                            mySqlConnection = ConnectManager.InitialiseConnection(strConnect, false, true);
                        }
                    }
                    MySqlCommand cmdsql = ConnectManager.CreateCommande(mySqlConnection, sql);
                    // Four parameters are bound on every call, and the event id comes from the
                    // filter property IdTEvt. A parameter whose fragment was left out stays bound
                    // but unused, for example @ID_MASTER_TARIFICATION when only IdTarification is
                    // restricted.
                    cmdsql.Parameters.AddWithValue("@ID_TARIFICATION", _filtre.IdTarification);
                    cmdsql.Parameters["@ID_TARIFICATION"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_MASTER_TARIFICATION", _filtre.IdMasterTarification);
                    cmdsql.Parameters["@ID_MASTER_TARIFICATION"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@TYPE_ELEMENT_TARIFER", _filtre.TypeElementTarifier);
                    cmdsql.Parameters["@TYPE_ELEMENT_TARIFER"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_EVT", _filtre.IdTEvt);
                    cmdsql.Parameters["@ID_EVT"].Direction = System.Data.ParameterDirection.Input;
                    MySqlDataReader mySqlDataReader2 = ConnectManager.ExecuteSelectRequete(cmdsql);
                    listTarification = CreateListTarification(mySqlDataReader2);
                    ConnectManager.CloseDataReader(mySqlDataReader2);
                }
                catch (Exception e)
                {
                    throw new Exception("Error Bdd get Tarification by filtre : " + e.Message);
                }
                finally
                {
                    ConnectManager.FermeConnection(mySqlConnection);
                }
            }
            return listTarification;
        }
        /// <summary>
        /// Appends fragments for ID_TARIFICATION, TYPE_ELEMENT_TARIFER, ID_EVT and
        /// ID_MASTER_TARIFICATION, in that order, for each restriction _filtre reports. This order
        /// differs from the binding order in GetTarificationListByFiltre, which does not matter
        /// because parameters are matched by name. Returns an empty string when nothing is active.
        /// </summary>
        private static string GetSqlConditionTarification(Tarification2018Filtre _filtre)
        {
            System.Text.StringBuilder result = new System.Text.StringBuilder();
            if (_filtre.HasRestrictionByIdTarification())
            {
                ConnectManager.WHERE_AND_Condition(result, " `ID_TARIFICATION` = @ID_TARIFICATION");
            }

            if (_filtre.HasRestrictionByTypeElementTarifier())
            {
                ConnectManager.WHERE_AND_Condition(result, " `TYPE_ELEMENT_TARIFER` = @TYPE_ELEMENT_TARIFER");
            }

            if (_filtre.HasRestrictionByIdEvt())
            {
                ConnectManager.WHERE_AND_Condition(result, " `ID_EVT` = @ID_EVT");
            }

            if (_filtre.HasRestrictionByIdMasterTarification())
            {
                ConnectManager.WHERE_AND_Condition(result, " `ID_MASTER_TARIFICATION` = @ID_MASTER_TARIFICATION");
            }
            return result.ToString();
        }
        /// <summary>
        /// Maps a pricing row, its master id included. Null when there are no rows.
        /// </summary>
        private static Tarification2018 CreateSingleTarification(MySqlDataReader _dr)
        {
            Tarification2018 singleTarification = null;
            try
            {
                if (_dr != null)
                {
                    // Each row read replaces the previous object, so if two rows are read only the
                    // second one survives. A null reader skips the loop. Fifteen columns are read
                    // by name, the same fifteen as in CreateListTarification.
                    while (_dr.Read())
                    {
                        singleTarification = new Tarification2018();
                        singleTarification.IdTarification2018 = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_TARIFICATION");
                        // APPLIQUER_TARIFICATION and EST_GERER_PAR_PARENT are read with the
                        // boolean helper. They are the only boolean columns this class reads, here
                        // and in CreateListTarification.
                        singleTarification.AppliquerTarification = ConnectManager.GetSafeBooleanNullValue(_dr, "APPLIQUER_TARIFICATION");
                        singleTarification.IdMasterTarificationMaitre = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_MASTER_TARIFICATION");
                        singleTarification.EstGererParTarificationParent = ConnectManager.GetSafeBooleanNullValue(_dr, "EST_GERER_PAR_PARENT");
                        singleTarification.ModeTarification = ConnectManager.GetSafeShortNullValue(_dr, "MODE_TARIFICATION");
                        singleTarification.PorteeTarification = ConnectManager.GetSafeShortNullValue(_dr, "PORTEE_TARIFICATION");
                        singleTarification.TypeElementTarifier = ConnectManager.GetSafeShortNullValue(_dr, "TYPE_ELEMENT_TARIFER");
                        singleTarification.IdEvt = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_EVT");
                        // ID_FORFAIT_CBO goes through the short helper, while the other id columns
                        // use the integer one, so IdForfait2018_Cbo receives a short.
                        singleTarification.IdForfait2018_Cbo = ConnectManager.GetSafeShortNullValue(_dr, "ID_FORFAIT_CBO");
                        singleTarification.TotalHT = ConnectManager.GetSafeDecimalNullValue(_dr, "TOTAL_HT");
                        singleTarification.TotalTTC = ConnectManager.GetSafeDecimalNullValue(_dr, "TOTAL_TTC");
                        singleTarification.IdTarificationAuto_Loc = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_TARIF_AUTO_LOC");
                        singleTarification.IdTarificationAuto_Livr = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_TARIF_AUTO_LIVR");
                        singleTarification.Remarque1 = ConnectManager.GetSafeStringNullValue(_dr, "REMARQUE1");
                        singleTarification.Remarque2 = ConnectManager.GetSafeStringNullValue(_dr, "REMARQUE2");
                    }
                }
            }
            catch (Exception e)
            {
                throw new Exception("Error Bdd create single -> Tarification " + e.Message);
            }
            return singleTarification;
        }
        /// <summary>
        /// List counterpart of CreateSingleTarification with the same fifteen columns, adding one
        /// Tarification2018 per row in reader order. It returns an empty list, never null, when
        /// there is nothing to read.
        /// </summary>
        private static Tarification2018List CreateListTarification(MySqlDataReader _dr)
        {
            Tarification2018List listTarification = new Tarification2018List();
            Tarification2018 singleTarification = null;
            try
            {
                if (_dr != null)
                {
                    while (_dr.Read())
                    {
                        singleTarification = new Tarification2018();
                        singleTarification.IdTarification2018 = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_TARIFICATION");
                        singleTarification.AppliquerTarification = ConnectManager.GetSafeBooleanNullValue(_dr, "APPLIQUER_TARIFICATION");
                        singleTarification.IdMasterTarificationMaitre = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_MASTER_TARIFICATION");
                        singleTarification.EstGererParTarificationParent = ConnectManager.GetSafeBooleanNullValue(_dr, "EST_GERER_PAR_PARENT");
                        singleTarification.ModeTarification = ConnectManager.GetSafeShortNullValue(_dr, "MODE_TARIFICATION");
                        singleTarification.PorteeTarification = ConnectManager.GetSafeShortNullValue(_dr, "PORTEE_TARIFICATION");
                        singleTarification.TypeElementTarifier = ConnectManager.GetSafeShortNullValue(_dr, "TYPE_ELEMENT_TARIFER");
                        singleTarification.IdEvt = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_EVT");
                        singleTarification.IdForfait2018_Cbo = ConnectManager.GetSafeShortNullValue(_dr, "ID_FORFAIT_CBO");

                        singleTarification.TotalHT = ConnectManager.GetSafeDecimalNullValue(_dr, "TOTAL_HT");
                        singleTarification.TotalTTC = ConnectManager.GetSafeDecimalNullValue(_dr, "TOTAL_TTC");
                        singleTarification.IdTarificationAuto_Loc = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_TARIF_AUTO_LOC");
                        singleTarification.IdTarificationAuto_Livr = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_TARIF_AUTO_LIVR");
                        singleTarification.Remarque1 = ConnectManager.GetSafeStringNullValue(_dr, "REMARQUE1");
                        singleTarification.Remarque2 = ConnectManager.GetSafeStringNullValue(_dr, "REMARQUE2");
                        listTarification.Add(singleTarification);
                    }
                }
            }
            catch (Exception e)
            {
                throw new Exception("Error Bdd create single->Tarification " + e.Message);
            }
            return listTarification;
        }
        #endregion
        #region Insert
        /// <summary>
        /// Adds a `tarification2018` row and returns the id reported by GetLastInsertId. A null
        /// _value returns 0 without a connection. _value.IdTarification2018 is ignored because the
        /// id slot is sent as null, and no lines are inserted here.
        /// </summary>
        public static int InsertTarification(Tarification2018 _value, string _connectionString)
        {
            int retour = 0;
            MySqlConnection mySqlConnection = null;

            if (_value != null)
            {
                string sql = " INSERT INTO " + m_NomTableTarification;
                // Fifteen positional placeholders and no column list, so the placeholder order
                // must match the table's columns. UpdateTarification names the same columns in
                // another order, which is fine there because SET pairs each column with its value
                // explicitly.
                sql += " VALUES (@ID_TARIFICATION,@APPLIQUER_TARIFICATION,@ID_MASTER_TARIFICATION, ";
                sql += " @EST_GERER_PAR_PARENT,@MODE_TARIFICATION,@PORTEE_TARIFICATION,@TYPE_ELEMENT_TARIFER,@ID_EVT,@ID_FORFAIT_CBO,";
                sql += "@TOTAL_HT,@TOTAL_TTC,@ID_TARIF_AUTO_LOC,@ID_TARIF_AUTO_LIVR, @REMARQUE1, @REMARQUE2);";
                try
                {
                    if (_connectionString != null && _connectionString != "")
                    {
                        mySqlConnection = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        string strConnect = ConnectManager.GetConnectionInXmlFile();
                        if (strConnect != null && strConnect != "")
                        {
                            mySqlConnection = ConnectManager.InitialiseConnection(strConnect, false, true);
                        }
                    }
                    MySqlCommand cmdsql = ConnectManager.CreateCommande(mySqlConnection, sql);
                    cmdsql.Parameters.AddWithValue("@ID_TARIFICATION", null);
                    cmdsql.Parameters["@ID_TARIFICATION"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@APPLIQUER_TARIFICATION", _value.AppliquerTarification);
                    cmdsql.Parameters["@APPLIQUER_TARIFICATION"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_MASTER_TARIFICATION", _value.IdMasterTarificationMaitre);
                    cmdsql.Parameters["@ID_MASTER_TARIFICATION"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@EST_GERER_PAR_PARENT", _value.EstGererParTarificationParent);
                    cmdsql.Parameters["@EST_GERER_PAR_PARENT"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@MODE_TARIFICATION", _value.ModeTarification);
                    cmdsql.Parameters["@MODE_TARIFICATION"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@PORTEE_TARIFICATION", _value.PorteeTarification);
                    cmdsql.Parameters["@PORTEE_TARIFICATION"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@TYPE_ELEMENT_TARIFER", _value.TypeElementTarifier);
                    cmdsql.Parameters["@TYPE_ELEMENT_TARIFER"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_EVT", _value.IdEvt);
                    cmdsql.Parameters["@ID_EVT"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_FORFAIT_CBO", _value.IdForfait2018_Cbo);
                    cmdsql.Parameters["@ID_FORFAIT_CBO"].Direction = System.Data.ParameterDirection.Input;
                    // TOTAL_HT and TOTAL_TTC are written as the object holds them. Nothing here
                    // derives them from the rows in `tarification2018_ligne`.
                    cmdsql.Parameters.AddWithValue("@TOTAL_HT", _value.TotalHT);
                    cmdsql.Parameters["@TOTAL_HT"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@TOTAL_TTC", _value.TotalTTC);
                    cmdsql.Parameters["@TOTAL_TTC"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_TARIF_AUTO_LOC", _value.IdTarificationAuto_Loc);
                    cmdsql.Parameters["@ID_TARIF_AUTO_LOC"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_TARIF_AUTO_LIVR", _value.IdTarificationAuto_Livr);
                    cmdsql.Parameters["@ID_TARIF_AUTO_LIVR"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@REMARQUE1", _value.Remarque1);
                    cmdsql.Parameters["@REMARQUE1"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@REMARQUE2", _value.Remarque2);
                    cmdsql.Parameters["@REMARQUE2"].Direction = System.Data.ParameterDirection.Input;
                    MySqlDataReader mySqlDataReader = ConnectManager.ExecuteSelectRequete(cmdsql);

                    ConnectManager.CloseDataReader(mySqlDataReader);
                    // Read on the still-open connection that ran the INSERT, before finally closes
                    // it. This is the only non-zero value the method can return.
                    retour = ConnectManager.GetLastInsertId(mySqlConnection, m_NomTableTarification);
                }
                catch (Exception e)
                {
                    throw new Exception("Error Bdd insert tarification : " + e.Message);
                }
                finally
                {
                    ConnectManager.FermeConnection(mySqlConnection);
                }
            }
            else
            {
                return retour;
            }
            return retour;
        }
        #endregion
        #region Update
        /// <summary>
        /// Rewrites every column of one pricing, chosen by IdTarification2018. This includes the
        /// master id from IdMasterTarificationMaitre, as the readers fill it. Without a
        /// positive id nothing runs. Always returns 0.
        /// </summary>
        public static int UpdateTarification(Tarification2018 _value, string _connectionString)
        {
            int retour = 0;
            MySqlConnection mySqlConnection = null;
            if (_value != null && _value.IdTarification2018 > 0)
            {
                string sql = " UPDATE " + m_NomTableTarification;
                // ID_TARIFICATION is kept out of the SET and used only to pick the row. A property
                // still at its default on _value therefore overwrites the stored value with that
                // default.
                sql += "SET `APPLIQUER_TARIFICATION` = @APPLIQUER_TARIFICATION,`ID_MASTER_TARIFICATION` = @ID_MASTER_TARIFICATION,`EST_GERER_PAR_PARENT` = @EST_GERER_PAR_PARENT,";
                sql += "`TYPE_ELEMENT_TARIFER` = @TYPE_ELEMENT_TARIFER,`MODE_TARIFICATION` = @MODE_TARIFICATION,`PORTEE_TARIFICATION` = @PORTEE_TARIFICATION,`ID_EVT` = @ID_EVT, ";
                sql += "`ID_FORFAIT_CBO` = @ID_FORFAIT_CBO,`TOTAL_HT` = @TOTAL_HT,`TOTAL_TTC` = @TOTAL_TTC,`ID_TARIF_AUTO_LOC` = @ID_TARIF_AUTO_LOC,`ID_TARIF_AUTO_LIVR` = @ID_TARIF_AUTO_LIVR,";
                sql += "`REMARQUE1` = @REMARQUE1,`REMARQUE2` = @REMARQUE2";
                sql += " WHERE `ID_TARIFICATION` = @ID_TARIFICATION;";
                try
                {
                    if (_connectionString != null && _connectionString != "")
                    {
                        mySqlConnection = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        string strConnect = ConnectManager.GetConnectionInXmlFile();
                        if (strConnect != null && strConnect != "")
                        {
                            mySqlConnection = ConnectManager.InitialiseConnection(strConnect, false, true);
                        }
                    }
                    MySqlCommand cmdsql = ConnectManager.CreateCommande(mySqlConnection, sql);
                    cmdsql.Parameters.AddWithValue("@ID_TARIFICATION", _value.IdTarification2018);
                    cmdsql.Parameters["@ID_TARIFICATION"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@APPLIQUER_TARIFICATION", _value.AppliquerTarification);
                    cmdsql.Parameters["@APPLIQUER_TARIFICATION"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_MASTER_TARIFICATION", _value.IdMasterTarificationMaitre);
                    cmdsql.Parameters["@ID_MASTER_TARIFICATION"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@EST_GERER_PAR_PARENT", _value.EstGererParTarificationParent);
                    cmdsql.Parameters["@EST_GERER_PAR_PARENT"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@MODE_TARIFICATION", _value.ModeTarification);
                    cmdsql.Parameters["@MODE_TARIFICATION"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@PORTEE_TARIFICATION", _value.PorteeTarification);
                    cmdsql.Parameters["@PORTEE_TARIFICATION"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@TYPE_ELEMENT_TARIFER", _value.TypeElementTarifier);
                    cmdsql.Parameters["@TYPE_ELEMENT_TARIFER"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_EVT", _value.IdEvt);
                    cmdsql.Parameters["@ID_EVT"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_FORFAIT_CBO", _value.IdForfait2018_Cbo);
                    cmdsql.Parameters["@ID_FORFAIT_CBO"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@TOTAL_HT", _value.TotalHT);
                    cmdsql.Parameters["@TOTAL_HT"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@TOTAL_TTC", _value.TotalTTC);
                    cmdsql.Parameters["@TOTAL_TTC"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_TARIF_AUTO_LOC", _value.IdTarificationAuto_Loc);
                    cmdsql.Parameters["@ID_TARIF_AUTO_LOC"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_TARIF_AUTO_LIVR", _value.IdTarificationAuto_Livr);
                    cmdsql.Parameters["@ID_TARIF_AUTO_LIVR"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@REMARQUE1", _value.Remarque1);
                    cmdsql.Parameters["@REMARQUE1"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@REMARQUE2", _value.Remarque2);
                    cmdsql.Parameters["@REMARQUE2"].Direction = System.Data.ParameterDirection.Input;
                    // An id with no matching row changes nothing and raises no error, since the
                    // affected row count is not read.
                    MySqlDataReader mySqlDataReader = ConnectManager.ExecuteSelectRequete(cmdsql);
                    ConnectManager.CloseDataReader(mySqlDataReader);
                }
                catch (Exception e)
                {
                    throw new Exception("Error Bdd update tarification : " + e.Message);
                }
                finally
                {
                    ConnectManager.FermeConnection(mySqlConnection);
                }
            }
            return retour;

        }
        #endregion
        #region Delete

        /// <summary>
        /// Deletes one `tarification2018` row by ID_TARIFICATION when _id is above 0 and always
        /// returns 0. Its rows in `tarification2018_ligne` stay unless the caller also calls
        /// DeleteLigneTarificationByIdTarification.
        /// </summary>
        public static int DeleteTarification(int _id, string _connectionString)
        {
            int retour = 0;
            if (_id > 0)
            {
                MySqlConnection mySqlConnection = null;
                string sql = "DELETE FROM " + m_NomTableTarification + " WHERE `ID_TARIFICATION` = @ID_TARIFICATION ;";

                try
                {
                    if (_connectionString != null && _connectionString != "")
                    {
                        mySqlConnection = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        string strConnect = ConnectManager.GetConnectionInXmlFile();
                        if (strConnect != null && strConnect != "")
                        {
                            mySqlConnection = ConnectManager.InitialiseConnection(strConnect, false, true);
                        }
                    }
                    MySqlCommand cmdsql = ConnectManager.CreateCommande(mySqlConnection, sql);
                    cmdsql.Parameters.AddWithValue("@ID_TARIFICATION", _id);
                    cmdsql.Parameters["@ID_TARIFICATION"].Direction = System.Data.ParameterDirection.Input;
                    MySqlDataReader mySqlDataReader = ConnectManager.ExecuteSelectRequete(cmdsql);
                    ConnectManager.CloseDataReader(mySqlDataReader);
                }
                catch (Exception e)
                {
                    throw new Exception("Error Bdd delete tarification : " + e.Message);
                }
                finally
                {
                    ConnectManager.FermeConnection(mySqlConnection);
                }
            }
            return retour;
        }
        #endregion
        #endregion

        #region Gestion des LignesTarification2018
        #region GetList
        /// <summary>
        /// Fetches one `tarification2018_ligne` row by ID_LIGNE through
        /// CreateSingleTarificationLigne and returns null when no row matches.
        /// </summary>
        public static Tarification2018Ligne GetLigneTarificationById(int _idLigne, string _connectionString)
        {
            MySqlConnection mySqlConnection = null;
            string sql = "SELECT * FROM " + m_NomTableLigneTarification;
            sql += " WHERE `ID_LIGNE` = @ID_LIGNE";
            sql += ";";
            Tarification2018Ligne ligneTarification = null;
            try
            {
                if (_connectionString != null && _connectionString != "")
                {
                    mySqlConnection = ConnectManager.InitialiseConnection(_connectionString, false, true);
                }
                else
                {
                    string strConnect = ConnectManager.GetConnectionInXmlFile();
                    if (strConnect != null && strConnect != "")
                    {
                        mySqlConnection = ConnectManager.InitialiseConnection(strConnect, false, true);
                    }
                }
                MySqlCommand cmdsql = ConnectManager.CreateCommande(mySqlConnection, sql);
                cmdsql.Parameters.AddWithValue("@ID_LIGNE", _idLigne);
                cmdsql.Parameters["@ID_LIGNE"].Direction = System.Data.ParameterDirection.Input;
                MySqlDataReader mySqlDataReader2 = ConnectManager.ExecuteSelectRequete(cmdsql);
                ligneTarification = CreateSingleTarificationLigne(mySqlDataReader2);
                ConnectManager.CloseDataReader(mySqlDataReader2);
            }
            catch (Exception e)
            {
                throw new Exception("Error Bdd select Ligne : " + e.Message);
            }
            finally
            {
                ConnectManager.FermeConnection(mySqlConnection);
            }
            return ligneTarification;
        }
        /// <summary>
        /// Returns every line with the given ID_TARIFICATION as a list, which is empty rather than
        /// null when there are none. No ORDER BY is sent, so ORDRE is read into each line but not
        /// used to sort.
        /// </summary>
        public static Tarification2018LigneList GetListLigneTarificationByIdTarification(int _idTarification, string _connectionString)
        {
            MySqlConnection mySqlConnection = null;
            string sql = "SELECT * FROM " + m_NomTableLigneTarification;
            sql += " WHERE `ID_TARIFICATION` = @ID_TARIFICATION ";
            sql += ";";
            Tarification2018LigneList ligneTarificationList = null;
            try
            {
                if (_connectionString != null && _connectionString != "")
                {
                    mySqlConnection = ConnectManager.InitialiseConnection(_connectionString, false, true);
                }
                else
                {
                    string strConnect = ConnectManager.GetConnectionInXmlFile();
                    if (strConnect != null && strConnect != "")
                    {
                        mySqlConnection = ConnectManager.InitialiseConnection(strConnect, false, true);
                    }
                }
                MySqlCommand cmdsql = ConnectManager.CreateCommande(mySqlConnection, sql);
                cmdsql.Parameters.AddWithValue("@ID_TARIFICATION", _idTarification);
                cmdsql.Parameters["@ID_TARIFICATION"].Direction = System.Data.ParameterDirection.Input;
                MySqlDataReader mySqlDataReader2 = ConnectManager.ExecuteSelectRequete(cmdsql);
                ligneTarificationList = CreateListTarificationLigne(mySqlDataReader2);
                ConnectManager.CloseDataReader(mySqlDataReader2);
            }
            catch (Exception e)
            {
                throw new Exception("Error Bdd select Ligne tafification  : " + e.Message);
            }
            finally
            {
                ConnectManager.FermeConnection(mySqlConnection);
            }
            return ligneTarificationList;
        }
        /// <summary>
        /// Returns `tarification2018_ligne` rows matching active restrictions on ID_LIGNE,
        /// ID_TARIFICATION, ID_ARTICLE_COMPTABLE and ID_EVT. A null _filtre returns null without a
        /// connection. A filter with nothing active returns every line in the table.
        /// </summary>
        public static Tarification2018LigneList GetListLigneTarificationByFiltre(Tarification2018LigneFiltre _filtre, string _connectionString)
        {
            Tarification2018LigneList listTarification = null;
            if (_filtre != null)
            {
                MySqlConnection mySqlConnection = null;
                try
                {
                    string sql = "SELECT * FROM " + m_NomTableLigneTarification;
                    sql += GetSqlConditionTarificationLigne(_filtre);
                    sql += ";";
                    if (_connectionString != null && _connectionString != "")
                    {
                        mySqlConnection = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        string strConnect = ConnectManager.GetConnectionInXmlFile();
                        if (strConnect != null && strConnect != "")
                        {
                            mySqlConnection = ConnectManager.InitialiseConnection(strConnect, false, true);
                        }
                    }
                    MySqlCommand cmdsql = ConnectManager.CreateCommande(mySqlConnection, sql);
                    // All four parameters are bound whatever the filter says. The SQL reads only
                    // those whose fragment GetSqlConditionTarificationLigne appended.
                    cmdsql.Parameters.AddWithValue("@ID_LIGNE", _filtre.IdLigne);
                    cmdsql.Parameters["@ID_LIGNE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_TARIFICATION", _filtre.IdTarification);
                    cmdsql.Parameters["@ID_TARIFICATION"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_ARTICLE_COMPTABLE", _filtre.IdArticleComptable);
                    cmdsql.Parameters["@ID_ARTICLE_COMPTABLE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_EVT", _filtre.IdEvenement);
                    cmdsql.Parameters["@ID_EVT"].Direction = System.Data.ParameterDirection.Input;
                    MySqlDataReader mySqlDataReader2 = ConnectManager.ExecuteSelectRequete(cmdsql);
                    listTarification = CreateListTarificationLigne(mySqlDataReader2);
                    ConnectManager.CloseDataReader(mySqlDataReader2);

                }
                catch (Exception e)
                {
                    throw new Exception("Error Bdd get ligne tarification by filtre : " + e.Message);
                }
                finally
                {
                    ConnectManager.FermeConnection(mySqlConnection);
                }
            }
            return listTarification;
        }
        /// <summary>
        /// Same shape as GetSqlConditionForfaitLigne, with ID_TARIFICATION in place of ID_FORFAIT.
        /// Fragments follow the order ID_LIGNE, ID_TARIFICATION, ID_ARTICLE_COMPTABLE, ID_EVT, and
        /// the result is an empty string when none applies.
        /// </summary>
        private static string GetSqlConditionTarificationLigne(Tarification2018LigneFiltre _filtre)
        {
            System.Text.StringBuilder result = new System.Text.StringBuilder();
            if (_filtre.HasRestrictionByIdLigne())
            {
                ConnectManager.WHERE_AND_Condition(result, " `ID_LIGNE` = @ID_LIGNE");
            }

            if (_filtre.HasRestrictionByIdTarification())
            {
                ConnectManager.WHERE_AND_Condition(result, " `ID_TARIFICATION` = @ID_TARIFICATION");
            }

            if (_filtre.HasRestrictionByIdArticleComptable())
            {
                ConnectManager.WHERE_AND_Condition(result, " `ID_ARTICLE_COMPTABLE` = @ID_ARTICLE_COMPTABLE");
            }

            if (_filtre.HasRestrictionByIdEvenement())
            {
                ConnectManager.WHERE_AND_Condition(result, " `ID_EVT` = @ID_EVT");
            }

            return result.ToString();
        }
        /// <summary>
        /// Maps at most one `tarification2018_ligne` row, keeping the last row read, and gives null
        /// for no rows or a null reader. It reads the same fifteen columns as
        /// CreateListTarificationLigne, so both must change together.
        /// </summary>
        private static Tarification2018Ligne CreateSingleTarificationLigne(MySqlDataReader _dr)
        {
            Tarification2018Ligne singleForfaitLigne = null;
            try
            {
                if (_dr != null)
                {
                    while (_dr.Read())
                    {
                        singleForfaitLigne = new Tarification2018Ligne();
                        singleForfaitLigne.IdLigne = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_LIGNE");
                        singleForfaitLigne.IdTarification = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_TARIFICATION");
                        singleForfaitLigne.LibelleLigne = ConnectManager.GetSafeStringNullValue(_dr, "LIBELLE_LIGNE");
                        singleForfaitLigne.IdArticleComptable = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_ARTICLE_COMPTABLE");
                        singleForfaitLigne.IdEvenement = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_EVT");
                        // MONTANT_UNITAIRE is stored in MontantUnitaireHT here, while the forfait
                        // line mappers put the same column into MontantUnitaire. The line inserts
                        // and updates write each of these properties back to MONTANT_UNITAIRE.
                        singleForfaitLigne.MontantUnitaireHT = ConnectManager.GetSafeDecimalNullValue(_dr, "MONTANT_UNITAIRE");
                        singleForfaitLigne.Quantite = ConnectManager.GetSafeDecimalNullValue(_dr, "QUANTITE");
                        singleForfaitLigne.PourcentageReduction = ConnectManager.GetSafeDecimalNullValue(_dr, "POURCENTAGE_REDUC");
                        singleForfaitLigne.TauxTva = ConnectManager.GetSafeDecimalNullValue(_dr, "TAUX_TVA");
                        singleForfaitLigne.SensOpderationComptable = ConnectManager.GetSafeShortNullValue(_dr, "SENS_OP_COMPTABLE");
                        singleForfaitLigne.CodeComptable = ConnectManager.GetSafeStringNullValue(_dr, "CODE_COMPTABLE");
                        singleForfaitLigne.IdTarifBaseType = ConnectManager.GetSafeShortNullValue(_dr, "TARIF_BASE_TYPE");
                        singleForfaitLigne.IdTarifBaseFrequence = ConnectManager.GetSafeShortNullValue(_dr, "TARIF_BASE_FREQUENCE");
                        singleForfaitLigne.OrdreLigneSurForfait = ConnectManager.GetSafeShortNullValue(_dr, "ORDRE");
                        singleForfaitLigne.TypeLigne = ConnectManager.GetSafeShortNullValue(_dr, "TYPE_LIGNE");
                    }
                }
            }
            catch (Exception e)
            {
                throw new Exception("Error Bdd create single ligne forfait " + e.Message);
            }
            return singleForfaitLigne;
        }
        /// <summary>
        /// List counterpart of CreateSingleTarificationLigne, adding one Tarification2018Ligne per
        /// row in reader order. A null reader or no rows give an empty list.
        /// </summary>
        private static Tarification2018LigneList CreateListTarificationLigne(MySqlDataReader _dr)
        {
            Tarification2018LigneList listTarification = new Tarification2018LigneList();
            Tarification2018Ligne singleTarificationLigne = null;
            try
            {
                if (_dr != null)
                {
                    while (_dr.Read())
                    {
                        singleTarificationLigne = new Tarification2018Ligne();
                        singleTarificationLigne.IdLigne = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_LIGNE");
                        singleTarificationLigne.IdTarification = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_TARIFICATION");
                        singleTarificationLigne.LibelleLigne = ConnectManager.GetSafeStringNullValue(_dr, "LIBELLE_LIGNE");
                        singleTarificationLigne.IdArticleComptable = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_ARTICLE_COMPTABLE");
                        singleTarificationLigne.IdEvenement = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_EVT");
                        singleTarificationLigne.MontantUnitaireHT = ConnectManager.GetSafeDecimalNullValue(_dr, "MONTANT_UNITAIRE");
                        singleTarificationLigne.Quantite = ConnectManager.GetSafeDecimalNullValue(_dr, "QUANTITE");
                        singleTarificationLigne.PourcentageReduction = ConnectManager.GetSafeDecimalNullValue(_dr, "POURCENTAGE_REDUC");
                        singleTarificationLigne.TauxTva = ConnectManager.GetSafeDecimalNullValue(_dr, "TAUX_TVA");
                        singleTarificationLigne.SensOpderationComptable = ConnectManager.GetSafeShortNullValue(_dr, "SENS_OP_COMPTABLE");
                        singleTarificationLigne.CodeComptable = ConnectManager.GetSafeStringNullValue(_dr, "CODE_COMPTABLE");
                        singleTarificationLigne.IdTarifBaseType = ConnectManager.GetSafeShortNullValue(_dr, "TARIF_BASE_TYPE");
                        singleTarificationLigne.IdTarifBaseFrequence = ConnectManager.GetSafeShortNullValue(_dr, "TARIF_BASE_FREQUENCE");
                        singleTarificationLigne.OrdreLigneSurForfait = ConnectManager.GetSafeShortNullValue(_dr, "ORDRE");
                        singleTarificationLigne.TypeLigne = ConnectManager.GetSafeShortNullValue(_dr, "TYPE_LIGNE");
                        listTarification.Add(singleTarificationLigne);
                    }
                }
            }
            catch (Exception e)
            {
                throw new Exception("Error Bdd create list ligne tarification " + e.Message);
            }
            return listTarification;
        }
        #endregion
        #region Insert
        /// <summary>
        /// Adds one `tarification2018_ligne` row and returns the id reported by GetLastInsertId. A
        /// null _value returns 0 without a connection. Unlike InsertLigneForfait, it opens no
        /// transaction.
        /// </summary>
        public static int InsertLigneTarification(Tarification2018Ligne _value, string _connectionString)
        {
            int retour = 0;
            MySqlConnection mySqlConnection = null;

            if (_value != null)
            {
                string sql = "INSERT INTO " + m_NomTableLigneTarification;
                // Same fifteen-placeholder order as the forfait line insert, with ID_TARIFICATION
                // second. The order must match the table's columns because no column list is
                // given.
                sql += " VALUES (@ID_LIGNE,@ID_TARIFICATION,@LIBELLE_LIGNE,@MONTANT_UNITAIRE,@QUANTITE,@POURCENTAGE_REDUC,@TAUX_TVA, ";
                sql += "@ID_EVT,@ID_ARTICLE_COMPTABLE, @CODE_COMPTABLE,@SENS_OP_COMPTABLE,@TARIF_BASE_TYPE,@TARIF_BASE_FREQUENCE, @ORDRE,@TYPE_LIGNE);";

                try
                {
                    if (_connectionString != null && _connectionString != "")
                    {
                        mySqlConnection = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        string strConnect = ConnectManager.GetConnectionInXmlFile();
                        if (strConnect != null && strConnect != "")
                        {
                            mySqlConnection = ConnectManager.InitialiseConnection(strConnect, false, true);
                        }
                    }
                    MySqlCommand cmdsql = ConnectManager.CreateCommande(mySqlConnection, sql);
                    // ID_LIGNE is sent as null and _value.IdLigne is not used, so the caller gets
                    // the new id only from the return value.
                    cmdsql.Parameters.AddWithValue("@ID_LIGNE", null);
                    cmdsql.Parameters["@ID_LIGNE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_TARIFICATION", _value.IdTarification);
                    cmdsql.Parameters["@ID_TARIFICATION"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@LIBELLE_LIGNE", _value.LibelleLigne);
                    cmdsql.Parameters["@LIBELLE_LIGNE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@MONTANT_UNITAIRE", _value.MontantUnitaireHT);
                    cmdsql.Parameters["@MONTANT_UNITAIRE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@QUANTITE", _value.Quantite);
                    cmdsql.Parameters["@QUANTITE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@POURCENTAGE_REDUC", _value.PourcentageReduction);
                    cmdsql.Parameters["@POURCENTAGE_REDUC"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@TAUX_TVA", _value.TauxTva);
                    cmdsql.Parameters["@TAUX_TVA"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_EVT", _value.IdEvenement);
                    cmdsql.Parameters["@ID_EVT"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_ARTICLE_COMPTABLE", _value.IdArticleComptable);
                    cmdsql.Parameters["@ID_ARTICLE_COMPTABLE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@CODE_COMPTABLE", _value.CodeComptable);
                    cmdsql.Parameters["@CODE_COMPTABLE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@SENS_OP_COMPTABLE", _value.SensOpderationComptable);
                    cmdsql.Parameters["@SENS_OP_COMPTABLE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@TARIF_BASE_TYPE", _value.IdTarifBaseType);
                    cmdsql.Parameters["@TARIF_BASE_TYPE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@TARIF_BASE_FREQUENCE", _value.IdTarifBaseFrequence);
                    cmdsql.Parameters["@TARIF_BASE_FREQUENCE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ORDRE", _value.OrdreLigneSurForfait);
                    cmdsql.Parameters["@ORDRE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@TYPE_LIGNE", _value.TypeLigne);
                    cmdsql.Parameters["@TYPE_LIGNE"].Direction = System.Data.ParameterDirection.Input;
                    MySqlDataReader mySqlDataReader = ConnectManager.ExecuteSelectRequete(cmdsql);

                    ConnectManager.CloseDataReader(mySqlDataReader);
                    // Must stay before finally closes the connection, since GetLastInsertId is
                    // given that same connection that ran the INSERT.
                    retour = ConnectManager.GetLastInsertId(mySqlConnection, m_NomTableLigneTarification);
                }
                catch (Exception e)
                {
                    throw new Exception("Error Bdd insert tarification : " + e.Message);
                }
                finally
                {
                    ConnectManager.FermeConnection(mySqlConnection);
                }
            }
            else
            {
                return retour;
            }
            return retour;
        }
        #endregion
        #region Update
        /// <summary>
        /// Rewrites every column except ID_LIGNE of the matching `tarification2018_ligne` row and
        /// always returns 0. A null _value, or an IdLigne of 0 or below, does nothing.
        /// ID_TARIFICATION is in the SET, so changing _value.IdTarification moves the line to
        /// another `tarification2018` row.
        /// </summary>
        public static int UpdateLigneTarification(Tarification2018Ligne _value, string _connectionString)
        {
            int retour = 0;
            MySqlConnection mySqlConnection = null;
            if (_value != null && _value.IdLigne > 0)
            {
                string sql = " UPDATE " + m_NomTableLigneTarification;
                sql += "SET `ID_TARIFICATION` = @ID_TARIFICATION,`LIBELLE_LIGNE` = @LIBELLE_LIGNE,`MONTANT_UNITAIRE` = @MONTANT_UNITAIRE,";
                sql += "`QUANTITE` = @QUANTITE,`POURCENTAGE_REDUC` = @POURCENTAGE_REDUC,`TAUX_TVA` = @TAUX_TVA,`ID_EVT` = @ID_EVT,`ID_ARTICLE_COMPTABLE` = @ID_ARTICLE_COMPTABLE,";
                sql += "`CODE_COMPTABLE` = @CODE_COMPTABLE,`SENS_OP_COMPTABLE` = @SENS_OP_COMPTABLE,`TARIF_BASE_TYPE` = @TARIF_BASE_TYPE,";
                sql += "`TARIF_BASE_FREQUENCE` = @TARIF_BASE_FREQUENCE,`ORDRE` = @ORDRE,`TYPE_LIGNE` = @TYPE_LIGNE";
                sql += " WHERE `ID_LIGNE` = @ID_LIGNE";
                sql += ";";

                try
                {
                    if (_connectionString != null && _connectionString != "")
                    {
                        mySqlConnection = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        string strConnect = ConnectManager.GetConnectionInXmlFile();
                        if (strConnect != null && strConnect != "")
                        {
                            mySqlConnection = ConnectManager.InitialiseConnection(strConnect, false, true);
                        }
                    }
                    MySqlCommand cmdsql = ConnectManager.CreateCommande(mySqlConnection, sql);
                    cmdsql.Parameters.AddWithValue("@ID_LIGNE", _value.IdLigne);
                    cmdsql.Parameters["@ID_LIGNE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_TARIFICATION", _value.IdTarification);
                    cmdsql.Parameters["@ID_TARIFICATION"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@LIBELLE_LIGNE", _value.LibelleLigne);
                    cmdsql.Parameters["@LIBELLE_LIGNE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@MONTANT_UNITAIRE", _value.MontantUnitaireHT);
                    cmdsql.Parameters["@MONTANT_UNITAIRE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@QUANTITE", _value.Quantite);
                    cmdsql.Parameters["@QUANTITE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@POURCENTAGE_REDUC", _value.PourcentageReduction);
                    cmdsql.Parameters["@POURCENTAGE_REDUC"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@TAUX_TVA", _value.TauxTva);
                    cmdsql.Parameters["@TAUX_TVA"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_EVT", _value.IdEvenement);
                    cmdsql.Parameters["@ID_EVT"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ID_ARTICLE_COMPTABLE", _value.IdArticleComptable);
                    cmdsql.Parameters["@ID_ARTICLE_COMPTABLE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@CODE_COMPTABLE", _value.CodeComptable);
                    cmdsql.Parameters["@CODE_COMPTABLE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@SENS_OP_COMPTABLE", _value.SensOpderationComptable);
                    cmdsql.Parameters["@SENS_OP_COMPTABLE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@TARIF_BASE_TYPE", _value.IdTarifBaseType);
                    cmdsql.Parameters["@TARIF_BASE_TYPE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@TARIF_BASE_FREQUENCE", _value.IdTarifBaseFrequence);
                    cmdsql.Parameters["@TARIF_BASE_FREQUENCE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@ORDRE", _value.OrdreLigneSurForfait);
                    cmdsql.Parameters["@ORDRE"].Direction = System.Data.ParameterDirection.Input;
                    cmdsql.Parameters.AddWithValue("@TYPE_LIGNE", _value.TypeLigne);
                    cmdsql.Parameters["@TYPE_LIGNE"].Direction = System.Data.ParameterDirection.Input;
                    // An IdLigne with no matching row updates nothing and raises no error here.
                    MySqlDataReader mySqlDataReader = ConnectManager.ExecuteSelectRequete(cmdsql);
                    ConnectManager.CloseDataReader(mySqlDataReader);
                }
                catch (Exception e)
                {
                    throw new Exception("Error Bdd update tarification : " + e.Message);
                }
                finally
                {
                    ConnectManager.FermeConnection(mySqlConnection);
                }
            }
            return retour;
        }
        #endregion
        #region Delete

        /// <summary>
        /// Deletes one `tarification2018_ligne` row by ID_LIGNE when the id is above 0 and always
        /// returns 0. The affected row count is not checked, so an unknown id passes without error.
        /// </summary>
        public static int DeleteLigneTarificationByIdLigne(int _idLigne, string _connectionString)
        {
            int retour = 0;
            if (_idLigne > 0)
            {
                MySqlConnection mySqlConnection = null;
                string sql = "DELETE FROM " + m_NomTableLigneTarification;
                sql += " WHERE `ID_LIGNE` = @ID_LIGNE ";
                sql += ";";
                try
                {
                    if (_connectionString != null && _connectionString != "")
                    {
                        mySqlConnection = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        string strConnect = ConnectManager.GetConnectionInXmlFile();
                        if (strConnect != null && strConnect != "")
                        {
                            mySqlConnection = ConnectManager.InitialiseConnection(strConnect, false, true);
                        }
                    }
                    MySqlCommand cmdsql = ConnectManager.CreateCommande(mySqlConnection, sql);
                    cmdsql.Parameters.AddWithValue("@ID_LIGNE", _idLigne);
                    cmdsql.Parameters["@ID_LIGNE"].Direction = System.Data.ParameterDirection.Input;
                    MySqlDataReader mySqlDataReader = ConnectManager.ExecuteSelectRequete(cmdsql);
                    ConnectManager.CloseDataReader(mySqlDataReader);
                }
                catch (Exception e)
                {
                    throw new Exception("Error Bdd delete ligne tarification : " + e.Message);
                }
                finally
                {
                    ConnectManager.FermeConnection(mySqlConnection);
                }
            }
            return retour;
        }
        /// <summary>
        /// Deletes, in one statement, all lines whose ID_TARIFICATION equals the id, for example
        /// every line with ID_TARIFICATION 7, and leaves the parent row. Ids of 0 or below do
        /// nothing, and the result is always 0.
        /// </summary>
        public static int DeleteLigneTarificationByIdTarification(int _idTarification, string _connectionString)
        {
            int retour = 0;
            if (_idTarification > 0)
            {
                MySqlConnection mySqlConnection = null;
                string sql = "DELETE FROM " + m_NomTableLigneTarification;
                sql += " WHERE `ID_TARIFICATION` = @ID_TARIFICATION ";
                sql += ";";
                try
                {
                    if (_connectionString != null && _connectionString != "")
                    {
                        mySqlConnection = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        string strConnect = ConnectManager.GetConnectionInXmlFile();
                        if (strConnect != null && strConnect != "")
                        {
                            mySqlConnection = ConnectManager.InitialiseConnection(strConnect, false, true);
                        }
                    }
                    MySqlCommand cmdsql = ConnectManager.CreateCommande(mySqlConnection, sql);
                    cmdsql.Parameters.AddWithValue("@ID_TARIFICATION", _idTarification);
                    cmdsql.Parameters["@ID_TARIFICATION"].Direction = System.Data.ParameterDirection.Input;
                    MySqlDataReader mySqlDataReader = ConnectManager.ExecuteSelectRequete(cmdsql);
                    ConnectManager.CloseDataReader(mySqlDataReader);
                }
                catch (Exception e)
                {
                    throw new Exception("Error Bdd delete ligne tarification : " + e.Message);
                }
                finally
                {
                    ConnectManager.FermeConnection(mySqlConnection);
                }
            }
            return retour;
        }
        #endregion
        #endregion
    }
}
