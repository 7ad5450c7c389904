' User control wrapping the inner combo box Cbo to offer a two-entry No/Yes choice. ShowYesNo
' builds a fresh YesNoList holding id 0 "Non" then id 1 "Oui" and binds it to the combo. SelectNo
' and SelectYes rely on that order, with index 0 being No and index 1 being Yes. Every selection
' change in the combo is passed on as YesNoSelected.
Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd

<DefaultEvent("YesNoSelected")> Public Class CboYesNo
    Inherits System.Windows.Forms.UserControl

    Public Event YesNoSelected As EventHandler

    ''' <summary>
    ''' Setting SelectedIndex from code also raises this when the index actually changes, so
    ''' SelectYes, SelectNo and Unselect fire YesNoSelected too.
    ''' </summary>
    Private Sub cbo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cbo.SelectedIndexChanged
        RaiseEvent YesNoSelected(Me, EventArgs.Empty)
    End Sub

    <Browsable(True)>
    <DefaultValue(2)>
    Public Property DropDownStyle As System.Windows.Forms.ComboBoxStyle
        Get
            Return Cbo.DropDownStyle
        End Get
        Set(value As System.Windows.Forms.ComboBoxStyle)
            Cbo.DropDownStyle = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property YesNos As YesNoList
        Get
            Return m_YesNos
        End Get
        Set(value As YesNoList)
            m_YesNos = value
        End Set
    End Property


    Private m_YesNos As YesNoList
    Public Sub ShowYesNo()
        m_YesNos = New YesNoList
        Dim non As New YesNo
        non.id = 0
        non.Libelle = "Non"
        m_YesNos.Add(non)
        Dim oui As New YesNo
        oui.id = 1
        oui.Libelle = "Oui"
        m_YesNos.Add(oui)

        With Cbo
            ' The data source is detached first because Items cannot be cleared while a DataSource
            ' is set.
            .DataSource = Nothing
            .Items.Clear()
            .DataSource = m_YesNos
            .DisplayMember = "libelle"
            .ValueMember = "Id"
        End With
    End Sub
    Public Sub ClearYesNos()
        Cbo.DataSource = Nothing
        Cbo.Items.Clear()
    End Sub

    Public Sub SelectYesNoById(idYesNo As Short)

        ' When bound, Items holds YesNo objects. The first matching id is selected and the loop
        ' stops; with no match, or after ClearYesNos, the selection stays as it was.
        For Each yn As YesNo In Cbo.Items

            If idYesNo = yn.id Then
                Cbo.SelectedItem = yn
                Exit Sub
            End If

        Next

    End Sub
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedYesNo() As YesNo
        Get
            ' Returns Nothing when no item is selected.
            Return CType(Cbo.SelectedItem, YesNo)
        End Get
        Set(value As YesNo)
            Cbo.SelectedItem = value
        End Set
    End Property

    Public Sub SelectYes()
        ' Only checks that the list is not empty; index 1 is valid because ShowYesNo always adds
        ' two entries.
        If Cbo.Items.Count > 0 Then
            Cbo.SelectedIndex = 1
        End If
    End Sub

    Public Sub SelectNo()
        If Cbo.Items.Count > 0 Then
            Cbo.SelectedIndex = 0
        End If
    End Sub

    Public Sub Unselect()
        Cbo.SelectedIndex = -1
    End Sub

End Class
