' A user control that wraps the combo box Cbo to list accounting operation types and re-raise its
' selection changes as TypeOperationComptableSelected. ShowTypeOperationComptables keeps the given
' list in TypeOperationComptables, builds a second list from it, optionally puts an "Aucun" entry
' first and loads that list into Cbo. The select and read members then work on Cbo's items, so
' they only act after a list has been shown.
Imports galrarix.soltetia.CoreStd

<System.ComponentModel.DefaultEvent("TypeOperationComptableSelected")>
Public Class CboTypeOperationComptable

    Private m_TypeOperationComptables As TypeOperationComptableList
    Private m_ShowElementAucun As Boolean = True

    Public Event TypeOperationComptableSelected As EventHandler

    ''' <summary>
    ''' Fires for every index change, including ones made in code by SelectFirst, Unselect or the
    ''' selection setters.
    ''' </summary>
    Private Sub Cbo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cbo.SelectedIndexChanged
        RaiseEvent TypeOperationComptableSelected(Me, EventArgs.Empty)
    End Sub

    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValue(ComboBoxStyle.DropDownList)>
    Public Property DropDownStyle As ComboBoxStyle
        Get
            Return Cbo.DropDownStyle
        End Get
        Set(value As ComboBoxStyle)
            Cbo.DropDownStyle = value
        End Set
    End Property

    Property TypeOperationComptables As TypeOperationComptableList
        Get
            Return m_TypeOperationComptables
        End Get
        Set(value As TypeOperationComptableList)
            m_TypeOperationComptables = value
        End Set
    End Property

    Private Sub AddElementAucun(ByVal lst As TypeOperationComptableList)
        ' The placeholder is a fresh TypeOperationComptable with only Libelle set, inserted at
        ' index 0.
        If m_ShowElementAucun Then
            Dim elementAucun As New TypeOperationComptable
            elementAucun.Libelle = "Aucun"
            lst.Insert(0, elementAucun)
        End If
    End Sub

    <System.ComponentModel.Description("Indique s'il faut ajouter l'élement ""aucun"" en  debut de liste")>
    Public Property ShowElementAucun As Boolean
        Get
            Return m_ShowElementAucun
        End Get
        Set(value As Boolean)
            m_ShowElementAucun = value
        End Set
    End Property

    Public Sub ShowTypeOperationComptables()
        ShowTypeOperationComptables(TypeOperationComptableEnumTools.GetTypeOperationComptables)
    End Sub

    Public Sub ShowTypeOperationComptables(ByVal lst As TypeOperationComptableList)
        ' A null list is treated as empty, so Cbo then holds at most the "Aucun" entry.
        If lst Is Nothing Then
            lst = New TypeOperationComptableList
        End If
        Me.TypeOperationComptables = lst

        ' The placeholder goes into this list, not into the one kept in TypeOperationComptables.
        Dim list As New TypeOperationComptableList(Me.TypeOperationComptables)
        AddElementAucun(list)

        With Cbo
            .Items.Clear()
            .Items.AddRange(list.ToArray)

            .DisplayMember = "libelle"
            .ValueMember = "Id"
        End With

    End Sub


    Public Sub ClearTypeOperationComptables()
        Cbo.Items.Clear()
    End Sub

    Public Sub SelectTypeOperationComptableById(ByVal idTypeOperationComptable As Short)

        ' Stops at the first item whose Id matches. If none match, the current selection is left
        ' as it was.
        For Each o As TypeOperationComptable In Cbo.Items
            If idTypeOperationComptable = o.Id Then
                Cbo.SelectedItem = o
                Exit For
            End If
        Next

    End Sub

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property SelectedTypeOperationComptable As TypeOperationComptable
        Get
            ' Returns Nothing when no item is selected.
            Return DirectCast(Cbo.SelectedItem, TypeOperationComptable)
        End Get
        Set(value As TypeOperationComptable)
            Cbo.SelectedItem = value
        End Set
    End Property

    Public Sub SelectFirst()
        ' Setting index 0 on an empty combo box would throw, hence the count check.
        If Cbo.Items.Count > 0 Then
            Cbo.SelectedIndex = 0
        End If
    End Sub

    Public Sub Unselect()
        Me.Cbo.SelectedIndex = -1
    End Sub


End Class
