/*
 * Loads, inserts, updates and deletes chains and their ordered blocks in two MySQL tables, using
 * the ConnectManager helpers for connections, commands and column reads. Each public method picks
 * a connection string (the argument when it is non-empty, otherwise one read from the XML file),
 * builds a parameterized statement, runs it through ExecuteSelectRequete, closes the reader, and
 * then closes the connection. A read first loads the chain row and then, if its id is positive,
 * calls ChercheBlockDeLaChaine, which opens a second connection to fill LstBlock. Inserts read the
 * new id back with GetLastInsertId on the same connection, and that method closes the connection.
 * Errors are rethrown as a plain Exception whose message has a prefix plus the inner message.
 */
using MySql.Data.MySqlClient;
using System;
using System.Collections.Generic;
using System.Data;
using System.Text;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.DataStd
{
    /// <summary>
    /// Class for get all method and clause sql for BlockChain
    /// </summary>
   
    public static class BlockChainData
    {
        /// <summary>
        /// Backtick-quoted table names that are concatenated directly into every statement; the
        /// block table name also qualifies the ORDER BY column in ChercheBlockDeLaChaine.
        /// </summary>
        private const string m_NomTableChain = "`blockchain_chain`";
        private const string m_NomTableBlock = "`blockchain_block`";

        /// <summary>
        /// Get chain and block with id 
        /// </summary>
        /// <param name="_idBlockChain"></param>
        /// <param name="_connectionString"></param>
        /// <returns></returns>
        public static BlockChain GetChaineById(int _idBlockChain, string _connectionString)
        {
            // Starts as null so the finally block can always pass it to FermeConnection, even when
            // setup throws before a connection is assigned.
            MySqlConnection conn = null;
            string requete = "SELECT * FROM " + m_NomTableChain;
            requete += " WHERE `ID_CHAINE` = @ID_CHAINE ";

            BlockChain bc = null;
            try
            {
                // A non-empty argument takes priority; a null or empty argument falls back to the
                // XML file. If both are empty, conn stays null.
                if (_connectionString != null && _connectionString != "")
                {
                    conn = ConnectManager.InitialiseConnection(_connectionString, false, true);
                }
                else
                {
                    string strConnection = ConnectManager.GetConnectionInXmlFile();
                    if (strConnection != null && strConnection != "")
                    {
                        conn = ConnectManager.InitialiseConnection(strConnection, false, true);
                    }
                }
                MySqlCommand cmd = ConnectManager.CreateCommande(conn, requete);
                cmd.Parameters.AddWithValue("@ID_CHAINE", _idBlockChain);
                cmd.Parameters["@ID_CHAINE"].Direction = ParameterDirection.Input;
                // CreateSingleChaine keeps the last row the reader returns and gives null when
                // there is no row.
                MySqlDataReader dr = ConnectManager.ExecuteSelectRequete(cmd);
                bc = CreateSingleChaine(dr);
                ConnectManager.CloseDataReader(dr);

                // Blocks are loaded only for a chain that was found and has a positive id. The
                // original _connectionString is passed on, so the block query picks its connection
                // by the same rule.
                if(bc != null && bc.IdChaine > 0)
                {
                    // ref lets the callee set LstBlock on this object. The callee opens its own
                    // connection while this one is still open, and this one is closed in the
                    // finally below.
                    ChercheBlockDeLaChaine(ref bc, _connectionString);
                }
            }
            catch (Exception exp)
            {
                // The caller receives only a new Exception with this prefix plus the inner
                // message; the original exception is not attached as InnerException.
                throw new Exception("Error Bdd select Blockchain : " + exp.Message);
            }
            finally
            {
                ConnectManager.FermeConnection(conn);
            }
            return bc;
        }

        /// <summary>
        /// Retourne une chaine via un filtre
        /// </summary>
        /// <param name="_filtre"></param>
        /// <param name="_connectionString"></param>
        /// <returns></returns>
        public static BlockChain GetChaineByFiltre(BlockChainFiltre _filtre, string _connectionString)
        {
            BlockChain bc = null;
            MySqlConnection conn = null;

            // A null filter returns null without touching the database.
            if (_filtre != null)
            {
                try
                {
                    // The alias S is required because every condition built by
                    // GetSqlConditionChaine refers to S.`...`.
                    string requete = "SELECT * FROM " + m_NomTableChain + " S";
                    requete += GetSqlConditionChaine(_filtre);
                    requete += ";";

                    if (_connectionString != null && _connectionString != "")
                    {
                        conn = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        string strConnection = ConnectManager.GetConnectionInXmlFile();
                        if (strConnection != null && strConnection != "")
                        {
                            conn = ConnectManager.InitialiseConnection(strConnection, false, true);
                        }
                    }
                    MySqlCommand cmd = ConnectManager.CreateCommande(conn, requete);
                    // All three parameters are bound whatever the filter holds, but the statement
                    // refers only to those whose condition was appended. For example, a filter
                    // restricting only the type uses @TYPE_CHAINE, and the other two bound values
                    // are ignored.
                    cmd.Parameters.AddWithValue("@ID_CHAINE", _filtre.IdChaine);
                    cmd.Parameters["@ID_CHAINE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ID_EXERCICE", _filtre.IdExerceComptable);
                    cmd.Parameters["@ID_EXERCICE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@TYPE_CHAINE", _filtre.TypeChaine);
                    cmd.Parameters["@TYPE_CHAINE"].Direction = ParameterDirection.Input;

                    MySqlDataReader dr = ConnectManager.ExecuteSelectRequete(cmd);
                    // A filter with no restriction adds no condition, so every chain row is read
                    // and only the last one is kept.
                    bc = CreateSingleChaine(dr);
                    ConnectManager.CloseDataReader(dr);

                    if (bc != null && bc.IdChaine > 0)
                    {
                        ChercheBlockDeLaChaine(ref bc, _connectionString);
                    }
                }
                catch (Exception exp)
                {
                    throw new Exception("Error Bdd get BlockChain by filtre : " + exp.Message);
                }
                finally
                {
                    ConnectManager.FermeConnection(conn);
                }
            }
            return bc;
        }


        /// <summary>
        /// Builds the condition text for GetChaineByFiltre by asking the filter which restrictions
        /// it holds. Each condition is passed to WHERE_AND_Condition with the same builder, and the
        /// parameter names must match the ones bound in GetChaineByFiltre.
        /// </summary>
        private static string GetSqlConditionChaine(BlockChainFiltre _filtre)
        {
            // The builder starts empty, so a filter with no restriction returns an empty string
            // and the query keeps no condition.
            StringBuilder m_sb = new StringBuilder();

            if (_filtre.HasRestrictionByIdChaine() == true)
            {
                // Conditions are added in a fixed order (chain id, then fiscal year id, then
                // type). A filter restricting the year and the type therefore gives two
                // conditions, on S.`ID_EXERCICE` and then on S.`TYPE_CHAINE`.
                ConnectManager.WHERE_AND_Condition(m_sb, " S.`ID_CHAINE` = @ID_CHAINE");
            }
            if (_filtre.HasRestrictionByIdExerciceComptable() == true)
            {
                ConnectManager.WHERE_AND_Condition(m_sb, " S.`ID_EXERCICE` = @ID_EXERCICE");
            }
            if (_filtre.HasRestrictionByTypeChaine())
            {
                ConnectManager.WHERE_AND_Condition(m_sb, " S.`TYPE_CHAINE` = @TYPE_CHAINE");
            }

            return m_sb.ToString();
        }

        /// <summary>
        /// Cherche les blocs de la chaine 
        /// </summary>
        /// <param name="_bc"></param>
        /// <param name="_connectionString"></param>
        private static void ChercheBlockDeLaChaine(ref BlockChain _bc, string _connectionString)
        {
            // Opens its own connection, independent of the caller's, and replaces _bc.LstBlock
            // with the blocks whose ID_CHAINE equals _bc.IdChaine.
            MySqlConnection conn = null;
            MySqlDataReader dr = null;
            string requete = "SELECT * FROM " + m_NomTableBlock;
            requete += " WHERE `ID_CHAINE` = @ID_CHAINE ";
            // Ascending order carries through CreateListBlock unchanged. Blocks stored with
            // BLOCK_ORDRE 3, 1, 2 end up in the list as 1, 2, 3, so index 0 holds the lowest
            // order.
            requete += " ORDER BY " + m_NomTableBlock + ".`BLOCK_ORDRE` ASC ";
            try
            {
                if (_connectionString != null && _connectionString != "")
                {
                    conn = ConnectManager.InitialiseConnection(_connectionString, false, true);
                }
                else
                {
                    string strConnection = ConnectManager.GetConnectionInXmlFile();
                    if (strConnection != null && strConnection != "")
                    {
                        conn = ConnectManager.InitialiseConnection(strConnection, false, true);
                    }
                }
                MySqlCommand cmd = ConnectManager.CreateCommande(conn, requete);
                cmd.Parameters.AddWithValue("@ID_CHAINE", _bc.IdChaine);
                cmd.Parameters["@ID_CHAINE"].Direction = ParameterDirection.Input;
                dr = ConnectManager.ExecuteSelectRequete(cmd);
                // Any existing list is overwritten. A chain with no blocks gets an empty list, not
                // null.
                _bc.LstBlock = CreateListBlock(dr);
                ConnectManager.CloseDataReader(dr);
            }
            catch (Exception exp)
            {
                // The same prefix as GetChaineById's own handler, so when a failure comes through
                // there the message carries the prefix twice.
                throw new Exception("Error Bdd select Blockchain : " + exp.Message);
            }
            finally
            {
                ConnectManager.FermeConnection(conn);
            }
        }

        /// <summary>
        /// Maps the reader to one chain. Each row read overwrites bc, so the result is the last
        /// row, and null when the reader is null or empty.
        /// </summary>
        private static BlockChain CreateSingleChaine(MySqlDataReader _dr)
        {
            BlockChain bc = null;
            try
            {
                if (_dr != null)
                {
                    // If a query returns two rows, the second replaces the first here. Callers
                    // relying on a single result need a query that matches at most one row.
                    while (_dr.Read() == true)
                    {
                        bc = new BlockChain();
                        // The GetSafe helpers read the named columns. The column names must match
                        // the chain table, and the same four are read in CreateListChaine.
                        bc.IdChaine = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_CHAINE");
                        bc.Libelle = ConnectManager.GetSafeStringNullValue(_dr, "LIBELLE");
                        bc.IdExerciceComptable = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_EXERCICE");
                        bc.TypeChaine = ConnectManager.GetSafeShortNullValue(_dr, "TYPE_CHAINE");
                    }
                }
            }
            catch (Exception exp)
            {
                throw new Exception("Error Bdd select Blockchain -> : CreateSingleChaine " + exp.Message);
            }
            return bc;
        }

        /// <summary>
        /// Maps the reader to one block in the same way: each row read replaces bl, so the last row
        /// wins, and null comes back for a null or empty reader.
        /// </summary>
        private static Block CreateSingleBlock(MySqlDataReader _dr)
        {
            Block bl = null;
            try
            {
                if (_dr != null)
                {
                    while (_dr.Read() == true)
                    {
                        bl = new Block();
                        bl.IdBlock = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_BLOCK");
                        bl.IdChaine = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_CHAINE");
                        bl.OrdreBlock = ConnectManager.GetSafeIntegerNullValue(_dr, "BLOCK_ORDRE");
                        bl.Hash = ConnectManager.GetSafeStringNullValue(_dr, "BLOCK_HASH");
                        bl.PreviousHash = ConnectManager.GetSafeStringNullValue(_dr, "PREVIOUS_BLOCK_HASH");
                        bl.Data = ConnectManager.GetSafeStringNullValue(_dr, "BLOCK_DATA");
                        bl.TimeStamp = ConnectManager.GetSafeDateValue(_dr, "BLOCK_TIMESTAMP");
                    }
                }
            }
            catch (Exception exp)
            {
                throw new Exception("Error Bdd select Blockchain -> : CreateSingleBlock" + exp.Message);
            }
            return bl;
        }

        /// <summary>
        /// Produces one chain per row in reader order, and an empty list (never null) when the
        /// reader is null or has no rows.
        /// </summary>
        private static List<BlockChain> CreateListChaine(MySqlDataReader _dr)
        {
            List<BlockChain> lstChaine = new List<BlockChain>();
            BlockChain bc = null;

            try
            {
                if (_dr != null)
                {
                    while (_dr.Read() == true)
                    {
                        bc = new BlockChain();

                        bc = new BlockChain();
                        bc.IdChaine = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_CHAINE");
                        bc.Libelle = ConnectManager.GetSafeStringNullValue(_dr, "LIBELLE");
                        bc.IdExerciceComptable = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_EXERCICE");
                        bc.TypeChaine = ConnectManager.GetSafeShortNullValue(_dr, "TYPE_CHAINE");

                        // The object is added only after all four fields are set, so every list
                        // entry holds one complete row.
                        lstChaine.Add(bc);
                    }
                }
            }
            catch (Exception exp)
            {
                throw new Exception("Error Bdd select Blockchain -> CreateListChaine: " + exp.Message);
            }
            return lstChaine;
        }

        /// <summary>
        /// Produces one block per row, keeping the reader's order, and an empty list when the
        /// reader is null or has no rows.
        /// </summary>
        private static List<Block> CreateListBlock(MySqlDataReader _dr)
        {
            List<Block> lstBlock = new List<Block>();
            Block bl = null;

            try
            {
                if (_dr != null)
                {
                    while (_dr.Read() == true)
                    {
                        // A new Block for each row keeps list entries separate; each added object
                        // holds one row's values.
                        bl = new Block();

                        bl.IdBlock = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_BLOCK");
                        bl.IdChaine = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_CHAINE");
                        bl.OrdreBlock = ConnectManager.GetSafeIntegerNullValue(_dr, "BLOCK_ORDRE");
                        bl.Hash = ConnectManager.GetSafeStringNullValue(_dr, "BLOCK_HASH");
                        bl.PreviousHash = ConnectManager.GetSafeStringNullValue(_dr, "PREVIOUS_BLOCK_HASH");
                        bl.Data = ConnectManager.GetSafeStringNullValue(_dr, "BLOCK_DATA");
                        // GetSafeDateValue handles the timestamp column, while the text columns go
                        // through GetSafeStringNullValue.
                        bl.TimeStamp = ConnectManager.GetSafeDateValue(_dr, "BLOCK_TIMESTAMP");

                        lstBlock.Add(bl);
                    }
                }
            }
            catch (Exception exp)
            {
                // Any failure during a read discards the rows gathered so far, because the partial
                // list is never returned.
                throw new Exception("Error Bdd select Blockchain -> CreateListBlock: " + exp.Message);
            }
            return lstBlock;
        }

        /// <summary>
        /// Enregistre une Chaine en db
        /// </summary>
        /// <param name="_b"></param>
        /// <param name="_connectionString"></param>
        /// <returns></returns>
        public static int Insert_Chain(BlockChain _b, string _connectionString)
        {
            // Stays 0 when _b is null, so 0 means nothing was inserted.
            int LastChainId = 0;
            MySqlConnection conn = null;

            if (_b != null)
            {
                // There is no column list, so the four values must follow the table's column
                // order: chain id, label, fiscal year, type.
                string requete = " INSERT INTO " + m_NomTableChain + " VALUES (@ID_CHAINE,@LIBELLE,@ID_EXERCICE,@TYPE_CHAINE) ";

                try
                {
                    if (_connectionString != null && _connectionString != "")
                    {
                        conn = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        string strConnection = ConnectManager.GetConnectionInXmlFile();
                        if (strConnection != null && strConnection != "")
                        {
                            conn = ConnectManager.InitialiseConnection(strConnection, false, true);
                        }
                    }
                    MySqlCommand cmd = ConnectManager.CreateCommande(conn, requete);
                    // The id is sent as null, and the id the row actually received is read back
                    // afterwards through LAST_INSERT_ID.
                    cmd.Parameters.AddWithValue("@ID_CHAINE", null);
                    cmd.Parameters["@ID_CHAINE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@LIBELLE", _b.Libelle);
                    cmd.Parameters["@LIBELLE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ID_EXERCICE", _b.IdExerciceComptable);
                    cmd.Parameters["@ID_EXERCICE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@TYPE_CHAINE", _b.TypeChaine);
                    cmd.Parameters["@TYPE_CHAINE"].Direction = ParameterDirection.Input;

                    // The INSERT goes through the reader-returning helper, and the reader is
                    // closed immediately because nothing is read from it.
                    ConnectManager.CloseDataReader(ConnectManager.ExecuteSelectRequete(cmd));

                    // This must be the same conn, because LAST_INSERT_ID is tracked per
                    // connection. GetLastInsertId also closes conn, which is why this method has
                    // no finally block.
                    LastChainId = GetLastInsertId(conn, m_NomTableChain);
                }
                catch (Exception exp)
                {
                    throw new Exception("Error Bdd insert Blockchain -> chaine : " + exp.Message);
                }
            }
            else 
            { 
                // Reached only for a null _b, giving the initial 0.
                return LastChainId; 
            }
            return LastChainId;
        }

        public static int Insert_Block(Block _b, string _connectionString)
        {
            int LastChainId = 0;
            MySqlConnection conn = null;

            // A block is inserted only when it belongs to a chain with a positive id; otherwise 0
            // is returned without a database call.
            if (_b != null && _b.IdChaine > 0)
            {
                // As in Insert_Chain, the seven values must follow the block table's column order,
                // since no column list is given.
                string requete = " INSERT INTO " + m_NomTableBlock + " VALUES (@ID_BLOCK, @ID_CHAINE, @BLOCK_ORDRE, @BLOCK_HASH,@PREVIOUS_BLOCK_HASH, @BLOCK_DATA, @BLOCK_TIMESTAMP) ";

                try
                {
                    if (_connectionString != null && _connectionString != "")
                    {
                        conn = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        string strConnection = ConnectManager.GetConnectionInXmlFile();
                        if (strConnection != null && strConnection != "")
                        {
                            conn = ConnectManager.InitialiseConnection(strConnection, false, true);
                        }
                    }
                    MySqlCommand cmd = ConnectManager.CreateCommande(conn, requete);
                    // The block id is sent as null. The value returned below comes from
                    // LAST_INSERT_ID, so LastChainId holds the new block's id here despite its
                    // name.
                    cmd.Parameters.AddWithValue("@ID_BLOCK", null);
                    cmd.Parameters["@ID_BLOCK"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ID_CHAINE", _b.IdChaine);
                    cmd.Parameters["@ID_CHAINE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@BLOCK_ORDRE", _b.OrdreBlock);
                    cmd.Parameters["@BLOCK_ORDRE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@BLOCK_HASH", _b.Hash);
                    cmd.Parameters["@BLOCK_HASH"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@PREVIOUS_BLOCK_HASH", _b.PreviousHash);
                    cmd.Parameters["@PREVIOUS_BLOCK_HASH"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@BLOCK_DATA", _b.Data);
                    cmd.Parameters["@BLOCK_DATA"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@BLOCK_TIMESTAMP", _b.TimeStamp);
                    cmd.Parameters["@BLOCK_TIMESTAMP"].Direction = ParameterDirection.Input;

                    // The reader is closed before GetLastInsertId runs its own query on the same
                    // connection.
                    ConnectManager.CloseDataReader(ConnectManager.ExecuteSelectRequete(cmd));

                    // GetLastInsertId closes conn on every path, so conn is not used after this
                    // line.
                    LastChainId = GetLastInsertId(conn, m_NomTableBlock);
                }
                catch (Exception exp)
                {
                    throw new Exception("Error Bdd insert Blockchain -> block : " + exp.Message);
                }
            }
            else 
            { 
                return LastChainId; 
            }
            return LastChainId;
        }

        /// <summary>
        /// Met a jour une chaine apres modif de celle ci
        /// </summary>
        /// <param name="_b"></param>
        /// <param name="_connectionString"></param>
        /// <returns></returns>
        public static int Update_Chaine(BlockChain _b, string _connectionString)
        {
            // No path in this method changes iNumber, so the returned value is 0 whether or not a
            // row was updated.
            int iNumber = 0;
            MySqlConnection conn = null;

            // Only a chain with a positive id is updated; otherwise nothing is sent to the
            // database.
            if (_b != null && _b.IdChaine > 0)
            {
                string requete = " UPDATE " + m_NomTableChain;
                requete += "SET `LIBELLE` = @LIBELLE, `ID_EXERCICE` = @ID_EXERCICE, `TYPE_CHAINE` = @TYPE_CHAINE";
                requete += " WHERE `ID_CHAINE` = @ID_CHAINE";
          
                try
                {
                    if (_connectionString != null && _connectionString != "")
                    {
                        conn = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        string strConnection = ConnectManager.GetConnectionInXmlFile();
                        if (strConnection != null && strConnection != "")
                        {
                            conn = ConnectManager.InitialiseConnection(strConnection, false, true);
                        }
                    }
                    MySqlCommand cmd = ConnectManager.CreateCommande(conn, requete);
                    // @ID_CHAINE is used only in the WHERE clause. The chain's own id is never
                    // rewritten; only the label, fiscal year and type change.
                    cmd.Parameters.AddWithValue("@ID_CHAINE", _b.IdChaine);
                    cmd.Parameters["@ID_CHAINE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@LIBELLE", _b.Libelle);
                    cmd.Parameters["@LIBELLE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ID_EXERCICE", _b.IdExerciceComptable);
                    cmd.Parameters["@ID_EXERCICE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@TYPE_CHAINE", _b.TypeChaine);
                    cmd.Parameters["@TYPE_CHAINE"].Direction = ParameterDirection.Input;

                    ConnectManager.CloseDataReader(ConnectManager.ExecuteSelectRequete(cmd));
                }
                catch (Exception exp)
                {
                    throw new Exception("Error Bdd update Blockchain -> Update_Chaine : " + exp.Message);
                }
                finally
                {
                    ConnectManager.FermeConnection(conn);
                }
            }
            return iNumber;
        }


        public static int Update_Block(Block _b, string _connectionString)
        {
            // As in Update_Chaine, no path changes iNumber, so the method returns 0.
            int iNumber = 0;
            MySqlConnection conn = null;

            // The guard checks the chain id, while the row to update is chosen by IdBlock through
            // @BLOCK_ID.
            if (_b != null && _b.IdChaine > 0)
            {
                string requete = " UPDATE " + m_NomTableBlock;
                // Every column except the key is rewritten, including ID_CHAINE, so an update can
                // move a block to another chain or change its position.
                requete += "SET `ID_CHAINE` = @ID_CHAINE,`BLOCK_ORDRE` = @BLOCK_ORDRE,`BLOCK_HASH` = @BLOCK_HASH,`PREVIOUS_BLOCK_HASH` = @PREVIOUS_BLOCK_HASH,";
                requete += " `BLOCK_DATA` = @BLOCK_DATA,`BLOCK_TIMESTAMP` = @BLOCK_TIMESTAMP";
                // The parameter is named @BLOCK_ID, not after the column, and the binding below
                // must use that exact name.
                requete += " WHERE `ID_BLOCK` = @BLOCK_ID";

                try
                {
                    if (_connectionString != null && _connectionString != "")
                    {
                        conn = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        string strConnection = ConnectManager.GetConnectionInXmlFile();
                        if (strConnection != null && strConnection != "")
                        {
                            conn = ConnectManager.InitialiseConnection(strConnection, false, true);
                        }
                    }
                    MySqlCommand cmd = ConnectManager.CreateCommande(conn, requete);
                    cmd.Parameters.AddWithValue("@BLOCK_ID", _b.IdBlock);
                    cmd.Parameters["@BLOCK_ID"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ID_CHAINE", _b.IdChaine);
                    cmd.Parameters["@ID_CHAINE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@BLOCK_ORDRE", _b.OrdreBlock);
                    cmd.Parameters["@BLOCK_ORDRE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@BLOCK_HASH", _b.Hash);
                    cmd.Parameters["@BLOCK_HASH"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@PREVIOUS_BLOCK_HASH", _b.PreviousHash);
                    cmd.Parameters["@PREVIOUS_BLOCK_HASH"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@BLOCK_DATA", _b.Data);
                    cmd.Parameters["@BLOCK_DATA"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@BLOCK_TIMESTAMP", _b.TimeStamp);
                    cmd.Parameters["@BLOCK_TIMESTAMP"].Direction = ParameterDirection.Input;

                    ConnectManager.CloseDataReader(ConnectManager.ExecuteSelectRequete(cmd));
                }
                catch (Exception exp)
                {
                    throw new Exception("Error Bdd update Blockchain -> Update_Block : " + exp.Message);
                }
                finally
                {
                    ConnectManager.FermeConnection(conn);
                }
            }
            return iNumber;
        }

        /// <summary>
        /// Methode de suppression d'une chaine avec son id
        /// </summary>
        /// <param name="_idChain"></param>
        /// <param name="_connectionString"></param>
        /// <returns></returns>
        public static int DeleteBlockChainByIdChain(int _idChain, string _connectionString)
        {
            int iNumber = 0;
            // Ids of zero or less skip the database and return 0.
            if (_idChain > 0)
            {
                MySqlConnection conn = null;
                string requete = "DELETE FROM " + m_NomTableChain + " WHERE `ID_CHAINE` = @ID_CHAINE ";

                try
                {
                    if (_connectionString != null && _connectionString != "")
                    {
                        conn = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        string strConnection = ConnectManager.GetConnectionInXmlFile();
                        if (strConnection != null && strConnection != "")
                        {
                            conn = ConnectManager.InitialiseConnection(strConnection, false, true);
                        }
                    }
                    MySqlCommand cmd = ConnectManager.CreateCommande(conn, requete);
                    cmd.Parameters.AddWithValue("@ID_CHAINE", _idChain);
                    cmd.Parameters["@ID_CHAINE"].Direction = ParameterDirection.Input;

                    // The chain row is deleted before its blocks, using this method's own
                    // connection.
                    ConnectManager.CloseDataReader(ConnectManager.ExecuteSelectRequete(cmd));

                    // DeleteBlockByIdChain opens its own connection and runs as a separate
                    // statement. If it fails, its wrapped message is wrapped again by the handler
                    // below, so both prefixes appear.
                    DeleteBlockByIdChain(_idChain, _connectionString);
                }
                catch (Exception exp)
                {
                    throw new Exception("Error Bdd delete DeleteBlockChainByIdChain : " + exp.Message);
                }
                finally
                {
                    ConnectManager.FermeConnection(conn);
                }
            }
            // Returns 0 on every path; the value does not report how many rows were removed.
            return iNumber;
        }

        /// <summary>
        /// Methode de suppression des blocs d'une chaine avec son id
        /// </summary>
        /// <param name="_idChain"></param>
        /// <param name="_connectionString"></param>
        /// <returns></returns>
        public static int DeleteBlockByIdChain(int _idChain, string _connectionString)
        {
            int iNumber = 0;
            // Ids of zero or less return 0 without a query.
            if (_idChain > 0)
            {
                MySqlConnection conn = null;
                // Removes every block of the chain in one statement, whatever its BLOCK_ORDRE.
                string requete = "DELETE FROM "+ m_NomTableBlock +" WHERE `ID_CHAINE` = @ID_CHAINE ";

                try
                {
                    if (_connectionString != null && _connectionString != "")
                    {
                        conn = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        string strConnection = ConnectManager.GetConnectionInXmlFile();
                        if (strConnection != null && strConnection != "")
                        {
                            conn = ConnectManager.InitialiseConnection(strConnection, false, true);
                        }
                    }
                    MySqlCommand cmd = ConnectManager.CreateCommande(conn, requete);
                    cmd.Parameters.AddWithValue("@ID_CHAINE", _idChain);
                    cmd.Parameters["@ID_CHAINE"].Direction = ParameterDirection.Input;

                    ConnectManager.CloseDataReader(ConnectManager.ExecuteSelectRequete(cmd));
                }
                catch (Exception exp)
                {
                    throw new Exception("Error Bdd delete DeleteBlockByIdChain : " + exp.Message);
                }
                finally
                {
                    ConnectManager.FermeConnection(conn);
                }
            }
            return iNumber;
        }

        /// <summary>
        /// Supprime un bloc via son id
        /// </summary>
        /// <param name="_idBlock"></param>
        /// <param name="_connectionString"></param>
        /// <returns></returns>
        public static int DeleteBlockByIdBlock(int _idBlock, string _connectionString)
        {
            int iNumber = 0;
            // Ids of zero or less return 0 without a query.
            if (_idBlock > 0)
            {
                MySqlConnection conn = null;
                // Deletes a single block by its key. The remaining blocks of that chain keep their
                // BLOCK_ORDRE and hash values as they are.
                string requete = "DELETE FROM " + m_NomTableBlock + " WHERE `ID_BLOCK` = @ID_BLOCK";

                try
                {
                    if (_connectionString != null && _connectionString != "")
                    {
                        conn = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        string strConnection = ConnectManager.GetConnectionInXmlFile();
                        if (strConnection != null && strConnection != "")
                        {
                            conn = ConnectManager.InitialiseConnection(strConnection, false, true);
                        }
                    }
                    MySqlCommand cmd = ConnectManager.CreateCommande(conn, requete);
                    cmd.Parameters.AddWithValue("@ID_BLOCK", _idBlock);
                    cmd.Parameters["@ID_BLOCK"].Direction = ParameterDirection.Input;

                    ConnectManager.CloseDataReader(ConnectManager.ExecuteSelectRequete(cmd));
                }
                catch (Exception exp)
                {
                    throw new Exception("Error Bdd delete DeleteBlockByIdBlock : " + exp.Message);
                }
                finally
                {
                    ConnectManager.FermeConnection(conn);
                }
            }
            return iNumber;
        }

        /// <summary>
        /// Methode de recuperation du dernier id d'un insert
        /// </summary>
        /// <param name="_conn"></param>
        /// <param name="_nomTable"></param>
        /// <returns></returns>
        public static int GetLastInsertId(MySqlConnection _conn, string _nomTable)
        {
            // Stays 0 when _conn is null or the query returns no rows.
            int Id = 0;
            MySqlDataReader dr = null;

            // LAST_INSERT_ID reports the last generated id on this connection. Because of the FROM
            // clause, the query returns one row per row in the table, each with the same value,
            // and an empty table returns no row, leaving Id at 0.
            string requete = "SELECT LAST_INSERT_ID() AS LAST_ID FROM " + _nomTable;
            try
            {
                if (_conn != null)
                {
                    dr = ConnectManager.ExecuteSelectRequete(ConnectManager.CreateCommande(_conn, requete));
                    // Every row carries the same value, so keeping the last one gives the same
                    // result as keeping the first.
                    while (dr.Read() == true)
                    {
                        Id = dr.GetInt32("LAST_ID");
                    }
                }
            }
            catch (MySqlException exp)
            {
                throw new Exception("Error request GetLastInsertBlockChainId to Database : " + exp.ToString());
            }
            finally
            {
                // Closes the caller's connection on every path, so callers must not use _conn
                // after this call.
                ConnectManager.FermeConnection(_conn);
            }
            return Id;
        }

    }
}
