' Updates a MaterielTP in three steps, in order: its Item record, its base tariff, then its
' detail, summing the row counts each step returns. The steps run only when value is non-null and
' its IdItem is positive; otherwise the result is 0. A MySqlException becomes a plain Exception,
' and the shared connection is closed afterwards.
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

Partial Public Class MaterielTPData

    '----------------------------- Update --------------------------------------

    Public Shared Function Update(ByVal value As MaterielTP) As Integer

        Try
            Dim UpdateCount As Integer

            If Not value Is Nothing Then


                Dim itm As Item = value

                If Not itm Is Nothing AndAlso itm.IdItem > 0 Then

                    ' Mise à jour du Item
                    ' -----------------------------
                    Dim UpdateItem As Integer = ItemData.Update(itm)

                    ' Mise à jour du Tarif de Base
                    ' -----------------------------
                    Dim UpdateBase As Integer = MaterielTPData.UpdateTarifBase(value)

                    ' Mise à jour du Detail
                    '-----------------------------
                    Dim UpdateDetail As Integer = MaterielTPData.UpdateDetail(value)

                    ' Each step adds its own count; a tariff skipped by UpdateTarifBase adds 0, so
                    ' 1 + 0 + 1 gives 2.
                    UpdateCount = UpdateItem + UpdateBase + UpdateDetail

                End If

            End If

            ' Stays 0 when value is Nothing or IdItem is not positive.
            Return UpdateCount

        Catch ex As MySqlException
            Throw New Exception("Error request inserting it to Database: " & ex.Message)
        Finally
            ' Runs on success, on an early return and after an exception.
            FermeConnection(MaterielTPData.conn)
        End Try

    End Function

    Public Shared Function UpdateTarifBase(value As MaterielTP) As Integer

        ' Mise à jour du  Tarif de base
        ' ----------------------------------------------

        If Not value.TarifBaseItem Is Nothing AndAlso value.TarifBaseItem.IdTarifsBaseItem > 0 Then
            Return TarifBaseItemData.UpdateTarifBase(value.TarifBaseItem)
        Else
            ' A missing tariff, or one whose IdTarifsBaseItem is not positive, adds nothing to the
            ' total in Update.
            Return 0 'Aucun updaté
        End If

    End Function
End Class
