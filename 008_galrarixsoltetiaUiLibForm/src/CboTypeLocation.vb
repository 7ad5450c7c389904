' A user control that wraps a combo box of location types and raises LocationTypeSelected on every
' change of the combo's selected index. ShowLocationTypes keeps the list it is given, builds a
' second list from it, may put an "Aucun" entry at its front, and loads that second list into the
' combo. The selection members work only on the items already loaded, so a list must be shown
' before they have anything to pick.
Imports galrarix.soltetia.CoreStd
<System.ComponentModel.DefaultEvent("LocationTypeSelected")> _
Public Class CboTypeLocation

  Private m_LocationTypes As LocationTypeList

  Public Event LocationTypeSelected As EventHandler

  ''' <summary>
  ''' This also fires when Unselect clears a selection that was set, so a handler can find
  ''' SelectedLocationType to be Nothing.
  ''' </summary>
  Private Sub cbo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cbo.SelectedIndexChanged
    RaiseEvent LocationTypeSelected(Me, EventArgs.Empty)
  End Sub

  <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
  <System.ComponentModel.Browsable(False)>
  Public Property LocationTypes As LocationTypeList
    Get
      Return m_LocationTypes
    End Get

    Set(ByVal value As LocationTypeList)
      m_LocationTypes = value
    End Set
  End Property

  <System.ComponentModel.Browsable(True)>
  <System.ComponentModel.DefaultValue(System.Windows.Forms.ComboBoxStyle.DropDownList)>
  Public Property DropDownStyle() As ComboBoxStyle
    Get
      Return cbo.DropDownStyle
    End Get
    Set(ByVal value As ComboBoxStyle)
      cbo.DropDownStyle = value
    End Set
  End Property

  Private Sub AddElementAucun(ByVal lst As LocationTypeList)
    If (Not m_ShowElementAucun) Then
      Return
    End If

    Dim lt As New LocationType
    lt.Libelle = "Aucun"

    lst.Insert(0, lt)
  End Sub

  ''' <summary>
  ''' The default is True, so the "Aucun" entry appears unless this is turned off before
  ''' ShowLocationTypes runs.
  ''' </summary>
  Private m_ShowElementAucun As Boolean = True
  <System.ComponentModel.Description("Indique s'il faut ajouter l'élement ""aucun"" en  debut de liste")>
  Public Property ShowElementAucun() As Boolean
    Get
      Return m_ShowElementAucun
    End Get
    Set(ByVal value As Boolean)
      m_ShowElementAucun = value
    End Set
  End Property

  Public Sub ShowLocationTypes()
    ShowLocationTypes(LocationTypeEnumTools.GetLocationTypes)
  End Sub

  Public Sub ShowLocationTypes(ByVal lst As LocationTypeList)
    ' A null list is treated as an empty one, so the combo may then hold only the "Aucun" entry.
    If (lst Is Nothing) Then
      lst = New LocationTypeList
    End If

    m_LocationTypes = lst

    ' The "Aucun" entry goes into this second list, so it is not part of the stored list that
    ' LocationTypes returns.
    Dim llst = New LocationTypeList(m_LocationTypes)
    AddElementAucun(llst)

    With Me.cbo
      .Items.Clear()
      .Items.AddRange(llst.ToArray)
      .DisplayMember = "libelle"
      .ValueMember = "IdLocationType"
    End With
  End Sub


  Public Sub ClearLocationTypes()
    cbo.Items.Clear()
  End Sub

  Public Sub SelectLocationTypeById(ByVal idLocationType As Short)
    ' The first item with a matching id is selected; if none matches, the current selection stays
    ' as it is.
    For Each lt As LocationType In cbo.Items
      If (idLocationType = lt.IdLocationType) Then
        cbo.SelectedItem = lt
        Exit For
      End If
    Next lt
  End Sub

  <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
  <System.ComponentModel.Browsable(False)>
  Public Property SelectedLocationType() As LocationType
    Get
      Return cbo.SelectedItem
    End Get
    Set(ByVal value As LocationType)
      cbo.SelectedItem = value
    End Set
  End Property

  Public Sub SelectFirst()
    ' When "Aucun" was added, index 0 is that entry.
    If (Me.cbo.Items.Count > 0) Then
      cbo.SelectedIndex = 0
    End If
  End Sub

  Public Sub Unselect()
    Me.cbo.SelectedIndex = -1
  End Sub
End Class
