' Wraps a combo box that lists agencies and raises AgenceSelected whenever its selection changes,
' unless BlockEnvoiEvtCboSelected is set. ShowAgence fetches the list through the agency service
' when none is held or the held list is empty. It then fills the combo from a list built from the
' held agencies, with optional placeholder entries placed at the top. Items show Libelle and carry
' IdAgence as their value. The other public methods select, clear or read entries in the displayed
' items.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
<System.ComponentModel.DefaultEventAttribute("AgenceSelected")>
Partial Public Class CboAgence
    Public Sub New()
        ' By default, only the "Pas de restriction" placeholder is added and selection events are
        ' raised.
        Me.m_blockEnvoiEvtCboSelected = False
        m_ShowTousLesElements = False
        m_ShowElementAucun = True
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub
    ''' <summary>
    ''' While True, selection changes in the combo raise no AgenceSelected. Callers can set it
    ''' around programmatic fills or selections so listeners do not react to them.
    ''' </summary>
    Private m_blockEnvoiEvtCboSelected As Boolean

    Public Property BlockEnvoiEvtCboSelected() As Boolean
        Get
            Return m_blockEnvoiEvtCboSelected
        End Get
        Set(ByVal value As Boolean)
            m_blockEnvoiEvtCboSelected = value
        End Set
    End Property

    'Déclaration d'événement public
    Public Event AgenceSelected As System.EventHandler


    'Déclencheurs de l'événement définis dans des gestionnaires d'événements de contrôle
    Private Sub cbo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo.SelectedIndexChanged
        If Me.m_blockEnvoiEvtCboSelected = True Then
            Exit Sub
        End If
        RaiseEvent AgenceSelected(Me, EventArgs.Empty)
    End Sub

#Region "Propriétés de Contrôle"
    <System.ComponentModel.Browsable(True), System.ComponentModel.DefaultValue(ComboBoxStyle.DropDownList)> _
    Public Property DropDownStyle() As ComboBoxStyle
        Get
            Return Me.cbo.DropDownStyle
        End Get
        Set(ByVal value As ComboBoxStyle)
            Me.cbo.DropDownStyle = value
        End Set
    End Property
#End Region

#Region "Ma liste"
    Private m_Agences As AgenceList
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Agences() As AgenceList
        Get
            Return Me.m_Agences
        End Get
        Set(ByVal value As AgenceList)
            Me.m_Agences = value
        End Set
    End Property
#End Region


#Region "Liste des agences de recherches"
    Private Sub AddTousLesElements(ByVal lst As AgenceList)
        If (Me.m_ShowTousLesElements) Then
            Dim tous As New Agence
            tous.Libelle = "Tous les éléments"
            ' Inserted at index 0 before AddElementAucun runs, so when both flags are on this
            ' entry ends up second, below "Pas de restriction".
            lst.Insert(0, tous)
        End If
    End Sub
    Private m_ShowTousLesElements As Boolean
    <System.ComponentModel.Description("Indique s'il faut ajouter l'élement ""tous les éléments"" en  debut de liste")> _
    Public Property ShowTousLesElements() As Boolean
        Get
            Return Me.m_ShowTousLesElements
        End Get
        Set(ByVal value As Boolean)
            Me.m_ShowTousLesElements = value
        End Set
    End Property

    Private Sub AddElementAucun(ByVal lst As AgenceList)
        If (Me.m_ShowElementAucun) Then
            Dim tous As New Agence
            tous.Libelle = "Pas de restriction"
            ' Gives this placeholder the IdAgence -2, so selecting it by id means calling
            ' SelectAgenceById(-2).
            tous.IdAgence = -2
            lst.Insert(0, tous)
        End If
    End Sub
    Private m_ShowElementAucun As Boolean
    <System.ComponentModel.Description("Indique s'il faut ajouter l'élément ""Aucun"" en début de liste")> _
    Public Property ShowElementAucun() As Boolean
        Get
            Return Me.m_ShowElementAucun
        End Get
        Set(ByVal value As Boolean)
            Me.m_ShowElementAucun = value
        End Set
    End Property
#End Region

#Region "Load agences"
    Public Sub LoadAgence()
        ' Replaces any held list with a fresh one from the service. This happens every time it is
        ' called, not only on first use.
        Me.m_Agences = ServiceStd.ServiceFactory.CreateServiceAgence().GetAgenceList
    End Sub
#End Region

#Region "Chargement des agences et affichage"
    Public Sub ShowAgence()
        ' An empty held list counts as not loaded, so a list set to zero agencies triggers a
        ' service fetch here.
        If (Me.m_Agences Is Nothing OrElse Me.m_Agences.Count = 0) Then
            Me.LoadAgence()
        End If
        Me.ShowAgences(Me.m_Agences)
    End Sub

    Private Sub ShowAgences(ByVal lst As AgenceList)
        If (lst Is Nothing) Then
            lst = New AgenceList()
        End If
        Me.m_Agences = lst
        ' Placeholders are inserted into lstAll, not into m_Agences, so Agences never holds the
        ' placeholder entries.
        Dim lstAll As New AgenceList(Me.m_Agences)
        Me.AddTousLesElements(lstAll)
        Me.AddElementAucun(lstAll)

        With Me.cbo
            .Items.Clear()

            ' Clearing and refilling the items can change the selection, which may raise
            ' AgenceSelected unless blocking is on.
            .Items.AddRange(lstAll.ToArray)
            .DisplayMember = "Libelle"
            .ValueMember = "IdAgence"
        End With
    End Sub


    Public Sub ClearAgences()
        If Me.m_Agences IsNot Nothing Then
            ' Empties the held list object itself, which also affects any caller that assigned it
            ' through Agences.
            Me.m_Agences.Clear()
        End If

        Me.cbo.Items.Clear()
    End Sub

    Public Sub SelectAgenceById(ByVal _idAgence As Integer)
        ' Every item is checked, so with duplicate ids the last match is selected. If nothing
        ' matches, the current selection is left as it was.
        For Each ag As Agence In Me.cbo.Items
            If ag.IdAgence = _idAgence Then
                Me.cbo.SelectedItem = ag
            End If
        Next
    End Sub
#End Region

#Region "Agence selectionnee"
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedAgence() As Agence
        Get
            ' Returns Nothing when no item is selected. A selected placeholder is returned like
            ' any other Agence.
            Return CType(Me.cbo.SelectedItem, Agence)
        End Get
        Set(ByVal value As Agence)
            Me.cbo.SelectedItem = value
        End Set
    End Property
#End Region

    Public Sub SelectFirst()
        If Me.cbo.Items.Count > 0 Then
            ' With placeholders shown, index 0 is a placeholder (for example "Pas de
            ' restriction"), not a real agency.
            Me.cbo.SelectedIndex = 0
        End If
    End Sub


    Public Sub UnSelect()
        ' Clearing the selection can raise AgenceSelected, after which SelectedAgence returns
        ' Nothing.
        Me.cbo.SelectedIndex = -1
    End Sub
End Class
