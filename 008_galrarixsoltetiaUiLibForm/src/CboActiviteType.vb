' Wraps a combo box of activity types: it fills the box from a supplied list or from
' ActiviteTypeEnumTools, can put a placeholder entry first, and relays each selection change of
' the inner box as ActiviteTypeSelected. ShowActiviteTypes must run before the selection methods,
' because SelectActiviteTypeById, SelectLocation and SelectFirst only search or index the items it
' loaded. Setting ActiviteTypes stores a list but does not refill the box.
Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd

<DefaultEvent("ActiviteTypeSelected")> _
Public Class CboActiviteType
    Event ActiviteTypeSelected As EventHandler

    ''' <summary>
    ''' Relays every index change, including those made by code such as SelectFirst or Unselect, so
    ''' handlers run for programmatic selections as well as user ones.
    ''' </summary>
    Private Sub cbo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbo.SelectedIndexChanged
        RaiseEvent ActiviteTypeSelected(Me, EventArgs.Empty)
    End Sub


    <Browsable(True)> _
    <DefaultValue(ComboBoxStyle.DropDownList)>
    Public Property DropDownStyle As ComboBoxStyle
        Get
            Return Cbo.DropDownStyle
        End Get
        Set(ByVal value As ComboBoxStyle)
            Cbo.DropDownStyle = value
        End Set
    End Property

    Private m_ActiviteTypes As ActiviteTypeList
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ActiviteTypes As ActiviteTypeList
        Get
            Return m_ActiviteTypes
        End Get
        Set(ByVal value As ActiviteTypeList)
            m_ActiviteTypes = value
        End Set
    End Property


    ''' <summary>
    ''' The placeholder is a new ActiviteType with only Libelle set. It is inserted at index 0, so
    ''' it is shown first and is the item SelectFirst picks.
    ''' </summary>
    Private Sub AddElementAucun(lst As ActiviteTypeList)
        If m_ShowElementAucun Then
            Dim elem = New ActiviteType()
            elem.Libelle = "Aucune"
            lst.Insert(0, elem)
        End If
    End Sub


    Private m_ShowElementAucun As Boolean = True
    <Description("Indique s'il faut ajouter l'élement ""aucun"" en  debut de liste")> _
    Public Property ShowElementAucun As Boolean
        Get
            Return m_ShowElementAucun
        End Get
        Set(ByVal value As Boolean)
            m_ShowElementAucun = value
        End Set
    End Property

    ''' <summary>
    ''' Reloads from ActiviteTypeEnumTools on every call instead of reusing m_ActiviteTypes.
    ''' </summary>
    Public Sub ShowActiviteTypes()
        ShowActiviteTypes(ActiviteTypeEnumTools.GetActiviteTypes())
    End Sub

    ''' <summary>
    ''' Nothing becomes an empty list, and the placeholder is still added, so an empty input with
    ''' ShowElementAucun on shows only "Aucune". For example, three types passed in give four items,
    ''' with the placeholder at index 0.
    ''' </summary>
    Public Sub ShowActiviteTypes(lst As ActiviteTypeList)
        If lst Is Nothing Then
            lst = New ActiviteTypeList
        End If
        m_ActiviteTypes = lst
        Dim data As ActiviteTypeList
        ' The placeholder goes into data, not into the list kept in m_ActiviteTypes, so
        ' ActiviteTypes returns the list without it.
        data = New ActiviteTypeList(m_ActiviteTypes)
        AddElementAucun(data)

        With Me.Cbo
            .Items.Clear()
            .Items.AddRange(data.ToArray())
            .DisplayMember = "libelle"
            .ValueMember = "IdActiviteType"
        End With
    End Sub

    Public Sub ClearActiviteTypes()
        Me.Cbo.Items.Clear()
    End Sub

    Public Sub SelectActiviteTypeById(ByVal idActiviteType As Short)
        Dim item As ActiviteType
        ' Each item is read as an ActiviteType. The first item with a matching id is selected; if
        ' none matches, the current selection is left as it is.
        For Each item In Me.Cbo.Items
            If idActiviteType = item.IdActiviteType Then
                Me.Cbo.SelectedItem = item
                Return
            End If
        Next
    End Sub

    Public Sub SelectLocation()
        Dim item As ActiviteType
        For Each item In Me.Cbo.Items
            ' Works like SelectActiviteTypeById with the id fixed to ActiviteTypeEnum.Location; if
            ' that type was not loaded, nothing changes.
            If item.IdActiviteType = ActiviteTypeEnum.Location Then
                Me.Cbo.SelectedItem = item
                Return
            End If
        Next
    End Sub

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedActiviteType As ActiviteType
        Get
            ' Returns Nothing when no item is selected.
            Return DirectCast(Me.Cbo.SelectedItem, ActiviteType)
        End Get
        Set(ByVal value As ActiviteType)
            Me.Cbo.SelectedItem = value
        End Set
    End Property

    Public Sub SelectFirst()
        ' The count check avoids setting index 0 on an empty box, which the ComboBox rejects.
        If Me.Cbo.Items.Count > 0 Then
            Me.Cbo.SelectedIndex = 0
        End If
    End Sub

    Public Sub Unselect()
        Me.Cbo.SelectedIndex = -1
    End Sub

End Class
