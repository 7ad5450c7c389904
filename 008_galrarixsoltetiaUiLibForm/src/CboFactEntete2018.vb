' Wraps a single-selection WinForms ComboBox of invoice headers (FactEntete2018) fetched from the
' invoice service. LoadFactEntetes fetches the headers into FactEntete2018s, filtering by type
' when RestrictionListTypeFacture has entries. ShowFactEntetes puts them in the box, optionally
' after an "Aucun" placeholder. Selection is read and set by object or by Id, and each change of
' the box's selected index is passed on as FactEntete2018Selected.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

<System.ComponentModel.DefaultEvent("FactEntete2018Selected")>
Public Class CboFactEntete2018

    ''' <summary>
    ''' Holds the list without the placeholder. It stays Nothing until loaded or set, and that is
    ''' what makes the parameterless ShowFactEntetes fetch from the service.
    ''' </summary>
    Private m_FactEntetes As FactEntete2018List
    ''' <summary>
    ''' Callers fill this through the read-only property. An empty list means LoadFactEntetes
    ''' applies no type filter.
    ''' </summary>
    Private m_RestrictionListTypeFacture As New List(Of Short)
    Private m_ShowElementAucun As Boolean = True

#Region " Evènements "

    Public Event FactEntete2018Selected As EventHandler

    ''' <summary>
    ''' Raised each time the box's selected index changes, including when Unselect resets it to -1
    ''' from a selection, so handlers may then read SelectedFactEntete2018 as Nothing.
    ''' </summary>
    Private Sub cbo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cbo.SelectedIndexChanged
        RaiseEvent FactEntete2018Selected(Me, EventArgs.Empty)
    End Sub

#End Region

#Region " Public Property "

    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValue(System.Windows.Forms.ComboBoxStyle.DropDownList)>
    Public Property DropDownStyle() As System.Windows.Forms.ComboBoxStyle
        Get
            Return Cbo.DropDownStyle
        End Get
        Set(ByVal value As System.Windows.Forms.ComboBoxStyle)
            Cbo.DropDownStyle = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property FactEntete2018s As FactEntete2018List
        Get
            Return m_FactEntetes
        End Get
        Set(value As FactEntete2018List)
            m_FactEntetes = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property RestrictionListTypeFacture As List(Of Short)
        Get
            Return m_RestrictionListTypeFacture
        End Get
    End Property

    ''' <summary>
    ''' Puts a blank header whose NumFacture is "Aucun" at index 0 of the given list so the user can
    ''' pick no invoice. Its other fields keep whatever a new FactEntete2018 holds.
    ''' </summary>
    Private Sub AddElementAucun(lst As FactEntete2018List)

        If Not m_ShowElementAucun Then Exit Sub

        Dim elt As New FactEntete2018
        elt.NumFacture = "Aucun"
        lst.Insert(0, elt)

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

#End Region

#Region " Affichage  "

    Public Sub LoadFactEntetes()

        ' Each restricting type is copied into the filter's ListTypeFacture. With no restriction,
        ' the unfiltered list is fetched instead.
        If Me.RestrictionListTypeFacture.Count > 0 Then

            Dim _criteria As New FactEntete2018Filtre

            For Each itm As Short In Me.RestrictionListTypeFacture
                _criteria.ListTypeFacture.Add(itm)
            Next

            Me.FactEntete2018s = ServiceFactory.CreateServiceFacture2018.GetFactEntete2018ListByFiltre(_criteria)

        Else

            Me.FactEntete2018s = ServiceFactory.CreateServiceFacture2018.GetFactEntete2018List

        End If

    End Sub

    ''' <summary>
    ''' Fetches only when no list is held. An empty list that was loaded or set earlier is shown
    ''' again without a new query.
    ''' </summary>
    Public Sub ShowFactEntetes()

        If Me.FactEntete2018s Is Nothing Then
            Me.LoadFactEntetes()
        End If

        Me.ShowFactEntetes(Me.FactEntete2018s)

    End Sub

    Public Sub ShowFactEntetes(lst As FactEntete2018List)

        ' Nothing becomes an empty list, so the box then shows only the placeholder, or nothing at
        ' all if ShowElementAucun is False.
        If lst Is Nothing Then lst = New FactEntete2018List

        Me.FactEntete2018s = lst

        Dim myList As New FactEntete2018List(Me.FactEntete2018s)

        ' The placeholder goes into myList, the list handed to the box, not into the
        ' FactEntete2018s instance.
        AddElementAucun(myList)

        With Me.Cbo
            .Items.Clear()
            .Items.AddRange(myList.ToArray)
            .DisplayMember = "NumFacture"
            .ValueMember = "Id"
        End With


    End Sub

    ''' <summary>
    ''' Clears only the box. FactEntete2018s keeps its list, so a later ShowFactEntetes() shows it
    ''' again without fetching.
    ''' </summary>
    Public Sub ClearFactEntetes()

        Me.Cbo.Items.Clear()

    End Sub

#End Region

#Region " Selection "

    Public Sub SelectFactEntete2018ById(idFactEntete2018 As Integer)

        ' Every item is cast to FactEntete2018, and the first one with a matching Id is selected.
        ' With no match, the current selection is left as it is.
        For Each itm As FactEntete2018 In Me.Cbo.Items

            If idFactEntete2018 = itm.Id Then

                Me.Cbo.SelectedItem = itm
                Exit For

            End If

        Next

    End Sub

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property SelectedFactEntete2018 As FactEntete2018
        Get
            ' Returns Nothing when no item is selected. The placeholder comes back as a
            ' FactEntete2018 whose NumFacture is "Aucun".
            Return CType(Me.Cbo.SelectedItem, FactEntete2018)
        End Get
        Set(value As FactEntete2018)
            Me.Cbo.SelectedItem = value
        End Set
    End Property

    ''' <summary>
    ''' When the placeholder is shown, index 0 is the "Aucun" item rather than the first real
    ''' header.
    ''' </summary>
    Public Sub SelectFirst()

        If Me.Cbo.Items.Count > 0 Then
            Me.Cbo.SelectedIndex = 0
        End If

    End Sub

    Public Sub Unselect()
        Me.Cbo.SelectedIndex = -1
    End Sub

#End Region

End Class
