' Saves a MaterielTP in stages: its base Item row is inserted first, and the id returned becomes
' the material's IdItem. The tariff and detail inserts run only when that id is positive, so they
' can be tied to the item. MySQL errors are rethrown as a plain Exception, and the connection is
' closed on every exit.
Imports galrarix.soltetia.CoreStd

Partial Public Class MaterielTPData

    Public Shared Function Insert(ByVal value As MaterielTP) As Integer
        Try
            Dim nbLignInserted As Integer = 0
            If value IsNot Nothing Then
                Dim baseItem As Item = value
                If baseItem IsNot Nothing Then
                    value.IdItem = ItemData.Insert(baseItem)
                    If value.IdItem > 0 Then
                        ' The insert writes the new tariff id into TarifBaseItem.
                        InsertTarifBase(value)
                        InsertDetail(value)
                    End If
                    ' The result is the item id, not a row count; it is 0 when value is Nothing.
                    nbLignInserted = value.IdItem
                End If
            End If
            Return nbLignInserted
        Catch ex As MySql.Data.MySqlClient.MySqlException
            Throw New Exception("Error request inserting it to Database: " & ex.Message)
        Finally
            Call FermeConnection(conn)
        End Try
    End Function

    Private Shared Function InsertTarifBase(ByVal value As MaterielTP) As Integer
        ' With no tariff, or no saved item to link it to, nothing is written and 0 is returned.
        If value.TarifBaseItem Is Nothing OrElse value.IdItem <= 0 Then
            Return 0
        End If

        value.TarifBaseItem.IdItem = value.IdItem
        Return TarifBaseItemData.InsertTarifBase(value.TarifBaseItem)
    End Function

End Class
