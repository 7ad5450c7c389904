' Reads rows of the image table into ImageStored objects, either as a list chosen by a filter or
' as one object picked by its id. Each public reader builds its SQL in the per-thread Sql field,
' opens a connection with the principal connection string, binds parameters on cmd and runs the
' query into dr. It then hands the reader to one of two private mappers, which share the same
' column-to-property mapping. A MySqlException is rethrown as a plain Exception carrying its
' message, and the Finally block passes conn to FermeConnection whether the read succeeded or
' failed.
Imports System.Text

Imports galrarix.soltetia.CoreStd

Imports MySql.Data.MySqlClient


Partial Public Class ImageStoredData


  ''' <summary>
  '''   Return a ImagestoredList which verif the restrictions
  ''' </summary>
  ''' <param name="_filtre">Object ImagestoredFiltre</param>
  Public Shared Function GetImageStoredListByFiltre(ByVal _filtre As ImageStoredFiltre) As ImageStoredList

    ' Sql is a per-thread shared field, so any other call on the same thread made before the
    ' command is created would replace this text.
    Sql = "SELECT * FROM " & m_NomTable
    Sql &= GetSqlConditions(_filtre)

    Dim lResult As New ImageStoredList

    Try

      ' Only the principal connection string is passed; the secondary string and the writable and
      ' read-only lists filled by the Definit functions are not used by this read.
      conn = ModuleConnectManager.InitialiseConnection(New List(Of String) From {m_ConnectionStringWWW_Principal}, False)
      cmd = CreateCommande(conn, Sql)

      ' All six filter values are bound on every call, whatever conditions GetSqlConditions
      ' appended to the statement.
      cmd.Parameters.AddWithValue("@id_image", _filtre.IdImage)
      cmd.Parameters("@id_image").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@id_annonce", _filtre.IdPetiteAnnonce)
      cmd.Parameters("@id_annonce").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@id_actualite", _filtre.IdActualite)
      cmd.Parameters("@id_actualite").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@id_item", _filtre.IdItem)
      cmd.Parameters("@id_item").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@id_user_register", _filtre.IdUserRegister)
      cmd.Parameters("@id_user_register").Direction = ParameterDirection.Input

      ' The filter's EstImagePrincipal value is bound under the est_miniature name, the same
      ' column the mappers read into EstPourMiniature.
      cmd.Parameters.AddWithValue("@est_miniature", _filtre.EstImagePrincipal)
      cmd.Parameters("@est_miniature").Direction = ParameterDirection.Input

      dr = ExecuteSelectRequete(cmd)

      ' The mapper rethrows any exception raised while reading a row.
      lResult = CreateListObjImageStored(dr)

      ' CloseDataReader runs only after the mapper has finished reading every row, and it is
      ' skipped if the mapper throws.
      CloseDataReader(dr)

      Return lResult

    Catch ex As MySqlException
      ' Only MySqlException is wrapped here, keeping just its Message; other exception types,
      ' including one rethrown by the mapper, leave the method as they are.
      Throw New Exception("Error getImageStoredList to Database: " & ex.Message)
    Finally
      ' This runs on success and failure alike, so conn reaches FermeConnection even after the
      ' Return above has produced the result.
      If conn IsNot Nothing Then FermeConnection(conn)
    End Try

  End Function

  '''<summary>
  '''   Return the ImageStored object
  ''' </summary>
  ''' <param name="_idImageStored">the ImageStored ID</param>
  ''' <returns>Object ImageStored</returns>
  Public Shared Function GetImageStoredByIdImage(ByVal _idImageStored As Integer) As ImageStored

    ' The id is the only condition; rows are matched on id_image through the bound parameter.
    Sql = "SELECT * " &
          "FROM " & m_NomTable &
          "WHERE `id_image` = @id_image "

    Dim lResult As New ImageStored

    Try
      conn = ModuleConnectManager.InitialiseConnection(New List(Of String) From {m_ConnectionStringWWW_Principal}, False)
      cmd = CreateCommande(conn, Sql)

      cmd.Parameters.AddWithValue("@id_image", _idImageStored)
      cmd.Parameters("@id_image").Direction = ParameterDirection.Input

      dr = ExecuteSelectRequete(cmd)

      ' When no row matches, the mapper returns a newly created ImageStored with default property
      ' values rather than Nothing, so a missing image cannot be detected by testing the result
      ' for Nothing.
      lResult = CreateSingleObjImageStored(dr)

      CloseDataReader(dr)

      Return lResult

    Catch ex As MySqlException
      ' Same wrapping as the list query, with the same message text, so the message alone does not
      ' show which of the two reads failed.
      Throw New Exception("Error getImageStoredList to Database: " & ex.Message)
    Finally
      If conn IsNot Nothing Then FermeConnection(conn)
    End Try

  End Function

  ''' <summary>
  ''' Return ImageStoredlist with MySqlDataReader
  ''' </summary>
  ''' <param name="_dr">Object MySqlDataReader to build ImagestoredList</param>
  ''' <returns>Object ImagestoredList</returns>
  Private Shared Function CreateListObjImageStored(ByVal _dr As MySqlDataReader) As ImageStoredList
    ' GetInt32 and GetBoolean are called without a DBNull check, so a NULL in those columns throws
    ' and the exception is passed on to the caller instead of a partial list.
    Try

      ' One ImageStored is created per row read; a Nothing reader or a reader with no rows gives
      ' an empty list, not Nothing.
      Dim lResult As New ImageStoredList

      If _dr IsNot Nothing Then
        Dim lImageStored As ImageStored
        While _dr.Read
          lImageStored = New ImageStored
          ' The five id columns and the two flag columns are read directly, while each text column
          ' is first checked for DBNull and stored as Nothing when null. For example, a row whose
          ' image_title is NULL gives ImageTitle = Nothing rather than an empty string.
          lImageStored.IdImage = _dr.GetInt32("id_image")
          lImageStored.IdPetiteAnnonce = _dr.GetInt32("id_annonce")
          lImageStored.IdActualite = _dr.GetInt32("id_actualite")
          lImageStored.IdItem = _dr.GetInt32("id_item")
          lImageStored.IdUserRegister = _dr.GetInt32("id_user_register")

          If _dr("image_url") IsNot System.DBNull.Value Then
            lImageStored.ImageUrl = _dr.GetString("image_url")
          Else
            lImageStored.ImageUrl = Nothing
          End If

          If _dr("image_title") IsNot System.DBNull.Value Then
            lImageStored.ImageTitle = _dr.GetString("image_title")
          Else
            lImageStored.ImageTitle = Nothing
          End If

          If _dr("image_alt") IsNot System.DBNull.Value Then
            lImageStored.ImageAlt = _dr.GetString("image_alt")
          Else
            lImageStored.ImageAlt = Nothing
          End If

          If _dr("image_data") IsNot System.DBNull.Value Then
            lImageStored.ImageDataParam = _dr.GetString("image_data")
          Else
            lImageStored.ImageDataParam = Nothing
          End If

          If _dr("image_class") IsNot System.DBNull.Value Then
            lImageStored.ImageClass = _dr.GetString("image_class")
          Else
            lImageStored.ImageClass = Nothing
          End If

          lImageStored.EstPourMiniature = _dr.GetBoolean("est_miniature")
          lImageStored.EstPourPetiteAnnonce = _dr.GetBoolean("est_annonce")

          If _dr("thumbnail_url") IsNot System.DBNull.Value Then
            lImageStored.ThumbnailUrl = _dr.GetString("thumbnail_url")
          Else
            lImageStored.ThumbnailUrl = Nothing
          End If

          If _dr("image_ftp_url") IsNot System.DBNull.Value Then
            lImageStored.FtpImageUrl = _dr.GetString("image_ftp_url")
          Else
            lImageStored.FtpImageUrl = Nothing
          End If

          If _dr("thumbnail_ftp_url") IsNot System.DBNull.Value Then
            lImageStored.FtpThumbnailUrl = _dr.GetString("thumbnail_ftp_url")
          Else
            lImageStored.FtpThumbnailUrl = Nothing
          End If

          If _dr("ftp_login") IsNot System.DBNull.Value Then
            lImageStored.ServeurFTP_Login = _dr.GetString("ftp_login")
          Else
            lImageStored.ServeurFTP_Login = Nothing
          End If

          If _dr("ftp_password") IsNot System.DBNull.Value Then
            lImageStored.ServeurFTP_Password = _dr.GetString("ftp_password")
          Else
            lImageStored.ServeurFTP_Password = Nothing
          End If

          lResult.Add(lImageStored)
        End While
      End If

      Return lResult

    Catch ex As Exception
      Throw
    End Try
  End Function


  ''' <summary>
  ''' Return a single ImageStored Object with MySqlDataReader containing a ImageStored
  ''' </summary>
  ''' <param name="_dr">MySQLDataReader</param>
  ''' <returns>Object ImageStored</returns>
  Private Shared Function CreateSingleObjImageStored(ByVal _dr As MySqlDataReader) As ImageStored
    ' Same column mapping as CreateListObjImageStored, with the same rethrow-on-exception rule.
    Try

      Dim lResult As New ImageStored

      If _dr IsNot Nothing Then
        ' Every row is copied into the same object, so if the query returns several rows, the
        ' values of the last row read are returned. With a single row, for example id 12, the
        ' result holds that row's fields.
        While _dr.Read
          lResult.IdImage = _dr.GetInt32("id_image")
          lResult.IdPetiteAnnonce = _dr.GetInt32("id_annonce")
          lResult.IdActualite = _dr.GetInt32("id_actualite")
          lResult.IdItem = _dr.GetInt32("id_item")
          lResult.IdUserRegister = _dr.GetInt32("id_user_register")
          If _dr("image_url") IsNot System.DBNull.Value Then
            lResult.ImageUrl = _dr.GetString("image_url")
          Else
            lResult.ImageUrl = Nothing
          End If
          If _dr("image_title") IsNot System.DBNull.Value Then
            lResult.ImageTitle = _dr.GetString("image_title")
          Else
            lResult.ImageTitle = Nothing
          End If
          If _dr("image_alt") IsNot System.DBNull.Value Then
            lResult.ImageAlt = _dr.GetString("image_alt")
          Else
            lResult.ImageAlt = Nothing
          End If
          If _dr("image_data") IsNot System.DBNull.Value Then
            lResult.ImageDataParam = _dr.GetString("image_data")
          Else
            lResult.ImageDataParam = Nothing
          End If
          If _dr("image_class") IsNot System.DBNull.Value Then
            lResult.ImageClass = _dr.GetString("image_class")
          Else
            lResult.ImageClass = Nothing
          End If
          lResult.EstPourMiniature = _dr.GetBoolean("est_miniature")
          lResult.EstPourPetiteAnnonce = _dr.GetBoolean("est_annonce")
          If _dr("thumbnail_url") IsNot System.DBNull.Value Then
            lResult.ThumbnailUrl = _dr.GetString("thumbnail_url")
          Else
            lResult.ThumbnailUrl = Nothing
          End If
          If _dr("image_ftp_url") IsNot System.DBNull.Value Then
            lResult.FtpImageUrl = _dr.GetString("image_ftp_url")
          Else
            lResult.FtpImageUrl = Nothing
          End If
          If _dr("thumbnail_ftp_url") IsNot System.DBNull.Value Then
            lResult.FtpThumbnailUrl = _dr.GetString("thumbnail_ftp_url")
          Else
            lResult.FtpThumbnailUrl = Nothing
          End If
          If _dr("ftp_login") IsNot System.DBNull.Value Then
            lResult.ServeurFTP_Login = _dr.GetString("ftp_login")
          Else
            lResult.ServeurFTP_Login = Nothing
          End If
          If _dr("ftp_password") IsNot System.DBNull.Value Then
            lResult.ServeurFTP_Password = _dr.GetString("ftp_password")
          Else
            lResult.ServeurFTP_Password = Nothing
          End If
        End While
      End If

      Return lResult

    Catch ex As Exception
      Throw
    End Try
  End Function


End Class
