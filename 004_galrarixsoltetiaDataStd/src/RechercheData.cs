/*
 * Runs a keyword or id search over three MySQL tables (items, events and clients) and gathers the
 * matches into one RechercheResultList of display-ready RechercheResult entries.
 * GetRechercheResultListByFiltre calls the three RechercheFor methods in a fixed order and passes
 * them the same list, so each one appends its own rows. Each RechercheFor method builds a SELECT
 * from a table constant and a condition string, opens one connection, binds the filter values as
 * parameters and hands the reader to a CreateListObj method. That method maps each row onto a
 * typed object and a one-line label. The CreateLSingleObj methods map a reader onto a single
 * result instead of a list.
 */
using System;
using System.Data;
using System.Text;
using MySql.Data.MySqlClient;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.DataStd
{
    /// <summary>
    /// Holds no state beyond the three table-name constants, so calls share nothing except the list
    /// the caller passes through.
    /// </summary>
    public static class RechercheData
    {
        /// <summary>
        /// Table names keep MySQL backtick quoting because they are joined directly into the SELECT
        /// text after "FROM ".
        /// </summary>
        private const string m_NomTableItem = "`item`";
        private const string m_NomTableEvt = "`evenement`";
        private const string m_NomTableClient = "`client`";

        /// <summary>
        /// Returns the combined matches for _filtre: item rows first, then event rows, then client
        /// rows, because the searches run in that order. A null filter makes every search skip,
        /// which gives an empty list. When _connectionString is null or empty, each search falls
        /// back to the string returned by ConnectManager.GetConnectionInXmlFile.
        /// </summary>
        public static RechercheResultList GetRechercheResultListByFiltre(RechercheResultFiltre _filtre,
                                                                            string _connectionString)
        {
            // Created once here and shared by reference with all three searches, which add to it
            // and never replace it.
            RechercheResultList lstResult = new RechercheResultList();
            try
            {
                //-------------------------------------------
                RechercheForItem(_filtre, _connectionString, lstResult);
                //-------------------------------------------
                RechercheForEvt(_filtre, _connectionString, lstResult);
                //-------------------------------------------
                RechercheForClient(_filtre, _connectionString, lstResult);
                //-------------------------------------------
            }
            catch (Exception)
            {
                // Rethrows unchanged, so an exception from any search reaches the caller and the
                // partly filled list is not returned.
                throw;
            }

            // IdResult restarts at 1 inside each CreateListObj method, so numbers repeat across
            // categories: two item matches and one client match give IdResult values 1, 2 and 1.
            return lstResult;
        }

        //############################################################
        //	Item
        //############################################################
        private static void RechercheForItem(RechercheResultFiltre _filtre, string _connectionString,
                                                    RechercheResultList _lstResult)
        {
            // The whole item search is skipped, and the list left untouched, when the filter is
            // null or does not ask for a search in items.
            if (_filtre != null && _filtre.HasRestrictionByRechercheInItem())
            {
                // Declared outside try so the finally block can close it whether the query
                // succeeded, failed or the connection was never created.
                MySqlConnection conn = null;
                string req = string.Empty;
                try
                {
                    //-------------------------------------------
                    req = "SELECT * FROM " + m_NomTableItem;
                    // The condition string is appended directly after the table name, so it must
                    // bring its own spacing and leading keyword; an empty string leaves a query
                    // over the whole table.
                    req += GetSqlConditionItem(_filtre);
                    //-------------------------------------------

                    //--------------------
                    // INIT CONNEXION 
                    if (_connectionString != null && _connectionString != "")
                    {
                        // A non-empty connection string from the caller takes priority; the two
                        // trailing arguments are fixed values passed to
                        // ConnectManager.InitialiseConnection.
                        conn = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        // Fallback path: when neither the argument nor this default string is
                        // non-empty, conn stays null and is passed as is to CreateCommande.
                        string connectionStringDefaut = ConnectManager.GetConnectionInXmlFile();
                        if (connectionStringDefaut != null && connectionStringDefaut != "")
                        {
                            conn = ConnectManager.InitialiseConnection(connectionStringDefaut, false, true);
                        }
                    }
                    //--------------------

                    //--------------------------
                    MySqlCommand sqlCmd = ConnectManager.CreateCommande(conn, req);

                    //--------------------
                    sqlCmd.Parameters.AddWithValue("@ID_ITEM", _filtre.IdItem);
                    // Both parameters are bound every time, so whichever clauses
                    // GetSqlConditionItem emitted find their placeholders filled.
                    sqlCmd.Parameters["@ID_ITEM"].Direction =  ParameterDirection.Input;
                    // A null keyword is bound as an empty string; the keyword clause that would
                    // use it is only emitted when HasRestrictionByMotCle is true.
                    sqlCmd.Parameters.AddWithValue("@MOT_CLE", _filtre.MotCle ?? string.Empty);

                    //--------------------
                    MySqlDataReader aDataReader = ConnectManager.ExecuteSelectRequete(sqlCmd);

                    //---------------------------------
                    CreateListObjItem(aDataReader, _lstResult);
                    //---------------------------------

                    //------------------------------
                    ConnectManager.CloseDataReader(aDataReader);

                    // Returning inside try still runs the finally block, so the reader is closed
                    // first and the connection after it.
                    return;
                }
                catch (Exception e)
                {
                    // Only the message text of the caught exception is kept; its type and stack
                    // trace are not carried into the new Exception.
                    throw new Exception("Error Bdd createRechercheResult -> Item : " + e.Message);
                }
                finally
                {
                    // Runs on success and on failure; when an exception is thrown earlier, the
                    // CloseDataReader call above is not reached.
                    ConnectManager.FermeConnection(conn);
                }
            }

        }

        //------	

        private static string GetSqlConditionItem(RechercheResultFiltre _filtre)
        {
            // Each clause the filter asks for is added through ConnectManager.WHERE_OR_Condition;
            // with no restriction the builder stays empty and the item query selects every row.
            StringBuilder sqlRequeteEvenement = new StringBuilder();
            //-------------------------------------------
            if (_filtre.HasRestrictionByIdItem())
            {
                // The id is compared through the @ID_ITEM parameter bound in RechercheForItem, not
                // written into the SQL text.
                ConnectManager.WHERE_OR_Condition(sqlRequeteEvenement, " `ID_ITEM` = @ID_ITEM ");
            }
            //-------------------------------------------
            if (_filtre.HasRestrictionByMotCle())
            {
                // Parentheses keep the three OR tests together, so the keyword group combines with
                // the id clause as one unit.
                string tempStr = " ( ";
                // Case-insensitive substring match: both sides are upper-cased and the keyword is
                // wrapped in % on the server, so the keyword "pel" matches a LIBELLE of "Pelle". A
                // % or _ inside the keyword acts as a LIKE wildcard.
                tempStr += "  UPPER(`LIBELLE`) Like UPPER(CONCAT('%', @MOT_CLE, '%')) ";
                tempStr += "  OR UPPER(`REFERENCE`) Like UPPER(CONCAT('%', @MOT_CLE, '%')) ";
                tempStr += "  OR UPPER(`IMMATRICULATION`) Like UPPER(CONCAT('%', @MOT_CLE, '%')) ";
                tempStr += " ) ";
                ConnectManager.WHERE_OR_Condition(sqlRequeteEvenement, tempStr);
            }
            //-------------------------------------------
            return sqlRequeteEvenement.ToString();
            //-------------------------------------------
        }
        /// <summary>
        /// Appends one RechercheResult per row of the item reader to _lstResult, with Item set and
        /// Client and Evt left null. Any exception inside is caught and dropped, so the list keeps
        /// the rows added before it and no error reaches the caller.
        /// </summary>
        private static void CreateListObjItem(MySqlDataReader _dr, RechercheResultList _lstResult)
        {
            try
            {
                // Local counter that gives each item result an IdResult of 1, 2, 3 in read order;
                // it starts again at 1 on every call.
                int idTemp = 1;
                if (_lstResult == null)
                {
                    _lstResult = new RechercheResultList();
                }

                // A null reader adds nothing and returns without error.
                if (_dr != null)
                {
                    while (_dr.Read())
                    {
                        // A fresh result for each row, so the entries added to the list are
                        // separate objects.
                        RechercheResult rechResult = new RechercheResult();
                        rechResult.Item = new ItemLight();

                        //Rf:NomsTables.txt
                        //ID_ITEM	
                        rechResult.Item.IdItem = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_ITEM");
                        //LIBELLE	
                        rechResult.Item.Libelle = ConnectManager.GetSafeStringNullValue(_dr, "LIBELLE");
                        //REFERENCE	
                        rechResult.Item.Reference = ConnectManager.GetSafeStringNullValue(_dr, "REFERENCE");
                        //IMMATRICULATION	NULL	text
                        rechResult.Item.Immatriculation = ConnectManager.GetSafeStringNullValue(_dr, "IMMATRICULATION");
                        //ID_GROUP	
                        rechResult.Item.IdItemGroup = ConnectManager.GetSafeShortNullValue(_dr, "ID_GROUP");
                        //ID_ACTIVITE	NULL	int(11)
                        rechResult.Item.IdActiviteType = ConnectManager.GetSafeShortNullValue(_dr, "ID_ACTIVITE");
                        //ETAT_LOC	
                        rechResult.Item.EtatLocation = ConnectManager.GetSafeBooleanNullValue(_dr, "ETAT_LOC");
                        //ORDRE_AFFICHAGE	
                        rechResult.Item.OrdreAffichage = ConnectManager.GetSafeIntegerNullValue(_dr, "ORDRE_AFFICHAGE");
                        //PATH_IMG	
                        rechResult.Item.PathImageItem = ConnectManager.GetSafeStringNullValue(_dr, "PATH_IMG");
                        //-------
                        rechResult.Client = null;
                        rechResult.Evt = null;

                        // Maps the item's group id onto a result type. There is no default branch,
                        // so a group outside these five leaves TypeResult as the new
                        // RechercheResult holds it.
                        switch (rechResult.Item.IdItemGroup)
                        {
                            case (short)ItemGroupTypeEnum.MaterielTP:
                                rechResult.TypeResult = (short)RechercheResultTypeEnum.Materiel;
                                break;
                            case (short)ItemGroupTypeEnum.Generic:
                                rechResult.TypeResult = (short)RechercheResultTypeEnum.ItemGenerique;
                                break;
                            case (short)ItemGroupTypeEnum.BienImmobilier:
                                rechResult.TypeResult = (short)RechercheResultTypeEnum.BienImmobilier;
                                break;
                            case (short)ItemGroupTypeEnum.Personne:
                                rechResult.TypeResult = (short)RechercheResultTypeEnum.Personne;
                                break;
                            case (short)ItemGroupTypeEnum.Item2018:
                                rechResult.TypeResult = (short)RechercheResultTypeEnum.ItemForm;
                                break;
                        }
                        // Derived after the switch, so it follows whatever value the switch left
                        // in TypeResult.
                        rechResult.StrTypeResult = RechercheResultTypeEnumTools.GetLibelle(rechResult.TypeResult);

                        string tempStr = string.Empty;
                        // Label pattern: the type name, " n° " and the id, then " | " and the
                        // trimmed LIBELLE when that is not blank. For id 42 with LIBELLE " Pelle
                        // ", the text ends in "n° 42 | Pelle".
                        tempStr = rechResult.StrTypeResult + " n° " + rechResult.Item.IdItem.ToString();
                        if (rechResult.Item.Libelle.Trim() != "")
                        {
                            tempStr += " | " + rechResult.Item.Libelle.Trim();
                        }
                        rechResult.Libelle = tempStr;
                        // Assigned before the increment, so the first row gets 1.
                        rechResult.IdResult = idTemp;
                        idTemp = idTemp + 1;
                        // Added inside the loop, so results keep the order in which the reader
                        // returns rows; the SELECT has no ORDER BY.
                        _lstResult.Add(rechResult);
                    }
                }
            }
            catch (Exception)
            {
            }
        }
        /// <summary>
        /// Reads every row into one result object, and each row overwrites the same fields, so
        /// after the loop it holds the last row read. A null reader or an empty result set returns
        /// the new RechercheResult untouched. Any exception returns a fresh RechercheResult instead
        /// of throwing.
        /// </summary>
        private static RechercheResult CreateLSingleObjItem(MySqlDataReader _dr)
        {
            try
            {
                RechercheResult rechResult = new RechercheResult();
                int idTemp = 1;

                if (_dr != null)
                {
                    while (_dr.Read())
                    {
                        // A new ItemLight per row replaces the previous row's item, so only the
                        // final row's data remains.
                        rechResult.Item = new ItemLight();

                        //Rf:NomsTables.txt
                        //ID_ITEM	
                        rechResult.Item.IdItem = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_ITEM");
                        //LIBELLE	
                        rechResult.Item.Libelle = ConnectManager.GetSafeStringNullValue(_dr, "LIBELLE");
                        //REFERENCE	
                        rechResult.Item.Reference = ConnectManager.GetSafeStringNullValue(_dr, "REFERENCE");
                        //IMMATRICULATION	NULL	text
                        rechResult.Item.Immatriculation = ConnectManager.GetSafeStringNullValue(_dr, "IMMATRICULATION");
                        //ID_GROUP	
                        rechResult.Item.IdItemGroup = ConnectManager.GetSafeShortNullValue(_dr, "ID_GROUP");
                        //ID_ACTIVITE	NULL	int(11)
                        rechResult.Item.IdActiviteType = ConnectManager.GetSafeShortNullValue(_dr, "ID_ACTIVITE");
                        //ETAT_LOC	
                        rechResult.Item.EtatLocation = ConnectManager.GetSafeBooleanNullValue(_dr, "ETAT_LOC");
                        //ORDRE_AFFICHAGE	
                        rechResult.Item.OrdreAffichage = ConnectManager.GetSafeIntegerNullValue(_dr, "ORDRE_AFFICHAGE");
                        //PATH_IMG	
                        rechResult.Item.PathImageItem = ConnectManager.GetSafeStringNullValue(_dr, "PATH_IMG");
                        //-------
                        rechResult.Client = null;
                        rechResult.Evt = null;

                        switch (rechResult.Item.IdItemGroup)
                        {
                            case (short)ItemGroupTypeEnum.MaterielTP:
                                rechResult.TypeResult = (short)RechercheResultTypeEnum.Materiel;
                                break;
                            case (short)ItemGroupTypeEnum.Generic:
                                rechResult.TypeResult = (short)RechercheResultTypeEnum.ItemGenerique;
                                break;
                            case (short)ItemGroupTypeEnum.BienImmobilier:
                                rechResult.TypeResult = (short)RechercheResultTypeEnum.BienImmobilier;
                                break;
                            case (short)ItemGroupTypeEnum.Personne:
                                rechResult.TypeResult = (short)RechercheResultTypeEnum.Personne;
                                break;
                            case (short)ItemGroupTypeEnum.Item2018:
                                rechResult.TypeResult = (short)RechercheResultTypeEnum.ItemForm;
                                break;
                        }
                        rechResult.StrTypeResult = RechercheResultTypeEnumTools.GetLibelle(rechResult.TypeResult);

                        string tempStr = string.Empty;
                        tempStr = rechResult.StrTypeResult + " n° " + rechResult.Item.IdItem.ToString();
                        if (rechResult.Item.Libelle.Trim() != "")
                        {
                            tempStr += " | " + rechResult.Item.Libelle.Trim();
                        }
                        rechResult.Libelle = tempStr;
                        rechResult.IdResult = idTemp;
                        idTemp = idTemp + 1;
                    }
                }
                // Returned whether or not any row was read.
                return rechResult;
            }
            catch (Exception)
            {
                return new RechercheResult();
            }
        }


        //############################################################
        //	Evt
        //############################################################
        private static void RechercheForEvt(RechercheResultFiltre _filtre, string _connectionString,
                                                    RechercheResultList _lstResult)
        {
            // Skipped entirely, leaving the list as the item search left it, when the filter is
            // null or does not ask for an event search.
            if (_filtre != null && _filtre.HasRestrictionByRechercheInEvt())
            {
                MySqlConnection conn = null;
                string req = string.Empty;
                try
                {
                    //-------------------------------------------
                    req = "SELECT * FROM " + m_NomTableEvt;
                    // Same layout as the item query: the returned condition follows the table name
                    // directly.
                    req += GetSqlConditionEvt(_filtre);
                    //-------------------------------------------

                    //--------------------
                    // INIT CONNEXION 
                    if (_connectionString != null && _connectionString != "")
                    {
                        conn = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        // Same fallback as the item search: the caller's string first, otherwise
                        // the default from ConnectManager.GetConnectionInXmlFile.
                        string connectionStringDefaut = ConnectManager.GetConnectionInXmlFile();
                        if (connectionStringDefaut != null && connectionStringDefaut != "")
                        {
                            conn = ConnectManager.InitialiseConnection(connectionStringDefaut, false, true);
                        }
                    }
                    //--------------------

                    //--------------------------
                    MySqlCommand sqlCmd = ConnectManager.CreateCommande(conn, req);

                    //--------------------
                    sqlCmd.Parameters.AddWithValue("@ID_EVT", _filtre.IdEvt);
                    // @ID_EVT and @MOT_CLE are both bound, regardless of which clauses
                    // GetSqlConditionEvt emitted.
                    sqlCmd.Parameters["@ID_EVT"].Direction = ParameterDirection.Input;
                    sqlCmd.Parameters.AddWithValue("@MOT_CLE", _filtre.MotCle ?? string.Empty);

                    //--------------------
                    MySqlDataReader aDataReader = ConnectManager.ExecuteSelectRequete(sqlCmd);

                    //---------------------------------
                    CreateListObjEvt(aDataReader, _lstResult);
                    //---------------------------------

                    //------------------------------
                    ConnectManager.CloseDataReader(aDataReader);

                    return;
                }
                catch (Exception e)
                {
                    // Only the inner message is carried into the new exception; the original type
                    // is not kept.
                    throw new Exception("Error Bdd createRechercheResult -> Item : " + e.Message);
                }
                finally
                {
                    // Closes the connection after success or failure, including when conn was
                    // never created.
                    ConnectManager.FermeConnection(conn);
                }
            }

        }

        //------	

        private static string GetSqlConditionEvt(RechercheResultFiltre _filtre)
        {
            // Both event clauses also require ID_TYPE_EVT to equal the Location value, so any row
            // matched by either clause has that type.
            StringBuilder sqlRequeteEvenement = new StringBuilder();
            //-------------------------------------------
            if (_filtre.HasRestrictionByIdEvt())
            {
                // The type number is written into the SQL text as a literal through the enum cast
                // and ToString, while the id stays a bound parameter.
                ConnectManager.WHERE_OR_Condition(sqlRequeteEvenement,
                    "( `ID_EVT` = @ID_EVT AND `ID_TYPE_EVT` = " + ((short)EvenementTypeEnum.Location).ToString() + ")");
            }
            //-------------------------------------------
            if (_filtre.HasRestrictionByMotCle())
            {
                // The opening " (( " pairs with the ")" closed on the type line, grouping the
                // LIBELLE match and the type test into one clause. Only LIBELLE is searched for
                // events.
                string tempStr = " (( ";
                tempStr += "  UPPER(`LIBELLE`) Like UPPER(CONCAT('%', @MOT_CLE, '%')) ";
                tempStr += " ) AND `ID_TYPE_EVT` = " + ((short)EvenementTypeEnum.Location).ToString() + ")";
                ConnectManager.WHERE_OR_Condition(sqlRequeteEvenement, tempStr);
            }
            //-------------------------------------------
            return sqlRequeteEvenement.ToString();
            //-------------------------------------------
        }
        /// <summary>
        /// Appends one RechercheResult per event row to _lstResult, with Evt set and Client and
        /// Item null. Exceptions are caught and dropped, so a failing row ends the reading and the
        /// rows already added stay in the list.
        /// </summary>
        private static void CreateListObjEvt(MySqlDataReader _dr, RechercheResultList _lstResult)
        {
            try
            {
                int idTemp = 1;
                if (_lstResult == null)
                {
                    _lstResult = new RechercheResultList();
                }

                if (_dr != null)
                {
                    while (_dr.Read())
                    {
                        RechercheResult rechResult = new RechercheResult();
                        // Fields are read by column name. DATE_DEBUT and DATE_FIN go through
                        // .Value, so a row whose date has no value throws there; the catch absorbs
                        // it and the loop stops at that row.
                        rechResult.Evt = new Evenement();

                        //Rf:NomsTables.txt
                        //ID_EVT	
                        rechResult.Evt.IdEvenement = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_EVT");
                        //LIBELLE	
                        rechResult.Evt.Libelle = ConnectManager.GetSafeStringNullValue(_dr, "LIBELLE");
                        //ID_TYPE_EVT	NULL	int(1)
                        rechResult.Evt.IdTypeEvenement = ConnectManager.GetSafeShortNullValue(_dr, "ID_TYPE_EVT");
                        //DATE_DEBUT	
                        rechResult.Evt.DateDebut = ConnectManager.GetSafeDateNullValue(_dr, "DATE_DEBUT").Value;
                        //DATE_FIN	
                        rechResult.Evt.DateFin = ConnectManager.GetSafeDateNullValue(_dr, "DATE_FIN").Value;
                        //ID_CLIENT_FACTURER	NULL	int(11)
                        rechResult.Evt.IdClientAFacturer = ConnectManager.GetSafeIntegerNullValue
                                                                                    (_dr, "ID_CLIENT_FACTURER");
                        //COULEUR_FOND	NULL	varchar(12)

                        rechResult.Evt.CouleurFond = ConnectManager.GetSafeStringNullValue(_dr, "COULEUR_FOND");

                        //ID_CHANTIER	NULL	int(11)
                        rechResult.Evt.IdChantier = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_CHANTIER");

                        // Copied onto the event only; the label built below does not show the
                        // agencies.
                        rechResult.Evt.IdAgenceDepart = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_AGENCE_DEPART");
                        rechResult.Evt.IdAgenceRetour = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_AGENCE_RETOUR");

                        //ITEMS_LIER,ACC_LIER
                        ConnectManager.GetSafeListIntFromStringNullValue(_dr, "ITEMS_LIER", rechResult.Evt.ListIdItemsLier);
                        // These calls return nothing used here: they fill the lists already held
                        // by the new Evenement from the ITEMS_LIER and ACC_LIER columns.
                        ConnectManager.GetSafeListIntFromStringNullValue(_dr, "ACC_LIER", rechResult.Evt.ListIdAccessoiresLier);

                        //-------
                        rechResult.Client = null;
                        rechResult.Item = null;

                        //Rf:NomsTables_evt.txt
                        //1- Evenements "Location"
                        //2- Evenements "Maintenance"
                        //3- Evenements "Technique"	    
                        switch (rechResult.Evt.IdTypeEvenement)
                        {
                            // Three event types are mapped; any other type leaves TypeResult as
                            // the new RechercheResult holds it, since there is no default branch.
                            case (short)EvenementTypeEnum.Location:
                                rechResult.TypeResult = (short)RechercheResultTypeEnum.Location;
                                break;
                            case (short)EvenementTypeEnum.Livraison:
                                rechResult.TypeResult = (short)RechercheResultTypeEnum.Livraison;
                                break;
                            case (short)EvenementTypeEnum.Alarme:
                                rechResult.TypeResult = (short)RechercheResultTypeEnum.Panne;
                                break;
                        }
                        rechResult.StrTypeResult = RechercheResultTypeEnumTools.GetLibelle(rechResult.TypeResult);

                        string tempStr = string.Empty;
                        // Label example: for event 7 with LIBELLE "Chantier" and billed client 17,
                        // the text runs type name, " n° 7 | Chantier | Début :" and the start
                        // date, " | Fin :" and the end date, then " | client n° 17".
                        tempStr = rechResult.StrTypeResult + " n° " + rechResult.Evt.IdEvenement.ToString();
                        if (rechResult.Evt.Libelle.Trim() != "")
                        {
                            tempStr += " | " + rechResult.Evt.Libelle.Trim();
                        }
                        // HH gives a 24-hour clock, so 14:30 and 02:30 are shown as 14:30:00 and
                        // 02:30:00.
                        tempStr += " | Début :" + rechResult.Evt.DateDebut.ToString("dd/MM/yyyy HH:mm:ss");
                        tempStr += " | Fin :" + rechResult.Evt.DateFin.ToString("dd/MM/yyyy HH:mm:ss");
                        // Only a positive billed-client id is shown; 0 or a negative id adds
                        // nothing to the label.
                        if (rechResult.Evt.IdClientAFacturer > 0)
                        {
                            tempStr += " | client n° " + rechResult.Evt.IdClientAFacturer.ToString();
                        }

                        rechResult.Libelle = tempStr;
                        // Numbering restarts at 1 for events, independent of the item numbering
                        // already in the list.
                        rechResult.IdResult = idTemp;
                        idTemp = idTemp + 1;
                        _lstResult.Add(rechResult);
                    }
                }
            }
            catch (Exception)
            {
            }
        }
        /// <summary>
        /// Same single-object mapping as CreateLSingleObjItem, applied to events: every row
        /// overwrites the one result, the last row read wins, and any exception returns a new
        /// RechercheResult.
        /// </summary>
        private static RechercheResult CreateLSingleObjEvt(MySqlDataReader _dr)
        {
            try
            {
                RechercheResult rechResult = new RechercheResult();
                int idTemp = 1;

                if (_dr != null)
                {
                    while (_dr.Read())
                    {
                        // Replaced on each row, so earlier rows' event data is discarded.
                        rechResult.Evt = new Evenement();

                        //Rf:NomsTables.txt
                        //ID_EVT	
                        rechResult.Evt.IdEvenement = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_EVT");
                        //LIBELLE	
                        rechResult.Evt.Libelle = ConnectManager.GetSafeStringNullValue(_dr, "LIBELLE");
                        //ID_TYPE_EVT	NULL	int(1)
                        rechResult.Evt.IdTypeEvenement = ConnectManager.GetSafeShortNullValue(_dr, "ID_TYPE_EVT");
                        //DATE_DEBUT	
                        rechResult.Evt.DateDebut = ConnectManager.GetSafeDateNullValue(_dr, "DATE_DEBUT").Value;
                        //DATE_FIN	
                        rechResult.Evt.DateFin = ConnectManager.GetSafeDateNullValue(_dr, "DATE_FIN").Value;
                        //ID_CLIENT_FACTURER	NULL	int(11)
                        rechResult.Evt.IdClientAFacturer = ConnectManager.GetSafeIntegerNullValue
                                                                                    (_dr, "ID_CLIENT_FACTURER");
                        //COULEUR_FOND	NULL	varchar(12)

                        rechResult.Evt.CouleurFond = ConnectManager.GetSafeStringNullValue(_dr, "COULEUR_FOND");

                        //ID_CHANTIER	NULL	int(11)
                        rechResult.Evt.IdChantier = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_CHANTIER");

                        rechResult.Evt.IdAgenceDepart = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_AGENCE_DEPART");
                        rechResult.Evt.IdAgenceRetour = ConnectManager.GetSafeIntegerNullValue(_dr, "ID_AGENCE_RETOUR");

                        //ITEMS_LIER,ACC_LIER
                        ConnectManager.GetSafeListIntFromStringNullValue(_dr, "ITEMS_LIER", rechResult.Evt.ListIdItemsLier);
                        ConnectManager.GetSafeListIntFromStringNullValue(_dr, "ACC_LIER", rechResult.Evt.ListIdAccessoiresLier);

                        //-------
                        rechResult.Client = null;
                        rechResult.Item = null;

                        //Rf:NomsTables_evt.txt
                        //1- Evenements "Location"
                        //2- Evenements "Maintenance"
                        //3- Evenements "Technique"	    
                        switch (rechResult.Evt.IdTypeEvenement)
                        {
                            case (short)EvenementTypeEnum.Location:
                                rechResult.TypeResult = (short)RechercheResultTypeEnum.Location;
                                break;
                            case (short)EvenementTypeEnum.Livraison:
                                rechResult.TypeResult = (short)RechercheResultTypeEnum.Livraison;
                                break;
                            case (short)EvenementTypeEnum.Alarme:
                                rechResult.TypeResult = (short)RechercheResultTypeEnum.Panne;
                                break;
                        }
                        rechResult.StrTypeResult = RechercheResultTypeEnumTools.GetLibelle(rechResult.TypeResult);

                        string tempStr = string.Empty;
                        tempStr = rechResult.StrTypeResult + " n° " + rechResult.Evt.IdEvenement.ToString();
                        if (rechResult.Evt.Libelle.Trim() != "")
                        {
                            tempStr += " | " + rechResult.Evt.Libelle.Trim();
                        }
                        tempStr += " | Début :" + rechResult.Evt.DateDebut.ToString("dd/MM/yyyy HH:mm:ss");
                        tempStr += " | Fin :" + rechResult.Evt.DateFin.ToString("dd/MM/yyyy HH:mm:ss");
                        if (rechResult.Evt.IdClientAFacturer > 0)
                        {
                            tempStr += " | client n° " + rechResult.Evt.IdClientAFacturer.ToString();
                        }

                        rechResult.Libelle = tempStr;
                        rechResult.IdResult = idTemp;
                        idTemp = idTemp + 1;
                    }
                }
                // Also returned unchanged when the reader is null or yields no rows.
                return rechResult;
            }
            catch (Exception)
            {
                return new RechercheResult();
            }
        }
        //############################################################
        //	Client
        //############################################################
        private static void RechercheForClient(RechercheResultFiltre _filtre, string _connectionString,
                                                    RechercheResultList _lstResult)
        {
            // Skipped, with the list unchanged, when the filter is null or does not ask for a
            // client search.
            if (_filtre != null && _filtre.HasRestrictionByRechercheInClient())
            {
                MySqlConnection conn = null;
                string req = string.Empty;
                try
                {
                    //-------------------------------------------
                    req = "SELECT * FROM " + m_NomTableClient;
                    // Appended directly after the `client` table name, as in the other two
                    // searches.
                    req += GetSqlConditionClient(_filtre);
                    //-------------------------------------------

                    //--------------------
                    // INIT CONNEXION 
                    if (_connectionString != null && _connectionString != "")
                    {
                        conn = ConnectManager.InitialiseConnection(_connectionString, false, true);
                    }
                    else
                    {
                        string connectionStringDefaut = ConnectManager.GetConnectionInXmlFile();
                        if (connectionStringDefaut != null && connectionStringDefaut != "")
                        {
                            conn = ConnectManager.InitialiseConnection(connectionStringDefaut, false, true);
                        }
                    }
                    //--------------------

                    //--------------------------
                    MySqlCommand sqlCmd = ConnectManager.CreateCommande(conn, req);

                    //--------------------
                    sqlCmd.Parameters.AddWithValue("@ID_CLIENT", _filtre.IdClient);
                    // @ID_CLIENT and @MOT_CLE are always bound, whichever clauses were emitted.
                    sqlCmd.Parameters["@ID_CLIENT"].Direction = ParameterDirection.Input;
                    sqlCmd.Parameters.AddWithValue("@MOT_CLE", _filtre.MotCle ?? string.Empty);

                    //--------------------
                    MySqlDataReader aDataReader = ConnectManager.ExecuteSelectRequete(sqlCmd);

                    //---------------------------------
                    CreateListObjClient(aDataReader, _lstResult);
                    //---------------------------------

                    //------------------------------
                    ConnectManager.CloseDataReader(aDataReader);

                    return;
                }
                catch (Exception e)
                {
                    // Wraps the message only; the original exception's type is not kept.
                    throw new Exception("Error Bdd createRechercheResult -> Item : " + e.Message);
                }
                finally
                {
                    // Closes the connection on every path out of the try, including when conn is
                    // null.
                    ConnectManager.FermeConnection(conn);
                }
            }

        }

        //------	

        private static string GetSqlConditionClient(RechercheResultFiltre _filtre)
        {
            // Builds up to two clauses, an id match and a keyword match on LIBELLE only, each
            // added through ConnectManager.WHERE_OR_Condition.
            StringBuilder sqlRequeteEvenement = new StringBuilder();
            //-------------------------------------------
            if (_filtre.HasRestrictionByIdClient())
            {
                ConnectManager.WHERE_OR_Condition(sqlRequeteEvenement, " `ID_CLIENT` = @ID_CLIENT ");
            }
            //-------------------------------------------
            if (_filtre.HasRestrictionByMotCle())
            {
                // Grouped in parentheses as in the item condition, and matched the same way: both
                // sides upper-cased, with % added around the keyword on the server.
                string tempStr = " ( ";
                tempStr += "  UPPER(`LIBELLE`) Like UPPER(CONCAT('%', @MOT_CLE, '%')) ";
                tempStr += " ) ";
                ConnectManager.WHERE_OR_Condition(sqlRequeteEvenement, tempStr);
            }
            //-------------------------------------------
            return sqlRequeteEvenement.ToString();
            //-------------------------------------------
        }
        /// <summary>
        /// Appends one result per client row, with Client set and Item and Evt null. Exceptions are
        /// caught and dropped, keeping the rows added before the failure.
        /// </summary>
        private static void CreateListObjClient(MySqlDataReader _dr, RechercheResultList _lstResult)
        {
            try
            {
                if (_lstResult == null)
                {
                    _lstResult = new RechercheResultList();
                }

                if (_dr != null)
                {
                    // Declared inside the reader check here, with the same effect: numbering
                    // starts at 1 for the first client row.
                    int idTemp = 1;
                    while (_dr.Read())
                    {
                        RechercheResult rechResult = new RechercheResult();
                        rechResult.Client = new Client();

                        //CLIENT
                        // ID_CLIENT	
                        rechResult.Client.idClient = ConnectManager.GetSafeIntegerNullValue
                                                                                        (_dr, "ID_CLIENT");
                        //LIBELLE	
                        rechResult.Client.Libelle = ConnectManager.GetSafeStringNullValue
                                                                                        (_dr, "LIBELLE");
                        //TYPE_CLIENT	NULL	int(1)
                        rechResult.Client.TypeClient = ConnectManager.GetSafeShortNullValue
                                                                                        (_dr, "TYPE_CLIENT");
                        //EST_USER_LOGICIEL	
                        rechResult.Client.EstUtilisatriceDuLogiciel = ConnectManager.GetSafeBooleanNullValue
                                                                                        (_dr, "EST_USER_LOGICIEL");
                        //SIRET	NULL	varchar(14)
                        rechResult.Client.SIRET = ConnectManager.GetSafeStringNullValue
                                                                                        (_dr, "SIRET");
                        //SIREN	NULL	varchar(9)
                        rechResult.Client.SIREN = ConnectManager.GetSafeStringNullValue
                                                                                        (_dr, "SIREN");
                        //SITE_WEB	NULL	varchar(64)
                        rechResult.Client.SiteWeb = ConnectManager.GetSafeStringNullValue
                                                                                        (_dr, "SITE_WEB");
                        //COMMENTAIRE	NULL	varchar(1028)
                        rechResult.Client.Remarque = ConnectManager.GetSafeStringNullValue
                                                                                        (_dr, "COMMENTAIRE");
                        //POURCENT_REDUC_LOC	NULL	double
                        rechResult.Client.PourcentageReductionLocation = ConnectManager.GetSafeDecimalNullValue
                                                                                        (_dr, "POURCENT_REDUC_LOC");
                        //POURCENT_REDUC_LIVR	NULL	double
                        rechResult.Client.PourcentageReductionLivraison = ConnectManager.GetSafeDecimalNullValue
                                                                                        (_dr, "POURCENT_REDUC_LIVR");

                        //-------
                        rechResult.Item = null;
                        rechResult.Evt = null;

                        // Every client row gets the Client type, so unlike items and events there
                        // is no switch on a type column.
                        rechResult.TypeResult = (short)RechercheResultTypeEnum.Client;
                        rechResult.StrTypeResult = RechercheResultTypeEnumTools.GetLibelle(rechResult.TypeResult);

                        string tempStr = string.Empty;
                        // Label is the type name, " n° " and idClient, then " | " and the trimmed
                        // LIBELLE when not blank; client 5 with LIBELLE "Garage" ends in "n° 5 |
                        // Garage".
                        tempStr = rechResult.StrTypeResult + " n° " + rechResult.Client.idClient.ToString();
                        if (rechResult.Client.Libelle.Trim() != "")
                        {
                            tempStr += " | " + rechResult.Client.Libelle.Trim();
                        }

                        rechResult.Libelle = tempStr;
                        rechResult.IdResult = idTemp;
                        idTemp = idTemp + 1;

                        // Appended in reader order, after any item and event results already in
                        // the list.
                        _lstResult.Add(rechResult);
                    }
                }
            }
            catch (Exception)
            {
            }
        }
        /// <summary>
        /// Client version of the single-object mapping. Each row overwrites the one result, so it
        /// holds the last row read. A null reader or an empty result set returns the new object
        /// untouched, and any exception returns a fresh RechercheResult.
        /// </summary>
        private static RechercheResult CreateLSingleObjClient(MySqlDataReader _dr)
        {
            try
            {
                RechercheResult rechResult = new RechercheResult();
                int idTemp = 1;

                if (_dr != null)
                {
                    while (_dr.Read())
                    {
                        // A new Client per row replaces the previous row's client.
                        rechResult.Client = new Client();

                        //CLIENT
                        // ID_CLIENT	
                        rechResult.Client.idClient = ConnectManager.GetSafeIntegerNullValue
                                                                                        (_dr, "ID_CLIENT");
                        //LIBELLE	
                        rechResult.Client.Libelle = ConnectManager.GetSafeStringNullValue
                                                                                        (_dr, "LIBELLE");
                        //TYPE_CLIENT	NULL	int(1)
                        rechResult.Client.TypeClient = ConnectManager.GetSafeShortNullValue
                                                                                        (_dr, "TYPE_CLIENT");
                        //EST_USER_LOGICIEL	
                        rechResult.Client.EstUtilisatriceDuLogiciel = ConnectManager.GetSafeBooleanNullValue
                                                                                        (_dr, "EST_USER_LOGICIEL");
                        //SIRET	NULL	varchar(14)
                        rechResult.Client.SIRET = ConnectManager.GetSafeStringNullValue
                                                                                        (_dr, "SIRET");
                        //SIREN	NULL	varchar(9)
                        rechResult.Client.SIREN = ConnectManager.GetSafeStringNullValue
                                                                                        (_dr, "SIREN");
                        //SITE_WEB	NULL	varchar(64)
                        rechResult.Client.SiteWeb = ConnectManager.GetSafeStringNullValue
                                                                                        (_dr, "SITE_WEB");
                        //COMMENTAIRE	NULL	varchar(1028)
                        rechResult.Client.Remarque = ConnectManager.GetSafeStringNullValue
                                                                                        (_dr, "COMMENTAIRE");
                        //POURCENT_REDUC_LOC	NULL	double
                        rechResult.Client.PourcentageReductionLocation = ConnectManager.GetSafeDecimalNullValue
                                                                                        (_dr, "POURCENT_REDUC_LOC");
                        //POURCENT_REDUC_LIVR	NULL	double
                        rechResult.Client.PourcentageReductionLivraison = ConnectManager.GetSafeDecimalNullValue
                                                                                        (_dr, "POURCENT_REDUC_LIVR");

                        //-------
                        rechResult.Item = null;
                        rechResult.Evt = null;

                        rechResult.TypeResult = (short)RechercheResultTypeEnum.Client;
                        rechResult.StrTypeResult = RechercheResultTypeEnumTools.GetLibelle(rechResult.TypeResult);

                        string tempStr = string.Empty;
                        tempStr = rechResult.StrTypeResult + " n° " + rechResult.Client.idClient.ToString();
                        if (rechResult.Client.Libelle.Trim() != "")
                        {
                            tempStr += " | " + rechResult.Client.Libelle.Trim();
                        }

                        rechResult.Libelle = tempStr;
                        rechResult.IdResult = idTemp;
                        idTemp = idTemp + 1;
                    }
                }
                return rechResult;
            }
            catch (Exception)
            {
                // A fresh object, so partial data from a failed row is not returned.
                return new RechercheResult();
            }
        }
    }
}
