' Reads and writes rows of the `www_item_property` MySQL table, turning each row into an
' ItemPropertyAnnonce and an ItemPropertyAnnonceList. A caller first sets a connection string with
' DefinitConnectionStringWWW_Annonce_Principal, because every query method opens its connection
' from that principal string through ModuleConnectManager. Each method sets the shared Sql text,
' opens a connection, builds a command, binds named parameters, runs the command, and closes the
' connection in a Finally block. Read methods pass the data reader to one of two private builders.
' Filtered reads put together their WHERE clause with GetSqlConditions and AddCondition.
Imports galrarix.soltetia.CoreStd
Imports MySql.Data.MySqlClient
Imports System.Text

Public Class ItemPropertyAnnonceData

#Region "Attributes"
	''' <summary>
	''' Name of the table that every query in this class targets.
	''' </summary>
	Private Const m_NomTable As String = "`www_item_property`"

	' ConnectionString pour utiliser les tables WWWAnnonce
	Private Shared m_ConnectionStringWWWAnnonce_Principal As String
	Private Shared m_ConnectionStringWWWAnnonce_Secondaire As String
	' specifie la base de données attachée à ce --> ConnectionStringWWWAnnonce
	Private Shared m_HostBddWWWAnnonce_Principal As String
	Private Shared m_HostBddWWWAnnonce_Secondaire As String

	''' <summary>
	''' Each call to a Definit... setter appends its connection string here or to the read-only
	''' list, so calling the same setter twice stores the string twice.
	''' </summary>
	Private Shared m_lstConnectionStringWWWAnnonce_Writable As New List(Of String)
	Private Shared m_lstConnectionStringWWWAnnonce_ReadOnly As New List(Of String)

	' Information sur la connection à la base de données
	Private Shared InfoConn As New InfoConnection

	''' <summary>
	''' ThreadStatic gives each thread its own Sql, conn and cmd, so two threads running these
	''' shared methods at once do not overwrite each other's query or connection; within one thread,
	''' every method call replaces them.
	''' </summary>
	<System.ThreadStatic> Private Shared Sql As String
	<System.ThreadStatic> Private Shared conn As MySqlConnection
	<System.ThreadStatic> Private Shared cmd As MySqlCommand
	Private Shared sql2 As String
	Private Shared conn2 As MySqlConnection
	Private Shared cmd2 As MySqlCommand
	Private Shared ad As MySqlDataAdapter
	Private Shared ds As DataSet

	''' <summary>
	''' Per-thread like conn, because each read method keeps its reader here until CloseDataReader
	''' runs.
	''' </summary>
	<System.ThreadStatic> Private Shared dr As MySqlDataReader
	Private Shared dr2 As MySqlDataReader

#End Region

#Region "Public Methods"

	''' <summary>
	''' Returns False and changes nothing if either argument is an empty string; otherwise it
	''' replaces the principal string and host and records the string as writable or read-only.
	''' </summary>
	Public Shared Function DefinitConnectionStringWWW_Annonce_Principal(_connectionStringWWW As String, _hostBddWWW As String, _estWritable As Boolean) As Boolean
		If _connectionStringWWW <> "" AndAlso _hostBddWWW <> "" Then
			m_ConnectionStringWWWAnnonce_Principal = _connectionStringWWW
			m_HostBddWWWAnnonce_Principal = _hostBddWWW
			If _estWritable Then
				m_lstConnectionStringWWWAnnonce_Writable.Add(_connectionStringWWW)
			Else
				m_lstConnectionStringWWWAnnonce_ReadOnly.Add(_connectionStringWWW)

			End If
			Return True
		Else
			Return False
		End If
	End Function

	''' <summary>
	''' Works like the principal setter but stores the secondary string and host; the query methods
	''' below still open connections only from the principal string.
	''' </summary>
	Public Shared Function DefinitConnectionStringWWW_Annonce_Secondaire(_connectionStringWWW As String, _hostBddWWW As String, _estWritable As Boolean) As Boolean
		If _connectionStringWWW <> "" AndAlso _hostBddWWW <> "" Then
			m_ConnectionStringWWWAnnonce_Secondaire = _connectionStringWWW
			m_HostBddWWWAnnonce_Secondaire = _hostBddWWW
			If _estWritable Then
				m_lstConnectionStringWWWAnnonce_Writable.Add(_connectionStringWWW)
			Else
				m_lstConnectionStringWWWAnnonce_ReadOnly.Add(_connectionStringWWW)

			End If

			Return True
		Else

			Return False
		End If


	End Function

	''' <summary>
	''' Returns every row ordered by `ordre_affichage`; an empty table gives an empty list rather
	''' than Nothing.
	''' </summary>
	Public Shared Function GetItemPropertyAnnonceList() As ItemPropertyAnnonceList


		Sql = "SELECT * FROM `www_item_property`"
		Sql += " ORDER BY `ordre_affichage` ASC "

		Dim o_ItemPropertyList As New ItemPropertyAnnonceList

		Try
			' Opens the connection from a one-element list that holds only the principal string;
			' the Finally block closes it even when the read fails.
			conn = ModuleConnectManager.InitialiseConnection(New List(Of String) From {m_ConnectionStringWWWAnnonce_Principal}, False)
			cmd = ModuleConnectManager.CreateCommande(conn, Sql)
			dr = ModuleConnectManager.ExecuteSelectRequete(cmd)

			o_ItemPropertyList = CreateListObjItemPropertyAnnonce(dr)

			ModuleConnectManager.CloseDataReader(dr)


			Return o_ItemPropertyList

		Catch ex As MySqlException
			' Only MySqlException is wrapped into a plain Exception carrying its message; other
			' exceptions, such as those raised while mapping rows, pass up unchanged.
			Throw New Exception("Error getItemPropertyAnnonceList to Database: " & ex.Message)
		Finally
			ModuleConnectManager.FermeConnection(conn)
		End Try

	End Function

	''' <summary>
	''' The WHERE clause comes from the filter's HasRestriction flags, so the result depends on
	''' those flags and not only on the values stored in the filter.
	''' </summary>
	Public Shared Function GetItemPropertyAnnonceListByFiltre(_filtre As ItemPropertyAnnonceFiltre) As ItemPropertyAnnonceList

		Sql = "SELECT * FROM `www_item_property`"
		' For example, a filter restricted by IdAnnonce and IdItem adds " WHERE  `id_annonce` =
		' @id_annonce  AND  `id_item_loca` = @id_item_loca ", and a filter with no restriction
		' adds nothing, which returns the whole table.
		Sql += GetSqlConditions(_filtre)
		Sql += " ORDER BY `ordre_affichage` ASC "

		Dim o_ItemPropertyList As New ItemPropertyAnnonceList

		Try
			conn = ModuleConnectManager.InitialiseConnection(New List(Of String) From {m_ConnectionStringWWWAnnonce_Principal}, False)
			cmd = ModuleConnectManager.CreateCommande(conn, Sql)
			' All four parameters are bound every time, whatever conditions GetSqlConditions
			' emitted, so the filter's values must be readable even for fields it does not
			' restrict.
			cmd.Parameters.AddWithValue("@id", _filtre.Id)
			cmd.Parameters("@id").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@id_annonce", _filtre.IdAnnonce)
			cmd.Parameters("@id_annonce").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@id_item_loca", _filtre.IdItem)
			cmd.Parameters("@id_item_loca").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@id_userregister_loca", _filtre.IdUserRegister)
			cmd.Parameters("@id_userregister_loca").Direction = ParameterDirection.Input
			dr = ModuleConnectManager.ExecuteSelectRequete(cmd)

			o_ItemPropertyList = CreateListObjItemPropertyAnnonce(dr)

			ModuleConnectManager.CloseDataReader(dr)


			Return o_ItemPropertyList

		Catch ex As MySqlException
			Throw New Exception("Error getPetiteAnnonceList to Database: " & ex.Message)
		Finally
			ModuleConnectManager.FermeConnection(conn)
		End Try

	End Function

	''' <summary>
	''' Looks up one row by primary key; when no row matches, the result is a fresh
	''' ItemPropertyAnnonce with its default values and not Nothing.
	''' </summary>
	Public Shared Function GetItemPropertyAnnonceById(_id As Integer) As ItemPropertyAnnonce
		Sql = "SELECT * FROM `www_item_property`" & _
   "WHERE `id` = @id"

		Dim o_objAnnnoce As New ItemPropertyAnnonce

		Try
			conn = ModuleConnectManager.InitialiseConnection(New List(Of String) From {m_ConnectionStringWWWAnnonce_Principal}, False)
			cmd = ModuleConnectManager.CreateCommande(conn, Sql)
			cmd.Parameters.AddWithValue("@id", _id)
			cmd.Parameters("@id").Direction = ParameterDirection.Input
			dr = ModuleConnectManager.ExecuteSelectRequete(cmd)

			o_objAnnnoce = CreateSingleObjItemPropertyAnnonce(dr)

			ModuleConnectManager.CloseDataReader(dr)


			Return o_objAnnnoce

		Catch ex As MySqlException
			Throw New Exception("Error getItemPropertyAnnonceById to Database: " & ex.Message)
		Finally
			ModuleConnectManager.FermeConnection(conn)
		End Try


	End Function


	''' <summary>
	''' Reads the reader forward to its end and builds one object per row; a Nothing reader gives an
	''' empty list.
	''' </summary>
	Private Shared Function CreateListObjItemPropertyAnnonce(_dr As MySqlDataReader) As ItemPropertyAnnonceList

		Try
			Dim _List As New ItemPropertyAnnonceList
			If Not _dr Is Nothing Then

				While _dr.Read
					Dim Obj As New ItemPropertyAnnonce

					Obj.Id = _dr.GetInt32("id")
					Obj.IdAnnonce = _dr.GetInt32("id_annonce")
					Obj.IdItem = _dr.GetInt32("id_item_loca")
					Obj.IdUserRegister = _dr.GetInt32("id_userregister_loca")

					' Only the two text columns are checked for DBNull and mapped to Nothing; the
					' id columns and `ordre_affichage` are read directly as numbers.
					If Not _dr.Item("property_name") Is DBNull.Value Then
						Obj.PropertyName = _dr.GetString("property_name")
					Else
						Obj.PropertyName = Nothing
					End If

					If Not _dr.Item("property_value") Is DBNull.Value Then
						Obj.PropertyValue = _dr.GetString("property_value")
					Else
						Obj.PropertyValue = Nothing
					End If

					' `ordre_affichage` is read as a 16-bit integer, so the column's values must
					' fit Int16.
					Obj.OrdreAffichage = _dr.GetInt16("ordre_affichage")


					_List.Add(Obj)

				End While
			End If
			Return _List

		Catch ex As Exception
			' Rethrows with the original stack trace; the Try adds no handling of its own.
			Throw
		End Try

	End Function

	''' <summary>
	''' Writes each row into the same object, so with several rows the last one wins; with no rows
	''' the object keeps its initial values.
	''' </summary>
	Private Shared Function CreateSingleObjItemPropertyAnnonce(_dr As MySqlDataReader) As ItemPropertyAnnonce

		Try
			Dim _obj As New ItemPropertyAnnonce
			If Not _dr Is Nothing Then

				While _dr.Read
					_obj.Id = _dr.GetInt32("id")
					_obj.IdAnnonce = _dr.GetInt32("id_annonce")
					_obj.IdItem = _dr.GetInt32("id_item_loca")
					_obj.IdUserRegister = _dr.GetInt32("id_userregister_loca")

					If Not _dr.Item("property_name") Is DBNull.Value Then
						_obj.PropertyName = _dr.GetString("property_name")
					Else
						_obj.PropertyName = Nothing
					End If

					If Not _dr.Item("property_value") Is DBNull.Value Then
						_obj.PropertyValue = _dr.GetString("property_value")
					Else
						_obj.PropertyValue = Nothing
					End If

					_obj.OrdreAffichage = _dr.GetInt16("ordre_affichage")

				End While
			End If
			Return _obj

		Catch ex As Exception
			Throw
		End Try

	End Function

	''' <summary>
	''' Inserts one row and writes the new id back into the passed object, then returns that id.
	''' </summary>
	Public Shared Function Insert(value As ItemPropertyAnnonce) As Int32

		' The VALUES list has no column names, so the seven parameters must match the table's
		' column order exactly.
		Sql = "INSERT INTO `www_item_property`" & _
   " VALUES (@id,@id_annonce,@id_item_loca,@id_userregister_loca,@property_name,@property_value,@ordre_affichage)"

		Try
			conn = ModuleConnectManager.InitialiseConnection(New List(Of String) From {m_ConnectionStringWWWAnnonce_Principal}, False)
			cmd = ModuleConnectManager.CreateCommande(conn, Sql)

			' @id is bound to Nothing so the insert does not take an id from the object; the id
			' used is the one read back after the insert.
			cmd.Parameters.AddWithValue("@id", Nothing)
			cmd.Parameters("@id").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@id_annonce", value.IdAnnonce)
			cmd.Parameters("@id_annonce").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@id_item_loca", value.IdItem)
			cmd.Parameters("@id_item_loca").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@id_userregister_loca", value.IdUserRegister)
			cmd.Parameters("@id_userregister_loca").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@property_name", value.PropertyName)
			cmd.Parameters("@property_name").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@property_value", value.PropertyValue)
			cmd.Parameters("@property_value").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@ordre_affichage", value.OrdreAffichage)
			cmd.Parameters("@ordre_affichage").Direction = ParameterDirection.Input
			cmd.ExecuteNonQuery()

			' The id written back to value is the id generated by this insert on this
			' connection.
			value.Id = CInt(cmd.LastInsertedId)

			Return value.Id

		Catch ex As MySqlException
			Throw New Exception("Error request inserting to Database: " & ex.Message)
		Finally
			ModuleConnectManager.FermeConnection(conn)
		End Try


	End Function

	''' <summary>
	''' Inserts each item of the list over a single connection and returns the affected-row count of
	''' the last insert only. It returns 0 when the list is Nothing or empty. Unlike Insert, it does
	''' not write the generated ids back into the items.
	''' </summary>
	Public Shared Function InsertList(_LstProperty As ItemPropertyAnnonceList) As Int32

		Sql = "INSERT INTO `www_item_property`" & _
		   " VALUES (@id,@id_annonce,@id_item_loca,@id_userregister_loca,@property_name,@property_value,@ordre_affichage)"

		Dim returnUp As Int32

		Try

			conn = ModuleConnectManager.InitialiseConnection(New List(Of String) From {m_ConnectionStringWWWAnnonce_Principal}, False)
			cmd = ModuleConnectManager.CreateCommande(conn, Sql)

			If Not _LstProperty Is Nothing AndAlso _LstProperty.Count > 0 Then

				For Each value As ItemPropertyAnnonce In _LstProperty
					' A new command is built for each item, so each insert starts with an empty
					' parameter set and does not add to the previous item's @-parameters.
					cmd = ModuleConnectManager.CreateCommande(conn, Sql)
					cmd.Parameters.AddWithValue("@id", Nothing)
					cmd.Parameters("@id").Direction = ParameterDirection.Input
					cmd.Parameters.AddWithValue("@id_annonce", value.IdAnnonce)
					cmd.Parameters("@id_annonce").Direction = ParameterDirection.Input
					cmd.Parameters.AddWithValue("@id_item_loca", value.IdItem)
					cmd.Parameters("@id_item_loca").Direction = ParameterDirection.Input
					cmd.Parameters.AddWithValue("@id_userregister_loca", value.IdUserRegister)
					cmd.Parameters("@id_userregister_loca").Direction = ParameterDirection.Input
					cmd.Parameters.AddWithValue("@property_name", value.PropertyName)
					cmd.Parameters("@property_name").Direction = ParameterDirection.Input
					cmd.Parameters.AddWithValue("@property_value", value.PropertyValue)
					cmd.Parameters("@property_value").Direction = ParameterDirection.Input
					cmd.Parameters.AddWithValue("@ordre_affichage", value.OrdreAffichage)
					cmd.Parameters("@ordre_affichage").Direction = ParameterDirection.Input


					' Each row is sent by its own ExecuteNonQuery; if one insert fails, the loop
					' stops and the rows sent before it stay inserted.
					returnUp = cmd.ExecuteNonQuery()

				Next

			End If

			Return returnUp


		Catch ex As MySqlException
			Throw New Exception("Error request insertingList to Database: " & ex.Message)
		Finally
			If conn IsNot Nothing Then
				ModuleConnectManager.FermeConnection(conn)
			End If

		End Try


	End Function

	''' <summary>
	''' Overwrites every column except `id` for the row whose id equals value.Id, and returns the
	''' number of rows affected, which is 0 when no row has that id.
	''' </summary>
	Public Shared Function Update(value As ItemPropertyAnnonce) As Integer

		Sql = "UPDATE `www_item_property`" & _
			" SET `id_annonce` = @id_annonce,`id_item_loca` = @id_item_loca,`id_userregister_loca` = @id_userregister_loca,`property_name` = @property_name,`property_value` = @property_value,`ordre_affichage` = @ordre_affichage" & _
			" WHERE `id` = @id"

		Try

			conn = ModuleConnectManager.InitialiseConnection(New List(Of String) From {m_ConnectionStringWWWAnnonce_Principal}, False)
			cmd = ModuleConnectManager.CreateCommande(conn, Sql)

			cmd.Parameters.AddWithValue("@id", value.Id)
			cmd.Parameters("@id").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@id_annonce", value.IdAnnonce)
			cmd.Parameters("@id_annonce").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@id_item_loca", value.IdItem)
			cmd.Parameters("@id_item_loca").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@id_userregister_loca", value.IdUserRegister)
			cmd.Parameters("@id_userregister_loca").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@property_name", value.PropertyName)
			cmd.Parameters("@property_name").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@property_value", value.PropertyValue)
			cmd.Parameters("@property_value").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@ordre_affichage", value.OrdreAffichage)
			cmd.Parameters("@ordre_affichage").Direction = ParameterDirection.Input

			Return cmd.ExecuteNonQuery()


		Catch ex As MySqlException
			' The update and delete methods put ex.ToString, stack trace included, into the
			' message, while the read and insert methods use only ex.Message.
			Throw New Exception("Error request update to Database: " & ex.ToString)
		Finally
			If conn IsNot Nothing Then
				ModuleConnectManager.FermeConnection(conn)
			End If

		End Try

	End Function

	''' <summary>
	''' Deletes at most one row, since it matches on `id`, and returns how many rows were removed.
	''' </summary>
	Public Shared Function DeleteByIdProperty(_id As Integer) As Integer

		Dim returnUP As Integer
		Dim requete As String = "DELETE FROM `www_item_property` WHERE `id` = @id "

		Try

			conn = ModuleConnectManager.InitialiseConnection(New List(Of String) From {m_ConnectionStringWWWAnnonce_Principal}, False)
			cmd = ModuleConnectManager.CreateCommande(conn, requete)

			cmd.Parameters.AddWithValue("@id", _id)
			cmd.Parameters("@id").Direction = ParameterDirection.Input

			returnUP = cmd.ExecuteNonQuery()

		Catch ex As MySqlException
			Throw New Exception("Error request delete to Database: " & ex.ToString)
		Finally
			If conn IsNot Nothing Then
				ModuleConnectManager.FermeConnection(conn)
			End If
		End Try

		Return returnUP

	End Function

	''' <summary>
	''' Removes every property row linked to the given annonce id and returns the count, which is 0
	''' when none exist.
	''' </summary>
	Public Shared Function DeleteByIdAnnonce(_idAnnonce As Integer) As Integer

		Dim returnUP As Integer
		Dim requete As String = "DELETE FROM `www_item_property` WHERE `id_annonce` = @id_annonce "

		Try

			conn = ModuleConnectManager.InitialiseConnection(New List(Of String) From {m_ConnectionStringWWWAnnonce_Principal}, False)
			cmd = ModuleConnectManager.CreateCommande(conn, requete)

			cmd.Parameters.AddWithValue("@id_annonce", _idAnnonce)
			cmd.Parameters("@id_annonce").Direction = ParameterDirection.Input

			returnUP = cmd.ExecuteNonQuery()

		Catch ex As MySqlException
			Throw New Exception("Error request delete to Database: " & ex.ToString)
		Finally
			If conn IsNot Nothing Then
				ModuleConnectManager.FermeConnection(conn)
			End If
		End Try

		Return returnUP

	End Function

	''' <summary>
	''' Both conditions must hold, so only rows that match the item id and the user-register id
	''' together are deleted.
	''' </summary>
	Public Shared Function DeleteByIdItemAndUserRegister(_idItem As Integer, _idUserRegister As Integer) As Integer

		Dim returnUP As Integer
		Dim requete As String = "DELETE FROM `www_item_property` WHERE `id_item_loca` = @id_item_loca AND `id_userregister_loca` = @id_userregister_loca "

		Try

			conn = ModuleConnectManager.InitialiseConnection(New List(Of String) From {m_ConnectionStringWWWAnnonce_Principal}, False)
			cmd = ModuleConnectManager.CreateCommande(conn, requete)

			cmd.Parameters.AddWithValue("@id_item_loca", _idItem)
			cmd.Parameters("@id_item_loca").Direction = ParameterDirection.Input
			cmd.Parameters.AddWithValue("@id_userregister_loca", _idUserRegister)
			cmd.Parameters("@id_userregister_loca").Direction = ParameterDirection.Input

			returnUP = cmd.ExecuteNonQuery()

		Catch ex As MySqlException
			Throw New Exception("Error request delete to Database: " & ex.ToString)
		Finally
			If conn IsNot Nothing Then
				ModuleConnectManager.FermeConnection(conn)
			End If
		End Try

		Return returnUP

	End Function

	''' <summary>
	''' Builds the WHERE clause in a fixed order: id, annonce, item, then user register. If
	''' HasRestriction is True but no single flag is set, the builder stays empty and the result is
	''' an empty string.
	''' </summary>
	Public Shared Function GetSqlConditions(_filtre As ItemPropertyAnnonceFiltre) As String

		If _filtre.HasRestriction Then

			Dim sqlCondition As New StringBuilder

			If _filtre.HasRestrictionById Then
				AddCondition(sqlCondition, " `id` = @id ")
			End If

			If _filtre.HasRestrictionByIdAnnonce Then
				AddCondition(sqlCondition, " `id_annonce` = @id_annonce ")
			End If

			If _filtre.HasRestrictionByIdItem Then
				AddCondition(sqlCondition, " `id_item_loca` = @id_item_loca ")
			End If

			If _filtre.HasRestrictionByIdUserRegister Then
				AddCondition(sqlCondition, " `id_userregister_loca` = @id_userregister_loca ")
			End If

			Return sqlCondition.ToString()

		Else
			Return String.Empty
		End If


	End Function
#End Region

#Region "Private Methods"

	''' <summary>
	''' The first condition gets " WHERE " and each later one gets " AND ", based on whether the
	''' builder already holds text; it appends in place and returns the same builder.
	''' </summary>
	Private Shared Function AddCondition(ByVal sql As StringBuilder, ByVal condition As String) As StringBuilder

		If sql.Length > 0 Then
			sql.Append(" AND " + condition)
		Else
			sql.Append(" WHERE " + condition)
		End If

		Return sql

	End Function


#End Region


End Class
