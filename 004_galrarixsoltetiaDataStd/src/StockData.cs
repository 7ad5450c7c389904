/*
 * Reads and writes stock movement rows in a MySQL database through the ConnectManager helpers.
 * Each public method picks a connection string, opens a connection, builds a parameterised
 * command, runs it, and closes the connection in a finally block. The connection string is the
 * argument, or one from ConnectManager.GetConnectionInXmlFile when the argument is null or empty.
 * Reads join each movement to its event, so the results also carry the event's start date, end
 * date and label; GetMouvementListByFiltre turns a filter object into condition text through
 * GetSqlConditionMouvement. Any failure is rethrown as a System.Exception whose message starts
 * with a per-operation prefix followed by the original message.
 */
using System;
using System.Text;
using System.Data;
using MySql.Data.MySqlClient;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.DataStd
{
    /// <summary>
    /// Holds only constant table names, so its methods share no state between calls and can be
    /// called in any order.
    /// </summary>
    public static class StockData
    {
        ////////////////////////////
        // Constantes des tables
        ////////////////////////////
        private const String m_NomTableMouveStock = "`stock_mouvement`";
        private const String m_NomTableEvt = "`evenement`";

        //////////////////////////////
        // Mouvement
        //////////////////////////////
        /// <summary>
        /// Fonction permettant de récupérer le MouvementStock de la bdd
        /// </summary>
        /// <param name="_idMouvement"></param>
        /// <param name="_connectionString"></param>
        /// <returns>un mouvementStock</returns>
        public static MouvementStock GetMouvementById(int _idMouvement, String _connectionString)
        {
            // Stays null if both the argument and the XML-file connection string are null or
            // empty, and is then handed to CreateCommande and FermeConnection as null.
            MySqlConnection cnx = null;
            // The INNER JOIN drops a movement whose ID_EVT has no matching event row, so such a
            // movement comes back as null just like an unknown id; the event label is aliased
            // LIBELLE_EVT because that is the column name the row readers look up.
            String sSql = "SELECT S.*, E.`DATE_DEBUT`, E.`DATE_FIN`, E.`LIBELLE` AS LIBELLE_EVT FROM `stock_mouvement` S ";
            sSql += "INNER JOIN `evenement` E ON E.`ID_EVT` = S.`ID_EVT` ";
            sSql += " WHERE `ID_MOUVEMENT` = @ID_MOUVEMENT ";

            MouvementStock value = null;
            try
            {
                // Récupération Paramètres connexion et Ouverture de la base de données
                if (_connectionString != null && _connectionString != "")
                {
                    cnx = ConnectManager.InitialiseConnection(_connectionString, false, true);
                }
                else
                {
                    String sConnectString = ConnectManager.GetConnectionInXmlFile();
                    if (sConnectString != null && sConnectString != "")
                    {
                        cnx = ConnectManager.InitialiseConnection(sConnectString, false, true);
                    }
                }
                MySqlCommand cmd = ConnectManager.CreateCommande(cnx, sSql);
                // Les parametres de la requete
                cmd.Parameters.AddWithValue("@ID_MOUVEMENT", _idMouvement);
                // Input is already the default direction for a new parameter, so this line
                // restates it.
                cmd.Parameters["@ID_MOUVEMENT"].Direction = ParameterDirection.Input;


                // The reader is consumed right away, inside the try, because it has to be read
                // before CloseDataReader and before the finally block closes the connection.
                MySqlDataReader dr = ConnectManager.ExecuteSelectRequete(cmd);

                // Création d'un mouvement a partir du résultat de la requete Mysql
                value = CreateSingleMouvement(dr);

                ConnectManager.CloseDataReader(dr);
            }
            catch (System.Exception dbEx)
            {
                // Callers receive a plain System.Exception carrying only the prefixed message
                // text, so they cannot catch a MySqlException type from this method.
                throw new System.Exception("Error Bdd select mouvement stock : " + dbEx.Message);
            }
            finally
            {
                ConnectManager.FermeConnection(cnx);
            }
            // Null when no joined row matches the id.
            return value;
        }

        /// <summary>
        /// Returns null, not an empty list, when the filter is null; otherwise a list that is empty
        /// when nothing matches. If every Has… check on the filter is false, the condition text is
        /// empty and every movement with a matching event is returned.
        /// </summary>
        public static MouvementStockList GetMouvementListByFiltre(MouvementStockFiltre _filtre, String _connectionString)
        {
            MouvementStockList list = null;
            if (_filtre != null)
            {
                MySqlConnection cnx = null;
                String sSql = string.Empty;
                try
                {
                    sSql = "SELECT S.*, E.`DATE_DEBUT`, E.`DATE_FIN`, E.`LIBELLE` AS LIBELLE_EVT FROM `stock_mouvement` S ";
                    sSql += "INNER JOIN `evenement` E ON E.`ID_EVT` = S.`ID_EVT` ";
                    // The returned text is appended straight after the join clause, with no WHERE
                    // keyword added here.
                    sSql += GetSqlConditionMouvement(_filtre);

                    // Récupération Paramètres connexion et Ouverture de la base de données
                    if (_connectionString != null && _connectionString != "")
                    {
                        cnx = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        String sConnectString = ConnectManager.GetConnectionInXmlFile();
                        if (sConnectString != null && sConnectString != "")
                        {
                            cnx = ConnectManager.InitialiseConnection(sConnectString, false, true);
                        }
                    }
                    MySqlCommand cmd = ConnectManager.CreateCommande(cnx, sSql);
                    // Les parametres de la requete
                    cmd.Parameters.AddWithValue("@ID_MOUVEMENT", _filtre.IdMouvement);
                    cmd.Parameters["@ID_MOUVEMENT"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ID_EVT", _filtre.IdEvt);
                    cmd.Parameters["@ID_EVT"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ID_ITEM", _filtre.IdItem);
                    cmd.Parameters["@ID_ITEM"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ID_ACC", _filtre.IdAccessoire);
                    cmd.Parameters["@ID_ACC"].Direction = ParameterDirection.Input;
                    // Both date bounds are bound every time; the range condition uses both, while
                    // the single-bound conditions use only one.
                    cmd.Parameters.AddWithValue("@DATE_DEBUT_PRISE_COMPTE", _filtre.DateDebutPriseEnCompteEvt);
                    cmd.Parameters["@DATE_DEBUT_PRISE_COMPTE"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@DATE_FIN_PRISE_COMPTE", _filtre.DateFinPriseEnCompteEvt);
                    cmd.Parameters["@DATE_FIN_PRISE_COMPTE"].Direction = ParameterDirection.Input;

                    MySqlDataReader dr = ConnectManager.ExecuteSelectRequete(cmd);

                    // Création de la liste de mouvements a partir du résultat de la requete Mysql
                    list = CreateListMouvement(dr);

                    ConnectManager.CloseDataReader(dr);
                }
                catch (System.Exception dbEx)
                {
                    throw new System.Exception("Error Bdd createRechercheResult -> Item : " + dbEx.Message);
                }
                finally
                {
                    ConnectManager.FermeConnection(cnx);
                }
            }

            return list;
        }

        /// <summary>
        /// Builds the condition text from the filter's Has… checks, one or more fragments per
        /// active restriction, each handed in turn to ConnectManager.WHERE_AND_Condition with the
        /// same builder, in the order below. Fragments only name parameters; their values are bound
        /// by the caller.
        /// </summary>
        private static string GetSqlConditionMouvement(MouvementStockFiltre _filtre)
        {
            StringBuilder sSql = new StringBuilder();

            if (_filtre.HasRestrictionByIdMouvement())
            {
                ConnectManager.WHERE_AND_Condition(sSql, " S.`ID_MOUVEMENT` = @ID_MOUVEMENT");
            }
            if (_filtre.HasRestrictionByIdEvt())
            {
                ConnectManager.WHERE_AND_Condition(sSql, " S.`ID_EVT` = @ID_EVT");
            }
            if (_filtre.HasRestrictionByIdItem())
            {
                // An item restriction adds two fragments: the movement's own ID_ITEM equals the
                // id, and the id appears in the event's comma-separated ITEMS_LIER. FIND_IN_SET
                // gives the 1-based position or 0 when absent, e.g. id 7 in "3,7,12" gives 2 and
                // passes.
                ConnectManager.WHERE_AND_Condition(sSql, " S.`ID_ITEM` = @ID_ITEM ");
                string sCond = " (";
                sCond +=" (FIND_IN_SET (@ID_ITEM, E.`ITEMS_LIER`) > 0) ";
                sCond += ") ";
                ConnectManager.WHERE_AND_Condition(sSql, sCond);
            }
            if (_filtre.HasRestrictionByIdAccessoire())
            {
                ConnectManager.WHERE_AND_Condition(sSql, " S.`ID_ACC` = @ID_ACC");
            }

            // Keeps events that overlap the period: start inside it, end inside it, or spanning
            // it. For 1–10 March, an event 25 Feb–5 Mar passes on its end, one 20 Feb–20 Mar on
            // the third branch, and 11–15 Mar fails all three. The unqualified DATE_DEBUT/DATE_FIN
            // resolve to E, since the insert shows stock_mouvement holds only six movement
            // columns.
            if (_filtre.HasRestrictionByPlageDatePriseEnCompteEvt())
            {
                string cond = "";
                cond += "(";
                cond += " (E.`DATE_DEBUT` >= @DATE_DEBUT_PRISE_COMPTE AND E.`DATE_DEBUT` <= @DATE_FIN_PRISE_COMPTE ) ";
                cond += " OR (`DATE_FIN` >= @DATE_DEBUT_PRISE_COMPTE AND `DATE_FIN` <= @DATE_FIN_PRISE_COMPTE ) ";
                cond += " OR (`DATE_DEBUT` < @DATE_DEBUT_PRISE_COMPTE AND `DATE_FIN` >  @DATE_FIN_PRISE_COMPTE ) ";
                cond += " )";
                ConnectManager.WHERE_AND_Condition(sSql, cond);
            }
            else
            {
                // Reached only when the range check is false; each single bound is then tested on
                // its own. With a start bound of 1 March, an event 20 Feb–5 Mar passes on the
                // second branch, while one 20–28 Feb fails, as does one ending exactly on 1 March,
                // because DATE_FIN must be strictly after the bound.
                if (_filtre.HasRestrictionByDateDebutPriseEnCompteEvt())
                {
                    string cond = "";
                    cond += "(";
                    cond += "(E.`DATE_DEBUT` >= @DATE_DEBUT_PRISE_COMPTE) ";
                    cond += " OR (E.`DATE_DEBUT` < @DATE_DEBUT_PRISE_COMPTE AND E.`DATE_FIN` > @DATE_DEBUT_PRISE_COMPTE ) ";
                    cond += ")";
                    ConnectManager.WHERE_AND_Condition(sSql, cond);
                }

                // End bound alone keeps events ending on or before it, or starting before and
                // ending after it. With 10 March, an event 5–12 Mar passes on the second branch
                // and one 11–15 Mar fails.
                if (_filtre.HasRestrictionByDateFinPriseEnCompteEvt())
                {
                    string cond = "";
                    cond += "(";
                    cond += "(E.`DATE_FIN` <= @DATE_FIN_PRISE_COMPTE ) ";
                    cond += " OR (E.`DATE_DEBUT` < @DATE_FIN_PRISE_COMPTE AND E.`DATE_FIN` > @DATE_FIN_PRISE_COMPTE ) ";
                    cond += ")";
                    ConnectManager.WHERE_AND_Condition(sSql, cond);
                }
            }

            // Empty string when no restriction is active.
            return sSql.ToString();
        }

        /// <summary>
        /// Fonction permettant de récupérer un MouvementStock à partir d'un reader de base de données Mysql
        /// </summary>
        /// <param name="_dr">contient toutes les données en bdd sur le MouvementStock à créer</param>
        /// <returns>un MouvementStock</returns>
        private static MouvementStock CreateSingleMouvement(MySqlDataReader _dr)
        {
            // Reads every row and keeps the last one, so a query on a single id yields that row;
            // with no rows or a null reader the result stays null.
            MouvementStock value = null;
            try
            {
                if (_dr != null)
                {
                    while (_dr.Read())
                    {
                        // Création d'un mouvement
                        value = new MouvementStock();

                        // Columns are read by name, so renaming a column or the LIBELLE_EVT alias
                        // in a query must be matched here and in CreateListMouvement.
                        value.IdMouvement = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_MOUVEMENT");
                        value.IdEvt = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_EVT");
                        value.IdItem = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_ITEM");
                        value.IdAccessoire = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_ACC");
                        value.QtyEntreeStock = ConnectManager.GetSafeIntegerNullValue(_dr, "QTY_ENTREE_STOCK");
                        value.QtySortieStock = ConnectManager.GetSafeIntegerNullValue(_dr, "QTY_SORTIE_STOCK");
                        value.DateDebutEvt = ConnectManager.GetSafeDateValue(_dr, "DATE_DEBUT");
                        value.DateFinEvt = ConnectManager.GetSafeDateValue(_dr, "DATE_FIN");
                        value.LibelleEvt = ConnectManager.GetSafeStringNullValue(_dr, "LIBELLE_EVT");
                    }
                }                
            }
            catch (System.Exception connEx)
            {
                // Errors while reading rows are rewrapped here and then rewrapped again by the
                // calling method's own catch, so the final message carries both prefixes.
                throw new System.Exception("Error Bdd create single -> : MouvementStock " + connEx.Message);
            }
            return value;
        }

        private static MouvementStockList CreateListMouvement(MySqlDataReader _dr)
        {
            // Unlike CreateSingleMouvement, always returns a list object: empty for a null reader
            // or no rows, otherwise one entry per row in reader order.
            MouvementStockList list = new MouvementStockList();
            MouvementStock value = null;

            try
            {
                if (_dr != null)
                {
                    while (_dr.Read())
                    {
                        // Création d'un mouvement et insertion dans la collection (liste Mouvement)
                        value = new MouvementStock();

                        value.IdMouvement = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_MOUVEMENT");
                        value.IdEvt = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_EVT");
                        value.IdItem = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_ITEM");
                        value.IdAccessoire = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_ACC");
                        value.QtyEntreeStock = ConnectManager.GetSafeIntegerNullValue(_dr, "QTY_ENTREE_STOCK");
                        value.QtySortieStock = ConnectManager.GetSafeIntegerNullValue(_dr, "QTY_SORTIE_STOCK");
                        value.DateDebutEvt = ConnectManager.GetSafeDateValue(_dr, "DATE_DEBUT");
                        value.DateFinEvt = ConnectManager.GetSafeDateValue(_dr, "DATE_FIN");
                        value.LibelleEvt = ConnectManager.GetSafeStringNullValue(_dr, "LIBELLE_EVT");

                        list.Add(value);
                    }
                }
            }
            catch (System.Exception connEx)
            {
                throw new System.Exception("Error Bdd create list -> : MouvementStock: " + connEx.Message);
            }
            return list;
        }


        /// <summary>
        /// Fonction permettant d'insérer un MouvementStock dans la base de données 
        /// </summary>
        /// <param name="_value">le MouvementStock à insérer</param>
        /// <param name="_connectionString">chaine de connection</param>
        /// <returns>l'id du MouvementStock (ou 0 en cas d'echec)</returns>
        public static int InsertMouvement(MouvementStock _value, String _connectionString)
        {
            // Stays 0 when _value is null, which the doc comment treats as failure.
            int lsLastInsertId = 0;
            MySqlConnection cnx = null;
            if (_value != null)
            {
                // No column list is given, so the six values are matched to the table's columns by
                // position; their order must follow the table definition, and a column added to
                // the table would need a matching value here.
                String sSql = " INSERT INTO `stock_mouvement` ";
                sSql += " VALUES (@ID_MOUVEMENT,@ID_EVT,@ID_ITEM,@ID_ACC,@QTY_ENTREE_STOCK,@QTY_SORTIE_STOCK) ";
                

                try
                {
                    // Récupération Paramètres connexion et Ouverture de la base de données
                    if (_connectionString != null && _connectionString != "")
                    {
                        cnx = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        String sConnectString = ConnectManager.GetConnectionInXmlFile();
                        if (sConnectString != null && sConnectString != "")
                        {
                            cnx = ConnectManager.InitialiseConnection(sConnectString, false, true);
                        }
                    }
                    MySqlCommand cmd = ConnectManager.CreateCommande(cnx, sSql);
                    // Les parametres de la requete                    
                    cmd.Parameters.AddWithValue("@ID_MOUVEMENT", null);
                    // The key is sent as NULL and any IdMouvement already set on _value is
                    // ignored; the new row's id is read back after the insert.
                    cmd.Parameters["@ID_MOUVEMENT"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ID_EVT", _value.IdEvt);
                    cmd.Parameters["@ID_EVT"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ID_ITEM", _value.IdItem);
                    cmd.Parameters["@ID_ITEM"].Direction = ParameterDirection.Input;

                    cmd.Parameters.AddWithValue("@ID_ACC", _value.IdAccessoire);
                    cmd.Parameters["@ID_ACC"].Direction = ParameterDirection.Input;

                    cmd.Parameters.AddWithValue("@QTY_ENTREE_STOCK", _value.QtyEntreeStock);
                    cmd.Parameters["@QTY_ENTREE_STOCK"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@QTY_SORTIE_STOCK", _value.QtySortieStock);
                    cmd.Parameters["@QTY_SORTIE_STOCK"].Direction = ParameterDirection.Input;
                    
                    // The insert runs through ExecuteSelectRequete like the reads, and the
                    // returned reader is closed at once before the connection is used again.
                    ConnectManager.CloseDataReader(ConnectManager.ExecuteSelectRequete(cmd));
                    // GetLastInsertId receives the same cnx, so this call must stay before the
                    // finally block closes the connection.
                    lsLastInsertId = ConnectManager.GetLastInsertId(cnx, StockData.m_NomTableMouveStock);
                }
                catch (Exception eEx)
                {
                    throw new Exception("Error Bdd insert mouvement stock : " + eEx.Message);
                }
                finally
                {
                    ConnectManager.FermeConnection(cnx);
                }                
            }
            else
            {
                // A null value returns 0 without opening any connection.
                return lsLastInsertId;
            }

            return lsLastInsertId;
        }

        
        /// <summary>
        /// Fonction permettant de modifier un mouvementStock dans la base de données
        /// </summary>
        /// <param name="_value">valeur a modifier</param>
        /// <param name="_connectionString">chaine de connection</param>
        /// <returns>0</returns>
        public static int UpdateMouvement(MouvementStock _value, String _connectionString)
        {
            // Never changed, so the method returns 0 whether or not a row was updated; failures
            // show up only as exceptions.
            int liRetour = 0;
            MySqlConnection cnx = null;
            // A null value or an IdMouvement of 0 or less skips the database entirely.
            if (_value != null && _value.IdMouvement > 0)
            {
                // Every non-key column is overwritten with the current fields of _value, so the
                // caller must pass a fully filled object, not just the changed fields.
                String sSql = " UPDATE `stock_mouvement`";
                sSql += "SET `ID_EVT` = @ID_EVT,`ID_ITEM` = @ID_ITEM,`ID_ACC` = @ID_ACC,";
                sSql += "`QTY_ENTREE_STOCK` = @QTY_ENTREE_STOCK,`QTY_SORTIE_STOCK` = @QTY_SORTIE_STOCK";
                sSql += " WHERE `ID_MOUVEMENT` = @ID_MOUVEMENT";

                try
                {
                    // Récupération Paramètres connexion et Ouverture de la base de données
                    if (_connectionString != null && _connectionString != "")
                    {
                        cnx = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        String sConnectString = ConnectManager.GetConnectionInXmlFile();
                        if (sConnectString != null && sConnectString != "")
                        {
                            cnx = ConnectManager.InitialiseConnection(sConnectString, false, true);
                        }
                    }
                    MySqlCommand cmd = ConnectManager.CreateCommande(cnx, sSql);
                    // Les parametres de la requete
                    cmd.Parameters.AddWithValue("@ID_MOUVEMENT", _value.IdMouvement);
                    cmd.Parameters["@ID_MOUVEMENT"].Direction = ParameterDirection.Input;

                    cmd.Parameters.AddWithValue("@ID_EVT", _value.IdEvt);
                    cmd.Parameters["@ID_EVT"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ID_ITEM", _value.IdItem);
                    cmd.Parameters["@ID_ITEM"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@ID_ACC", _value.IdAccessoire);
                    cmd.Parameters["@ID_ACC"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@QTY_ENTREE_STOCK", _value.QtyEntreeStock);
                    cmd.Parameters["@QTY_ENTREE_STOCK"].Direction = ParameterDirection.Input;
                    cmd.Parameters.AddWithValue("@QTY_SORTIE_STOCK", _value.QtySortieStock);
                    cmd.Parameters["@QTY_SORTIE_STOCK"].Direction = ParameterDirection.Input;

                    // An id that matches no row updates nothing and raises no error, so the caller
                    // cannot tell it apart from a successful update.
                    ConnectManager.CloseDataReader(ConnectManager.ExecuteSelectRequete(cmd));
                }
                catch (Exception e)
                {
                    throw new Exception("Error Bdd update mouvement stock : " + e.Message);
                }
                finally
                {
                    ConnectManager.FermeConnection(cnx);
                }
            }

            return liRetour;
        }

        /// <summary>
        /// Fonction permettant de supprimer un mouvement dans la base de données
        /// string _connectionString : la chaine de connection; elle et decomposée pour l'ouverture de la connection
        /// </summary>
        /// <param name="_id">id du mouvement a supprimer</param>
        /// <param name="_connectionString">chaine de connection</param>
        /// <returns>0</returns>
        public static int DeleteMouvement(int _id, String _connectionString)
        {
            // Never changed, so the method always returns 0; failures surface only as exceptions.
            int liRetour = 0;
            // Ids of 0 or less are ignored without opening a connection.
            if (_id > 0)
            {
                MySqlConnection cnx = null;
                // Removes only the movement row; the linked event row is left untouched.
                String sSql = "DELETE FROM `stock_mouvement` WHERE `ID_MOUVEMENT` = @ID_MOUVEMENT ";               

                try
                {
                    // Récupération Paramètres connexion et Ouverture de la base de données
                    if (_connectionString != null && _connectionString != "")
                    {
                        cnx = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        String sConnectString = ConnectManager.GetConnectionInXmlFile();
                        if (sConnectString != null && sConnectString != "")
                        {
                            cnx = ConnectManager.InitialiseConnection(sConnectString, false, true);
                        }
                    }
                    MySqlCommand cmd = ConnectManager.CreateCommande(cnx, sSql);
                    // Les parametres de la requete
                    cmd.Parameters.AddWithValue("@ID_MOUVEMENT", _id);
                    cmd.Parameters["@ID_MOUVEMENT"].Direction = ParameterDirection.Input;

                    // A missing id deletes nothing and raises no error, so the caller cannot tell
                    // it apart from a successful delete.
                    ConnectManager.CloseDataReader(ConnectManager.ExecuteSelectRequete(cmd));
                }
                catch (Exception e)
                {
                    throw new Exception("Error Bdd delete mouvement stock : " + e.Message);
                }
                finally
                {
                    // Runs on success and on failure, so the connection opened above is released
                    // even when the delete throws.
                    ConnectManager.FermeConnection(cnx);
                }
            }

            return liRetour;
        }
    }
}
