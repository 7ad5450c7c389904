' Writes to the image table: it inserts a full ImageStored row, updates every column of a row
' chosen by id, deletes a row by id, and reads the largest stored id. Each method opens a
' connection from the principal connection string, builds a parameterised command on the
' per-thread cmd field and, in a Finally block, passes conn to FermeConnection. A MySqlException
' is rethrown as a plain Exception. For Insert its text is the driver message, and for the other
' three it is the full exception string; no other exception types are caught.
Imports galrarix.soltetia.CoreStd

Imports MySql.Data.MySqlClient


Partial Public Class ImageStoredData


  ''' <summary>
  ''' Insert the ImaheStored object in Database
  ''' </summary>
  ''' <param name="value">Object ImageStored</param>
  ''' <returns>int the Id_image</returns>
  Public Shared Function Insert(ByVal value As ImageStored) As Integer
    ' The statement lists no column names, so the seventeen parameters are matched to the table's
    ' columns by position and must follow the table's column order. The table is named literally
    ' here instead of through m_NomTable.
    Sql = "INSERT INTO `www_image` VALUES (@id_image,@id_annonce,@id_actualite,@id_item,@id_user_register,@image_url, @image_title,@image_alt,@image_data,@image_class,@est_miniature,@est_annonce,@thumbnail_url,@image_ftp_url,@thumbnail_ftp_url,@ftp_login,@ftp_password)"


    Try

      conn = ModuleConnectManager.InitialiseConnection(New List(Of String) From {m_ConnectionStringWWW_Principal}, False)
      cmd = CreateCommande(conn, Sql)

      ' IdImage is sent as the caller holds it at this point; the id reported after execution may
      ' then replace it on the same object.
      cmd.Parameters.AddWithValue("@id_image", value.IdImage)
      cmd.Parameters("@id_image").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@id_annonce", value.IdPetiteAnnonce)
      cmd.Parameters("@id_annonce").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@id_actualite", value.IdActualite)
      cmd.Parameters("@id_actualite").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@id_item", value.IdItem)
      cmd.Parameters("@id_item").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@id_user_register", value.IdUserRegister)
      cmd.Parameters("@id_user_register").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@image_url", value.ImageUrl)
      cmd.Parameters("@image_url").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@image_title", value.ImageTitle)
      cmd.Parameters("@image_title").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@image_alt", value.ImageAlt)
      cmd.Parameters("@image_alt").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@image_data", value.ImageDataParam)
      cmd.Parameters("@image_data").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@image_class", value.ImageClass)
      cmd.Parameters("@image_class").Direction = ParameterDirection.Input

      ' The two flags are bound as Boolean values for est_miniature and est_annonce, matching the
      ' GetBoolean reads in the select mappers.
      cmd.Parameters.AddWithValue("@est_miniature", value.EstPourMiniature)
      cmd.Parameters("@est_miniature").Direction = ParameterDirection.Input
      cmd.Parameters.AddWithValue("@est_annonce", value.EstPourPetiteAnnonce)
      cmd.Parameters("@est_annonce").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@thumbnail_url", value.ThumbnailUrl)
      cmd.Parameters("@thumbnail_url").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@image_ftp_url", value.FtpImageUrl)
      cmd.Parameters("@image_ftp_url").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@thumbnail_ftp_url", value.FtpThumbnailUrl)
      cmd.Parameters("@thumbnail_ftp_url").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@ftp_login", value.ServeurFTP_Login)
      cmd.Parameters("@ftp_login").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@ftp_password", value.ServeurFTP_Password)
      cmd.Parameters("@ftp_password").Direction = ParameterDirection.Input

      ' The Finally below closes the connection opened for this insert.
      cmd.ExecuteNonQuery()
      ' value.IdImage takes the id this insert stored when the server reports one, and that number
      ' is returned. For example, after a row with id 12 is inserted, both hold 12.
      If cmd.LastInsertedId > 0 Then value.IdImage = CInt(cmd.LastInsertedId)
      ' When LastInsertedId is not positive, the caller's own IdImage is returned unchanged. For
      ' example, an object that came in with IdImage 0 and got no reported id returns 0.
      Return value.IdImage

    Catch ex As MySqlException
      Throw New Exception("Error request inserting to Database: " & ex.Message)
    Finally
      If conn IsNot Nothing Then FermeConnection(conn)
    End Try

  End Function

  ''' <summary>
  ''' Update the imagestored value in Database
  ''' </summary>
  ''' <param name="value">Object Imagestored</param>
  ''' <returns>Int result request</returns>
  Public Shared Function Update(ByVal value As ImageStored) As Integer
    ' id_image appears only in the WHERE clause, so an update never changes a row's id. Every
    ' other column is overwritten from value, so a property left at its default replaces whatever
    ' the stored column held.
    Sql = "UPDATE `www_image` SET " &
          "`id_annonce` = @id_annonce," &
          "`id_actualite` = @id_actualite, " &
          "`id_item` = @id_item," &
          "`id_user_register` = @id_user_register," &
          "`image_url` = @image_url," &
          "`image_title` = @image_title," &
          "`image_alt` = @image_alt," &
          "`image_data` = @image_data," &
          "`image_class` = @image_class," &
          "`est_miniature` = @est_miniature," &
          "`est_annonce` = @est_annonce," &
          "`thumbnail_url` = @thumbnail_url," &
          "`image_ftp_url` = @image_ftp_url, " &
          "`thumbnail_ftp_url` = @thumbnail_ftp_url," &
          "`ftp_login` = @ftp_login," &
          "`ftp_password` = @ftp_password " &
          " WHERE `id_image` = @id_image"

    Try

      conn = ModuleConnectManager.InitialiseConnection(New List(Of String) From {m_ConnectionStringWWW_Principal}, False)
      cmd = CreateCommande(conn, Sql)

      cmd.Parameters.AddWithValue("@id_image", value.IdImage)
      cmd.Parameters("@id_image").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@id_annonce", value.IdPetiteAnnonce)
      cmd.Parameters("@id_annonce").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@id_actualite", value.IdActualite)
      cmd.Parameters("@id_actualite").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@id_item", value.IdItem)
      cmd.Parameters("@id_item").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@id_user_register", value.IdUserRegister)
      cmd.Parameters("@id_user_register").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@image_url", value.ImageUrl)
      cmd.Parameters("@image_url").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@image_title", value.ImageTitle)
      cmd.Parameters("@image_title").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@image_alt", value.ImageAlt)
      cmd.Parameters("@image_alt").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@image_data", value.ImageDataParam)
      cmd.Parameters("@image_data").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@image_class", value.ImageClass)
      cmd.Parameters("@image_class").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@est_miniature", value.EstPourMiniature)
      cmd.Parameters("@est_miniature").Direction = ParameterDirection.Input
      cmd.Parameters.AddWithValue("@est_annonce", value.EstPourPetiteAnnonce)
      cmd.Parameters("@est_annonce").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@thumbnail_url", value.ThumbnailUrl)
      cmd.Parameters("@thumbnail_url").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@image_ftp_url", value.FtpImageUrl)
      cmd.Parameters("@image_ftp_url").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@thumbnail_ftp_url", value.FtpThumbnailUrl)
      cmd.Parameters("@thumbnail_ftp_url").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@ftp_login", value.ServeurFTP_Login)
      cmd.Parameters("@ftp_login").Direction = ParameterDirection.Input

      cmd.Parameters.AddWithValue("@ftp_password", value.ServeurFTP_Password)
      cmd.Parameters("@ftp_password").Direction = ParameterDirection.Input

      ' The result is the count ExecuteNonQuery reports, which is 0 when no row has this id_image.
      Return cmd.ExecuteNonQuery()


    Catch ex As MySqlException
      Throw New Exception("Error request update to Database: " & ex.ToString)
    Finally
      If conn IsNot Nothing Then FermeConnection(conn)
    End Try

  End Function

  ''' <summary>
  '''  Delete the ImageStored object in Database
  ''' </summary>
  ''' <param name="value">Object imagestored</param>
  ''' <returns>Int of result request</returns>
  Public Shared Function Delete(ByVal value As ImageStored) As Integer
    ' A local Sql is declared here, so this statement does not touch the per-thread Sql field used
    ' by the other methods. Only value.IdImage is read from the object.
    Dim Sql As String = "DELETE FROM " & m_NomTable & " WHERE `id_image` = @id_image "
    Try

      conn = ModuleConnectManager.InitialiseConnection(New List(Of String) From {m_ConnectionStringWWW_Principal}, False)
      cmd = CreateCommande(conn, Sql)
      cmd.Parameters.AddWithValue("@id_image", value.IdImage)
      cmd.Parameters("@id_image").Direction = ParameterDirection.Input
      ' The returned count is 0 when no row has the given id, which lets callers tell a missing
      ' row apart from a deletion.
      Return cmd.ExecuteNonQuery()


    Catch ex As MySqlException
      Throw New Exception("Error request delete to Database: " & ex.ToString)
    Finally
      If conn IsNot Nothing Then FermeConnection(conn)
    End Try
  End Function

  ''' <summary>
  '''   Get StoredImage Id
  ''' </summary>
  ''' <returns>Int value of Max stored image </returns>
  Public Shared Function GetMaxId() As Integer
    ' On an empty table MAX returns NULL, and the result stays 0.
    Dim Sql As String = "SELECT MAX(`id_image`) AS MAX_ID FROM " & m_NomTable
    ' lResult starts at 0 and is overwritten only by a non-null MAX_ID. For example, ids 3, 7 and
    ' 12 in the table give 12.
    Dim lResult As Integer
    Try

      conn = ModuleConnectManager.InitialiseConnection(New List(Of String) From {m_ConnectionStringWWW_Principal}, False)

      cmd = CreateCommande(conn, Sql)

      dr = ExecuteSelectRequete(cmd)

      ' The aggregate yields a single row, so the loop body runs once; the DBNull test comes first
      ' because GetInt32 cannot read a NULL.
      While dr.Read
        If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
          lResult = dr.GetInt32("MAX_ID")
        End If
      End While

      Return lResult

    Catch ex As MySqlException
      Throw New Exception("Error request getmaxid to Database: " & ex.ToString)
    Finally
      If conn IsNot Nothing Then FermeConnection(conn)
    End Try

  End Function
End Class
