' Same pattern for ModeReglement: a combo box whose list comes from the IServiceFacture2018
' service, is cached in m_ModeReglements and is shown with an optional "Aucune" entry first. Each
' change of selection raises ModeReglementSelected. LoadModeReglements fetches the list and a Show
' overload fills the items. The select methods then work only on those items.
Imports galrarix.soltetia.CoreStd
Imports System.ComponentModel
Imports galrarix.soltetia.ServiceStd

''' <summary>
''' Control de saisie de select mode reglement
''' </summary>
<DefaultEvent("ModeReglementSelected")> Public Class CboModeReglement

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

    ''' <summary>
    ''' Also fires for changes made in code, such as SelectFirst or SelectModeReglementById, not
    ''' only for choices made by the user.
    ''' </summary>
    Private Sub cbo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbo.SelectedIndexChanged
        RaiseEvent ModeReglementSelected(Me, EventArgs.Empty)
    End Sub

#Region " Propriétés "

    <DefaultValue(ComboBoxStyle.DropDownList)> _
    <Browsable(True)> _
    Public Property DropDownStyle() As ComboBoxStyle
        Get
            Return Cbo.DropDownStyle
        End Get
        Set(ByVal value As ComboBoxStyle)
            Cbo.DropDownStyle = value
        End Set
    End Property

    Private m_ModeReglements As ModeReglementList

    ''' <summary>
    ''' Assigning a list does not refresh the combo; pass it to ShowModeReglements to display it.
    ''' </summary>
    Public Property ModeReglements() As ModeReglementList
        Get
            Return Me.m_ModeReglements
        End Get
        Set(ByVal value As ModeReglementList)
            Me.m_ModeReglements = value
        End Set
    End Property

    ''' <summary>
    ''' Its text is "Aucune", and its other properties are left as New ModeReglement() sets them.
    ''' </summary>
    Private Sub AddElementAucun(ByVal lst As ModeReglementList)
        If Me.m_ShowElementAucun = False Then Exit Sub

        Dim itm As New ModeReglement()
        itm.Libelle = "Aucune"
        lst.Insert(0, itm)
    End Sub

    Private m_ShowElementAucun As Boolean = True

    <Description("Indique s'il faut ajouter l'élement ""aucun"" en  debut de liste")> _
    Public Property ShowElementAucun() As Boolean
        Get
            Return Me.m_ShowElementAucun
        End Get
        Set(ByVal value As Boolean)
            Me.m_ShowElementAucun = value
        End Set
    End Property

#End Region

#Region "Chargement"

    ''' <summary>
    ''' Creates a new service on each call and replaces the cached list without touching the combo.
    ''' </summary>
    Public Sub LoadModeReglements()
        Dim srvr As IServiceFacture2018

        srvr = ServiceFactory.CreateServiceFacture2018

        Me.m_ModeReglements = srvr.GetModeReglementList
    End Sub
    Public Sub ShowModeReglements()
        ' Fetches only while the cache is Nothing, so an empty list cached earlier is shown as it
        ' is.
        If Me.m_ModeReglements Is Nothing Then LoadModeReglements()
        ShowModeReglements(Me.m_ModeReglements)
    End Sub
    Public Sub ShowModeReglements(ByVal lst As ModeReglementList)
        If lst Is Nothing Then lst = New ModeReglementList()
        Me.m_ModeReglements = lst
        ' The placeholder goes into lstItems, which is built from the cache; m_ModeReglements is
        ' not passed to AddElementAucun.
        Dim lstItems As New ModeReglementList(Me.m_ModeReglements)
        AddElementAucun(lstItems)
        With Cbo
            .Items.Clear()
            .Items.AddRange(lstItems.ToArray)
            .DisplayMember = "Libelle"
            .ValueMember = "Id"
        End With

    End Sub

    Public Sub ClearModeReglements()
        Cbo.Items.Clear()
    End Sub

#End Region

#Region " Select "

    ''' <summary>
    ''' Searches items in display order; an id that matches nothing leaves the current selection in
    ''' place.
    ''' </summary>
    Public Sub SelectModeReglementById(ByVal idModeReglement As Int16)
        For Each itm As ModeReglement In Cbo.Items
            If idModeReglement = itm.Id Then
                Cbo.SelectedItem = itm
                Return
            End If
        Next
    End Sub

    Public Event ModeReglementSelected As EventHandler

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedModeReglement() As ModeReglement
        Get
            Return CType(Cbo.SelectedItem, ModeReglement)
        End Get
        Set(ByVal value As ModeReglement)
            Cbo.SelectedItem = value
        End Set
    End Property

    ''' <summary>
    ''' When ShowElementAucun is on, this selects the "Aucune" placeholder rather than a real entry.
    ''' </summary>
    Public Sub SelectFirst()
        If Me.Cbo.Items.Count > 0 Then
            Cbo.SelectedIndex = 0
        End If
    End Sub

    Public Sub Unselect()
        Cbo.SelectedIndex = -1
    End Sub
#End Region

End Class
