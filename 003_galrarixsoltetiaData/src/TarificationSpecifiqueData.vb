' Maps rows of the tarification_specifique MySQL table to TarificationSpecifique objects and back.
' Each public shared method opens a connection, runs one statement and hands that connection to
' FermeConnection in a Finally block. Reads pass a data reader to one of two private mappers: one
' builds an object per row, the other folds all rows into a single object. Insert and Update bind
' every field by name and return the new identifier or the server's row count. A MySqlException is
' rethrown as a plain Exception carrying its text, while other exceptions reach the caller
' unchanged.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Data
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd


Public Class TarificationSpecifiqueData

    ''' <summary>
    ''' Every call overwrites these shared fields, so whatever they hold belongs to the most recent
    ''' call made through this class on the same thread.
    ''' </summary>
    Private Shared InfoConn As New InfoConnection
    ''' <summary>
    ''' ThreadStatic gives each thread its own copy of the SQL text, connection and command, so two
    ''' threads calling at once do not replace each other's connection before FermeConnection runs;
    ''' on a thread that has made no call yet, each starts as Nothing.
    ''' </summary>
    <System.ThreadStatic> Private Shared Sql As String
    <System.ThreadStatic> Private Shared conn As MySqlConnection
    <System.ThreadStatic> Private Shared cmd As MySqlCommand
    ''' <summary>
    ''' Backticks quote the table name for MySQL. Only the select methods append this constant;
    ''' Insert, Update, Delete and GetMaxId write the same name inline, so renaming the table means
    ''' changing both places.
    ''' </summary>
    Private Const m_NomTable As String = "`tarification_specifique`"
    ''' <summary>
    ''' These second-set fields carry no ThreadStatic attribute, so unlike Sql, conn and cmd, a
    ''' single copy is shared by every thread in the process.
    ''' </summary>
    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand

    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet
    ''' <summary>
    ''' The reader is per thread like conn, while dr2 just below is one copy for all threads.
    ''' </summary>
    <System.ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader

    ''' <summary>
    ''' Returns one TarificationSpecifique per row, in the order the server returns them. An empty
    ''' table gives an empty list. An error while mapping a row is passed on to the caller.
    ''' </summary>
    Public Shared Function GetTarificationSpecifiqueList() As TarificationSpecifiqueList

        ' No filter or ORDER BY is applied, so every column of every row comes back in whatever
        ' order the server produces; the mapper then reads columns by name, not by position.
        Sql = "SELECT * FROM " & m_NomTable
        Dim aTarificationSpecifiqueList As New TarificationSpecifiqueList

        Try
            ' If opening the connection throws, conn still holds whatever the previous call on
            ' this thread left in it, or Nothing on a thread that has made no call yet, and that
            ' is the value the Finally block passes to FermeConnection.
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' The reader depends on conn staying open, which is why mapping happens here inside
            ' the Try and before the Finally block runs.
            dr = ExecuteSelectRequete(cmd)
            ' Assigning the mapper's result discards the empty list created above; that list only
            ' gives the variable a value before the Try.
            aTarificationSpecifiqueList = CreateListObjTarificationSpecifique(dr)
            ' The reader is closed before returning, so it is finished before the Finally block
            ' deals with its connection; if mapping throws, this line is skipped and control goes
            ' straight to Finally.
            CloseDataReader(dr)

            Return aTarificationSpecifiqueList

        Catch ex As MySqlException
            ' Only MySqlException is wrapped, keeping its Message but not the exception itself;
            ' errors from the mapper, such as a NULL column or a failed conversion, are not
            ' MySqlException and pass through with their own type.
            Throw New Exception("Error getTarificationSpecifiqueList to Database: " & ex.Message)

        Finally
            ' Runs on success, on the wrapped rethrow and on any other exception, so every path
            ' ends by handing conn to FermeConnection.
            FermeConnection(conn)

        End Try

    End Function

    ''' <summary>
    ''' If no row matches, the result is a new, unfilled TarificationSpecifique, not Nothing. A
    ''' failure while reading the row reaches the caller.
    ''' </summary>
    Public Shared Function GetTarificationSpecifiqueByIdTarificationSpecifique(ByVal _idTarificationSpecifique As Integer) As TarificationSpecifique

        ' ID_TARIFICATION_SPECIF is the same column that Update and Delete filter on and that
        ' Insert fills from LastInsertedId. The value goes in as a parameter, so it never becomes
        ' part of the SQL text.
        Sql = "SELECT * FROM " & m_NomTable &
            "WHERE `ID_TARIFICATION_SPECIF` = @ID_TARIFICATION_SPECIF "
        Dim aTarificationSpecifique As New TarificationSpecifique

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            With cmd
                ' AddWithValue derives the parameter type from the Integer argument; Input is
                ' already the default direction for a parameter, so the next line leaves it as it
                ' was.
                .Parameters.AddWithValue("@ID_TARIFICATION_SPECIF", _idTarificationSpecifique)
                .Parameters("@ID_TARIFICATION_SPECIF").Direction = ParameterDirection.Input
            End With

            dr = ExecuteSelectRequete(cmd)
            aTarificationSpecifique = CreateSingleObjTarificationSpecifique(dr)
            CloseDataReader(dr)
            Return aTarificationSpecifique

        Catch ex As MySqlException
            Throw New Exception("Error getTarificationSpecifiqueList to Database: " & ex.Message)

        Finally
            FermeConnection(conn)

        End Try

    End Function

    ''' <summary>
    ''' Nothing in this query limits the match on ID_TARIFICATION to one row.
    ''' CreateSingleObjTarificationSpecifique writes each row over the same object, so the values
    ''' returned are those of the last matching row, and with no ORDER BY the server decides which
    ''' row comes last. No match gives a fresh object, not Nothing.
    ''' </summary>
    Public Shared Function GetTarificationSpecifiqueByIdTarificationBase(ByVal _idTarificationBase As Integer) As TarificationSpecifique

        Sql = "SELECT * FROM " & m_NomTable &
            "WHERE `ID_TARIFICATION` = @ID_TARIFICATION "
        Dim aTarificationSpecifique As New TarificationSpecifique

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            With cmd
                ' Parameters bind by name, so @ID_TARIFICATION only has to match the placeholder
                ' in this method's own SQL.
                .Parameters.AddWithValue("@ID_TARIFICATION", _idTarificationBase)
                .Parameters("@ID_TARIFICATION").Direction = ParameterDirection.Input
            End With

            dr = ExecuteSelectRequete(cmd)
            aTarificationSpecifique = CreateSingleObjTarificationSpecifique(dr)
            CloseDataReader(dr)
            Return aTarificationSpecifique

        Catch ex As MySqlException
            Throw New Exception("Error getTarificationSpecifiqueList to Database: " & ex.Message)

        Finally
            FermeConnection(conn)

        End Try

    End Function

    ''' <summary>
    ''' Builds a fresh object for each row, so list entries never share state. A reader that is
    ''' Nothing gives an empty list. Any exception while reading or converting a column drops the
    ''' whole result and is passed on to the caller, never a partial list.
    ''' </summary>
    Private Shared Function CreateListObjTarificationSpecifique(ByVal _dr As MySqlDataReader) As TarificationSpecifiqueList
        Try

            Dim aList As New TarificationSpecifiqueList

            If _dr IsNot Nothing Then

                ' Read advances one row at a time and returns False after the last, so an empty
                ' result skips the body and the list stays empty.
                While (_dr.Read())

                    Dim aTarificationSpecifique As New TarificationSpecifique

                    ' Columns are read through the connector's name-based overloads, so their
                    ' position in SELECT * does not matter, but every name must exist in the
                    ' result or the read throws. None of these reads checks IsDBNull, so a NULL in
                    ' any mapped column throws instead of giving a default.
                    aTarificationSpecifique.IdTarificationSpecifique = _dr.GetInt32("ID_TARIFICATION_SPECIF")
                    aTarificationSpecifique.IdTarification = _dr.GetInt32("ID_TARIFICATION")
                    ' TarificationImmo and TarificationMatTP are assigned into, not created, so
                    ' the TarificationSpecifique constructor must already have created both, or
                    ' these lines throw a NullReferenceException.
                    aTarificationSpecifique.TarificationImmo.AppliquerHonoraireAgence = _dr.GetBoolean("IMMO_HONORAIRE")
                    aTarificationSpecifique.TarificationImmo.AppliquerNettoyageFinSejour = _dr.GetBoolean("IMMO_NETTOY_FINSEJOUR")
                    aTarificationSpecifique.TarificationImmo.AppliquerFournitureDrap = _dr.GetBoolean("IMMO_LOC_DRAP")
                    aTarificationSpecifique.TarificationImmo.AppliquerFournitureLinge = _dr.GetBoolean("IMMO_LOC_LINGE")
                    aTarificationSpecifique.TarificationImmo.AppliquerFournitureVaisselle = _dr.GetBoolean("IMMO_LOC_VAISSELLE")
                    aTarificationSpecifique.TarificationImmo.AppliquerFournitureOrdi = _dr.GetBoolean("IMMO_LOC_ORDI")
                    aTarificationSpecifique.TarificationImmo.AppliquerMenageJournalier = _dr.GetBoolean("IMMO_MENAGE")
                    aTarificationSpecifique.TarificationImmo.AppliquerInternet = _dr.GetBoolean("IMMO_INTERNET")
                    aTarificationSpecifique.TarificationImmo.AppliquerWifi = _dr.GetBoolean("IMMO_WIFI")
                    aTarificationSpecifique.TarificationImmo.AppliquerElec = _dr.GetBoolean("IMMO_ELEC")
                    aTarificationSpecifique.TarificationImmo.AppliquerGaz = _dr.GetBoolean("IMMO_GAZ")
                    aTarificationSpecifique.TarificationImmo.AppliquerEau = _dr.GetBoolean("IMMO_EAU")
                    aTarificationSpecifique.TarificationImmo.AppliquerChauffage = _dr.GetBoolean("IMMO_CHAUFFAGE")

                    ' The counts are read as Int16. Stored values must therefore fit in -32768 to
                    ' 32767, or the read fails and the error reaches the caller.
                    aTarificationSpecifique.TarificationImmo.NombrePersTaxeSejour = _dr.GetInt16("IMMO_NB_TAXSEJOUR")
                    aTarificationSpecifique.TarificationImmo.NombreAdultSupp = _dr.GetInt16("IMMO_NBADULT_SUPP")
                    aTarificationSpecifique.TarificationImmo.NombreEnfantSupp = _dr.GetInt16("IMMO_NBENFANT_SUPP")
                    aTarificationSpecifique.TarificationImmo.NombreAnimaux = _dr.GetInt16("IMMO_NBANIMAUX")
                    aTarificationSpecifique.TarificationImmo.NombreRepasMatin = _dr.GetInt16("IMMO_NB_PETITDEJ")
                    aTarificationSpecifique.TarificationImmo.NombreRepasMidi = _dr.GetInt16("IMMO_NB_DEJ")
                    aTarificationSpecifique.TarificationImmo.NombreRepasSoir = _dr.GetInt16("IMMO_NB_DINNER")

                    ' Amounts are read as Decimal, so they keep their exact decimal digits instead
                    ' of passing through floating point.
                    aTarificationSpecifique.TarificationImmo.MontantVehicule = _dr.GetDecimal("MONTANT_VEHICULE")
                    aTarificationSpecifique.TarificationImmo.MontantLoisir = _dr.GetDecimal("MONTANT_LOISIR")
                    aTarificationSpecifique.TarificationImmo.MontantTel = _dr.GetDecimal("MONTANT_TEL")
                    aTarificationSpecifique.TarificationImmo.MontantFraisDivers = _dr.GetDecimal("MONTANT_DIVERS")

                    ' These five columns fill the TarificationMatTP part and the ones above fill
                    ' TarificationImmo, so a single row carries both sets of values.
                    aTarificationSpecifique.TarificationMatTP.FraisMiseEnService = _dr.GetDecimal("TP_MISE_SERVICE")
                    aTarificationSpecifique.TarificationMatTP.FraisNettoyage = _dr.GetDecimal("TP_NETTOYAGE")
                    aTarificationSpecifique.TarificationMatTP.FraisCarburant = _dr.GetDecimal("TP_CARBURANT")
                    aTarificationSpecifique.TarificationMatTP.FraisReparation = _dr.GetDecimal("TP_REPARATION")
                    aTarificationSpecifique.TarificationMatTP.FraisDivers = _dr.GetDecimal("TP_DIVERS")

                    aList.Add(aTarificationSpecifique)

                End While
            End If

            Return aList

        Catch ex As Exception
            ' Throw without an argument rethrows the same exception with its original stack trace,
            ' so the caller sees exactly what the reader raised.
            Throw

        End Try

    End Function

    ''' <summary>
    ''' Fills one object from the reader, writing every row's values over the same instance, so with
    ''' several rows the last one read wins: rows with identifiers 4 then 9 give back the values of
    ''' row 9. With no rows, or a reader that is Nothing, the fresh object comes back unfilled.
    ''' </summary>
    Private Shared Function CreateSingleObjTarificationSpecifique(ByVal _dr As MySqlDataReader) As TarificationSpecifique
        Try

            Dim aTarificationSpecifique As New TarificationSpecifique

            If _dr IsNot Nothing Then

                ' The loop reads on until the reader is exhausted, not just the first row, which
                ' is what lets a later row overwrite an earlier one.
                While (_dr.Read())

                    aTarificationSpecifique.IdTarificationSpecifique = _dr.GetInt32("ID_TARIFICATION_SPECIF")
                    aTarificationSpecifique.IdTarification = _dr.GetInt32("ID_TARIFICATION")
                    aTarificationSpecifique.TarificationImmo.AppliquerHonoraireAgence = _dr.GetBoolean("IMMO_HONORAIRE")
                    aTarificationSpecifique.TarificationImmo.AppliquerNettoyageFinSejour = _dr.GetBoolean("IMMO_NETTOY_FINSEJOUR")
                    aTarificationSpecifique.TarificationImmo.AppliquerFournitureDrap = _dr.GetBoolean("IMMO_LOC_DRAP")
                    aTarificationSpecifique.TarificationImmo.AppliquerFournitureLinge = _dr.GetBoolean("IMMO_LOC_LINGE")
                    aTarificationSpecifique.TarificationImmo.AppliquerFournitureVaisselle = _dr.GetBoolean("IMMO_LOC_VAISSELLE")
                    aTarificationSpecifique.TarificationImmo.AppliquerFournitureOrdi = _dr.GetBoolean("IMMO_LOC_ORDI")
                    aTarificationSpecifique.TarificationImmo.AppliquerMenageJournalier = _dr.GetBoolean("IMMO_MENAGE")
                    aTarificationSpecifique.TarificationImmo.AppliquerInternet = _dr.GetBoolean("IMMO_INTERNET")
                    aTarificationSpecifique.TarificationImmo.AppliquerWifi = _dr.GetBoolean("IMMO_WIFI")
                    aTarificationSpecifique.TarificationImmo.AppliquerElec = _dr.GetBoolean("IMMO_ELEC")
                    aTarificationSpecifique.TarificationImmo.AppliquerGaz = _dr.GetBoolean("IMMO_GAZ")
                    aTarificationSpecifique.TarificationImmo.AppliquerEau = _dr.GetBoolean("IMMO_EAU")
                    aTarificationSpecifique.TarificationImmo.AppliquerChauffage = _dr.GetBoolean("IMMO_CHAUFFAGE")

                    ' The same Int16 range limit as in the list mapper applies here, and these
                    ' reads also throw on a NULL column.
                    aTarificationSpecifique.TarificationImmo.NombrePersTaxeSejour = _dr.GetInt16("IMMO_NB_TAXSEJOUR")
                    aTarificationSpecifique.TarificationImmo.NombreAdultSupp = _dr.GetInt16("IMMO_NBADULT_SUPP")
                    aTarificationSpecifique.TarificationImmo.NombreEnfantSupp = _dr.GetInt16("IMMO_NBENFANT_SUPP")
                    aTarificationSpecifique.TarificationImmo.NombreAnimaux = _dr.GetInt16("IMMO_NBANIMAUX")
                    aTarificationSpecifique.TarificationImmo.NombreRepasMatin = _dr.GetInt16("IMMO_NB_PETITDEJ")
                    aTarificationSpecifique.TarificationImmo.NombreRepasMidi = _dr.GetInt16("IMMO_NB_DEJ")
                    aTarificationSpecifique.TarificationImmo.NombreRepasSoir = _dr.GetInt16("IMMO_NB_DINNER")

                    aTarificationSpecifique.TarificationImmo.MontantVehicule = _dr.GetDecimal("MONTANT_VEHICULE")
                    aTarificationSpecifique.TarificationImmo.MontantLoisir = _dr.GetDecimal("MONTANT_LOISIR")
                    aTarificationSpecifique.TarificationImmo.MontantTel = _dr.GetDecimal("MONTANT_TEL")
                    aTarificationSpecifique.TarificationImmo.MontantFraisDivers = _dr.GetDecimal("MONTANT_DIVERS")

                    aTarificationSpecifique.TarificationMatTP.FraisMiseEnService = _dr.GetDecimal("TP_MISE_SERVICE")
                    aTarificationSpecifique.TarificationMatTP.FraisNettoyage = _dr.GetDecimal("TP_NETTOYAGE")
                    aTarificationSpecifique.TarificationMatTP.FraisCarburant = _dr.GetDecimal("TP_CARBURANT")
                    aTarificationSpecifique.TarificationMatTP.FraisReparation = _dr.GetDecimal("TP_REPARATION")
                    aTarificationSpecifique.TarificationMatTP.FraisDivers = _dr.GetDecimal("TP_DIVERS")

                End While

            End If

            Return aTarificationSpecifique

        Catch ex As Exception
            Throw

        End Try

    End Function

    ''' <summary>
    ''' Writes a new row and returns its identifier, also storing it into
    ''' value.IdTarificationSpecifique, so the caller's object and the return value agree
    ''' afterwards.
    ''' </summary>
    Public Shared Function Insert(ByVal value As TarificationSpecifique) As Integer

        ' The INSERT names no columns, so the 31 placeholders are matched to the table's columns
        ' purely by position: the table must have exactly 31 columns in this order, or the
        ' statement fails or puts values into the wrong columns.
        Sql = "INSERT INTO `tarification_specifique` VALUES " &
                "(@ID_TARIFICATION_SPECIF,@ID_TARIFICATION,@IMMO_HONORAIRE,@IMMO_NETTOY_FINSEJOUR,@IMMO_LOC_DRAP,@IMMO_LOC_LINGE,@IMMO_LOC_VAISSELLE," &
                "@IMMO_LOC_ORDI,@IMMO_MENAGE,@IMMO_INTERNET,@IMMO_WIFI,@IMMO_ELEC,@IMMO_GAZ,@IMMO_EAU," &
                "@IMMO_CHAUFFAGE,@IMMO_NB_TAXSEJOUR,@IMMO_NBADULT_SUPP,@IMMO_NBENFANT_SUPP,@IMMO_NBANIMAUX,@IMMO_NB_PETITDEJ,@IMMO_NB_DEJ,@IMMO_NB_DINNER," &
                "@MONTANT_VEHICULE,@MONTANT_LOISIR,@MONTANT_TEL,@MONTANT_DIVERS,@TP_MISE_SERVICE,@TP_NETTOYAGE,@TP_CARBURANT," &
                "@TP_REPARATION,@TP_DIVERS)"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            With cmd

                ' No identifier is passed, so the row's identifier is not chosen here. The stored
                ' identifier is read back afterwards from this command.
                .Parameters.AddWithValue("@ID_TARIFICATION_SPECIF", Nothing)
                .Parameters("@ID_TARIFICATION_SPECIF").Direction = ParameterDirection.Input
                ' Parameters are bound by name, so the order of these AddWithValue calls does not
                ' have to follow the VALUES list; only the placeholder names must match.
                .Parameters.AddWithValue("@ID_TARIFICATION", value.IdTarification)
                .Parameters("@ID_TARIFICATION").Direction = ParameterDirection.Input

                .Parameters.AddWithValue("@IMMO_HONORAIRE", value.TarificationImmo.AppliquerHonoraireAgence)
                .Parameters("@IMMO_HONORAIRE").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_NETTOY_FINSEJOUR", value.TarificationImmo.AppliquerNettoyageFinSejour)
                .Parameters("@IMMO_NETTOY_FINSEJOUR").Direction = ParameterDirection.Input

                .Parameters.AddWithValue("@IMMO_LOC_DRAP", value.TarificationImmo.AppliquerFournitureDrap)
                .Parameters("@IMMO_LOC_DRAP").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_LOC_LINGE", value.TarificationImmo.AppliquerFournitureLinge)
                .Parameters("@IMMO_LOC_LINGE").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_LOC_VAISSELLE", value.TarificationImmo.AppliquerFournitureVaisselle)
                .Parameters("@IMMO_LOC_VAISSELLE").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_LOC_ORDI", value.TarificationImmo.AppliquerFournitureOrdi)
                .Parameters("@IMMO_LOC_ORDI").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_MENAGE", value.TarificationImmo.AppliquerMenageJournalier)
                .Parameters("@IMMO_MENAGE").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_INTERNET", value.TarificationImmo.AppliquerInternet)
                .Parameters("@IMMO_INTERNET").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_WIFI", value.TarificationImmo.AppliquerWifi)
                .Parameters("@IMMO_WIFI").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_ELEC", value.TarificationImmo.AppliquerElec)
                .Parameters("@IMMO_ELEC").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_GAZ", value.TarificationImmo.AppliquerGaz)
                .Parameters("@IMMO_GAZ").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_EAU", value.TarificationImmo.AppliquerEau)
                .Parameters("@IMMO_EAU").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_CHAUFFAGE", value.TarificationImmo.AppliquerChauffage)
                .Parameters("@IMMO_CHAUFFAGE").Direction = ParameterDirection.Input

                ' Each count is sent with the .NET type of its property, and AddWithValue chooses
                ' the MySQL parameter type from that.
                .Parameters.AddWithValue("@IMMO_NB_TAXSEJOUR", value.TarificationImmo.NombrePersTaxeSejour)
                .Parameters("@IMMO_NB_TAXSEJOUR").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_NBADULT_SUPP", value.TarificationImmo.NombreAdultSupp)
                .Parameters("@IMMO_NBADULT_SUPP").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_NBENFANT_SUPP", value.TarificationImmo.NombreEnfantSupp)
                .Parameters("@IMMO_NBENFANT_SUPP").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_NBANIMAUX", value.TarificationImmo.NombreAnimaux)
                .Parameters("@IMMO_NBANIMAUX").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_NB_PETITDEJ", value.TarificationImmo.NombreRepasMatin)
                .Parameters("@IMMO_NB_PETITDEJ").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_NB_DEJ", value.TarificationImmo.NombreRepasMidi)
                .Parameters("@IMMO_NB_DEJ").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_NB_DINNER", value.TarificationImmo.NombreRepasSoir)
                .Parameters("@IMMO_NB_DINNER").Direction = ParameterDirection.Input

                .Parameters.AddWithValue("@MONTANT_VEHICULE", value.TarificationImmo.MontantVehicule)
                .Parameters("@MONTANT_VEHICULE").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@MONTANT_LOISIR", value.TarificationImmo.MontantLoisir)
                .Parameters("@MONTANT_LOISIR").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@MONTANT_TEL", value.TarificationImmo.MontantTel)
                .Parameters("@MONTANT_TEL").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@MONTANT_DIVERS", value.TarificationImmo.MontantFraisDivers)
                .Parameters("@MONTANT_DIVERS").Direction = ParameterDirection.Input

                .Parameters.AddWithValue("@TP_MISE_SERVICE", value.TarificationMatTP.FraisMiseEnService)
                .Parameters("@TP_MISE_SERVICE").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@TP_NETTOYAGE", value.TarificationMatTP.FraisNettoyage)
                .Parameters("@TP_NETTOYAGE").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@TP_CARBURANT", value.TarificationMatTP.FraisCarburant)
                .Parameters("@TP_CARBURANT").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@TP_REPARATION", value.TarificationMatTP.FraisReparation)
                .Parameters("@TP_REPARATION").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@TP_DIVERS", value.TarificationMatTP.FraisDivers)
                .Parameters("@TP_DIVERS").Direction = ParameterDirection.Input
            End With

            ' The row count returned here is ignored; success is judged only by the absence of an
            ' exception, and LastInsertedId below is read from this same command after it ran.
            cmd.ExecuteNonQuery()

            ' The new identifier is the one the database assigned to this command's insert.
            value.IdTarificationSpecifique = CInt(cmd.LastInsertedId)
            ' CInt converts the Long from LastInsertedId, so an identifier above 2147483647, such
            ' as 2147483648, raises an OverflowException after the insert has run; that exception
            ' is not a MySqlException and reaches the caller unwrapped.
            Return value.IdTarificationSpecifique

        Catch ex As MySqlException
            Throw New Exception("Error request inserting to Database: " & ex.Message)

        Finally
            FermeConnection(conn)

        End Try

    End Function

    ''' <summary>
    ''' Overwrites every mapped column, ID_TARIFICATION included, of the row whose
    ''' ID_TARIFICATION_SPECIF equals value.IdTarificationSpecifique, so value must be fully filled:
    ''' any field left at its default is written as that default. Returns the row count the server
    ''' reports, which is 0 when no row has that identifier.
    ''' </summary>
    Public Shared Function Update(ByVal value As TarificationSpecifique) As Integer

        ' Unlike the INSERT, this statement names its columns, so it does not depend on column
        ' order; the key appears only in the WHERE clause and is never changed.
        Sql = "UPDATE `tarification_specifique` SET `ID_TARIFICATION` = @ID_TARIFICATION, `IMMO_HONORAIRE` = @IMMO_HONORAIRE, `IMMO_NETTOY_FINSEJOUR` = @IMMO_NETTOY_FINSEJOUR," &
            "`IMMO_LOC_DRAP` = @IMMO_LOC_DRAP,`IMMO_LOC_LINGE` = @IMMO_LOC_LINGE,`IMMO_LOC_VAISSELLE` = @IMMO_LOC_VAISSELLE, `IMMO_LOC_ORDI` = @IMMO_LOC_ORDI," &
            "`IMMO_MENAGE` = @IMMO_MENAGE,`IMMO_INTERNET` = @IMMO_INTERNET,`IMMO_WIFI` = @IMMO_WIFI, `IMMO_ELEC` = @IMMO_ELEC,`IMMO_GAZ` = @IMMO_GAZ,`IMMO_EAU` = @IMMO_EAU, " &
            "`IMMO_CHAUFFAGE` = @IMMO_CHAUFFAGE,`IMMO_NB_TAXSEJOUR` = @IMMO_NB_TAXSEJOUR, `IMMO_NBADULT_SUPP` = @IMMO_NBADULT_SUPP,`IMMO_NBENFANT_SUPP` = @IMMO_NBENFANT_SUPP," &
            "`IMMO_NBANIMAUX` = @IMMO_NBANIMAUX, `IMMO_NB_PETITDEJ` = @IMMO_NB_PETITDEJ,`IMMO_NB_DEJ` = @IMMO_NB_DEJ,`IMMO_NB_DINNER` = @IMMO_NB_DINNER," &
            "`MONTANT_VEHICULE` = @MONTANT_VEHICULE,`MONTANT_LOISIR` = @MONTANT_LOISIR,`MONTANT_TEL` = @MONTANT_TEL, `MONTANT_DIVERS` = @MONTANT_DIVERS," &
            "`TP_MISE_SERVICE` = @TP_MISE_SERVICE, `TP_NETTOYAGE` = @TP_NETTOYAGE, `TP_CARBURANT` = @TP_CARBURANT, `TP_REPARATION` = @TP_REPARATION, `TP_DIVERS` = @TP_DIVERS " &
           "WHERE `ID_TARIFICATION_SPECIF` = @ID_TARIFICATION_SPECIF"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            With cmd
                ' The key parameter is added first here although it sits last in the SQL; binding
                ' by name makes that order irrelevant.
                .Parameters.AddWithValue("@ID_TARIFICATION_SPECIF", value.IdTarificationSpecifique)
                .Parameters("@ID_TARIFICATION_SPECIF").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@ID_TARIFICATION", value.IdTarification)
                .Parameters("@ID_TARIFICATION").Direction = ParameterDirection.Input

                .Parameters.AddWithValue("@IMMO_HONORAIRE", value.TarificationImmo.AppliquerHonoraireAgence)
                .Parameters("@IMMO_HONORAIRE").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_NETTOY_FINSEJOUR", value.TarificationImmo.AppliquerNettoyageFinSejour)
                .Parameters("@IMMO_NETTOY_FINSEJOUR").Direction = ParameterDirection.Input

                .Parameters.AddWithValue("@IMMO_LOC_DRAP", value.TarificationImmo.AppliquerFournitureDrap)
                .Parameters("@IMMO_LOC_DRAP").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_LOC_LINGE", value.TarificationImmo.AppliquerFournitureLinge)
                .Parameters("@IMMO_LOC_LINGE").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_LOC_VAISSELLE", value.TarificationImmo.AppliquerFournitureVaisselle)
                .Parameters("@IMMO_LOC_VAISSELLE").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_LOC_ORDI", value.TarificationImmo.AppliquerFournitureOrdi)
                .Parameters("@IMMO_LOC_ORDI").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_MENAGE", value.TarificationImmo.AppliquerMenageJournalier)
                .Parameters("@IMMO_MENAGE").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_INTERNET", value.TarificationImmo.AppliquerInternet)
                .Parameters("@IMMO_INTERNET").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_WIFI", value.TarificationImmo.AppliquerWifi)
                .Parameters("@IMMO_WIFI").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_ELEC", value.TarificationImmo.AppliquerElec)
                .Parameters("@IMMO_ELEC").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_GAZ", value.TarificationImmo.AppliquerGaz)
                .Parameters("@IMMO_GAZ").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_EAU", value.TarificationImmo.AppliquerEau)
                .Parameters("@IMMO_EAU").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_CHAUFFAGE", value.TarificationImmo.AppliquerChauffage)
                .Parameters("@IMMO_CHAUFFAGE").Direction = ParameterDirection.Input

                .Parameters.AddWithValue("@IMMO_NB_TAXSEJOUR", value.TarificationImmo.NombrePersTaxeSejour)
                .Parameters("@IMMO_NB_TAXSEJOUR").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_NBADULT_SUPP", value.TarificationImmo.NombreAdultSupp)
                .Parameters("@IMMO_NBADULT_SUPP").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_NBENFANT_SUPP", value.TarificationImmo.NombreEnfantSupp)
                .Parameters("@IMMO_NBENFANT_SUPP").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_NBANIMAUX", value.TarificationImmo.NombreAnimaux)
                .Parameters("@IMMO_NBANIMAUX").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_NB_PETITDEJ", value.TarificationImmo.NombreRepasMatin)
                .Parameters("@IMMO_NB_PETITDEJ").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_NB_DEJ", value.TarificationImmo.NombreRepasMidi)
                .Parameters("@IMMO_NB_DEJ").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@IMMO_NB_DINNER", value.TarificationImmo.NombreRepasSoir)
                .Parameters("@IMMO_NB_DINNER").Direction = ParameterDirection.Input

                .Parameters.AddWithValue("@MONTANT_VEHICULE", value.TarificationImmo.MontantVehicule)
                .Parameters("@MONTANT_VEHICULE").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@MONTANT_LOISIR", value.TarificationImmo.MontantLoisir)
                .Parameters("@MONTANT_LOISIR").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@MONTANT_TEL", value.TarificationImmo.MontantTel)
                .Parameters("@MONTANT_TEL").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@MONTANT_DIVERS", value.TarificationImmo.MontantFraisDivers)
                .Parameters("@MONTANT_DIVERS").Direction = ParameterDirection.Input

                .Parameters.AddWithValue("@TP_MISE_SERVICE", value.TarificationMatTP.FraisMiseEnService)
                .Parameters("@TP_MISE_SERVICE").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@TP_NETTOYAGE", value.TarificationMatTP.FraisNettoyage)
                .Parameters("@TP_NETTOYAGE").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@TP_CARBURANT", value.TarificationMatTP.FraisCarburant)
                .Parameters("@TP_CARBURANT").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@TP_REPARATION", value.TarificationMatTP.FraisReparation)
                .Parameters("@TP_REPARATION").Direction = ParameterDirection.Input
                .Parameters.AddWithValue("@TP_DIVERS", value.TarificationMatTP.FraisDivers)
                .Parameters("@TP_DIVERS").Direction = ParameterDirection.Input
            End With

            ' No exception is raised when the identifier matches nothing, so a caller that needs
            ' to know the row existed must check this count against 0.
            Return cmd.ExecuteNonQuery

        Catch ex As MySqlException
            ' ex.ToString puts the type, message and stack trace into the new message, whereas the
            ' read and insert methods keep only ex.Message; in neither case is the original
            ' exception attached as InnerException.
            Throw New Exception("Error request update to Database: " & ex.ToString)

        Finally
            FermeConnection(conn)

        End Try

    End Function

    ''' <summary>
    ''' Uses only value.IdTarificationSpecifique and ignores every other field. Returns the row
    ''' count, so deleting an identifier that no longer exists returns 0 rather than throwing.
    ''' </summary>
    Public Shared Function Delete(ByVal value As TarificationSpecifique) As Integer

        ' This local Sql hides the shared field of the same name, so this method leaves the shared
        ' SQL text untouched while still using the shared conn and cmd.
        Dim Sql As String
        Sql = "DELETE FROM `tarification_specifique` WHERE `ID_TARIFICATION_SPECIF` = @ID_TARIFICATION_SPECIF "

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            With cmd
                .Parameters.AddWithValue("@ID_TARIFICATION_SPECIF", value.IdTarificationSpecifique)
                .Parameters("@ID_TARIFICATION_SPECIF").Direction = ParameterDirection.Input
            End With

            Return cmd.ExecuteNonQuery

        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString)

        Finally
            FermeConnection(conn)

        End Try

    End Function

    ''' <summary>
    ''' Returns the highest ID_TARIFICATION_SPECIF currently stored: with identifiers 3, 7 and 12 it
    ''' returns 12, and with an empty table it returns 0. The value is read on its own and is not
    ''' tied to any later insert.
    ''' </summary>
    Public Shared Function GetMaxId() As Integer

        Dim idMax As Integer
        Dim Sql As String
        Sql = "SELECT MAX(`ID_TARIFICATION_SPECIF`) AS MAX_ID FROM `tarification_specifique`"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)

            ' An aggregate without GROUP BY yields exactly one row, so this loop body runs once.
            While dr.Read()
                ' On an empty table MAX yields NULL, and idMax stays 0.
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    idMax = dr.GetInt32("MAX_ID")
                End If
            End While

            Return idMax

        Catch ex As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)

        Finally
            FermeConnection(conn)

        End Try

    End Function


End Class
