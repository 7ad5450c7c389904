Imports System.Text

Imports galrarix.soltetia.CoreStd

Imports MySql.Data.MySqlClient

Partial Public Class ImageStoredData

  ''' <summary>
  '''   Traitment CRITERIA return string of condition adaptated for sql request
  ''' </summary>
  ''' <param name="_filtre">type ImageStoredFiltre</param>
  Public Shared Function GetSqlConditions(ByVal _filtre As ImageStoredFiltre) As String
    ' With no restriction this returns an empty string, and the SELECT has no WHERE.
    If _filtre.HasRestriction() Then
      ' Conditions are added in a fixed order, and AddCondition puts WHERE before the first one
      ' and AND before each later one, so the text can follow a FROM clause directly.
      Dim sb As New StringBuilder()

      If _filtre.HasRestrictionByIdImage Then
        AddCondition(sb, " `id_image` = @id_image ")
      End If

      If _filtre.HasRestrictionByIdPetiteAnnonce Then
        AddCondition(sb, " `id_annonce` = @id_annonce ")
      End If

      If _filtre.HasRestrictionIdActualite Then
        AddCondition(sb, " `id_actualite` = @id_actualite ")
      End If

      If _filtre.HasRestrictionByIdItem Then
        AddCondition(sb, " `id_item` = @id_item ")
      End If

      If _filtre.HasRestrictionByIdUserRegister Then
        AddCondition(sb, " `id_user_register` = @id_user_register ")
      End If

      If _filtre.HasRestrictionByEstImagePrincipal Then
        ' The principal-image restriction filters on the est_miniature column.
        AddCondition(sb, " `est_miniature` = @est_miniature ")
      End If


      ' With id_image and id_item set, this gives " WHERE  `id_image` = @id_image  AND  `id_item`
      ' = @id_item ". Values are never inlined, so the caller binds each @ parameter, and the
      ' string is empty when no listed flag is set.
      Return sb.ToString()
    Else
      Return String.Empty
    End If
  End Function

  Private Shared Function AddCondition(ByVal sql As StringBuilder, ByVal condition As String) As StringBuilder

    ' An empty builder means no condition has been written yet.
    If sql.Length > 0 Then
      sql.Append(" AND " & condition)
    Else
      sql.Append(" WHERE " & condition)
    End If

    Return sql
  End Function
End Class
