' Wraps a ComboBox that lists the active chantiers of one agency and reports user selections
' through ChantierSelected. LoadChantier fetches the list from the chantier service, filtered on
' IdAgence. ShowChantier loads the list when none is held yet, then fills the combo, adding
' optional marker entries at the top. ClearChantiers empties both the held list and the combo, so
' the next ShowChantier fetches from the service again.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

''' <summary>
''' ComboBox permettant de gérer une liste de chantiers
''' </summary>
<System.ComponentModel.DefaultEvent("ChantierSelected")> _
Public Class CboChantier
#Region "Constructeur"
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
    End Sub
#End Region

#Region "Propriétés"
    ''' <summary>
    ''' Id de l'agence sur laquelle filtrer les chantiers
    ''' </summary>
    Public Property IdAgence() As Integer
        Get
            Return m_IdAgence
        End Get
        Set(value As Integer)
            m_IdAgence = value
        End Set
    End Property
    ''' <summary>
    ''' Only LoadChantier reads this. Changing it after a load has no effect on screen until the
    ''' list is cleared, because ShowChantier fetches only when the held list is empty.
    ''' </summary>
    Dim m_IdAgence As Integer = 0

    ''' <summary>
    ''' Liste de chantier contenue dans la combobox (avant ajout préfixe/suffixe s'il y a lieu)
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility( _
                System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property AllChantiers() As ChantierList
        Get
            Return m_AllChantiers
        End Get
        Set(value As ChantierList)
            m_AllChantiers = value
        End Set
    End Property
    Dim m_AllChantiers As ChantierList
#End Region

#Region "Ereignis"

    ''' <summary>
    ''' When True, index changes on the inner combo do not raise ChantierSelected. Set it around
    ''' SelectChantierById, SelectFirst or UnSelect to keep listeners quiet during programmatic
    ''' selection.
    ''' </summary>
    Public Property BlockEnvoiEvtCboSelected() As Boolean = False

    ''' <summary>
    ''' Levé après une sélection dans la liste déroulante
    ''' </summary>
    Public Event ChantierSelected As EventHandler
    Private Sub cbo_SelectedIndexChanged(sender As System.Object, e As EventArgs) Handles cbo.SelectedIndexChanged
        If Not Me.BlockEnvoiEvtCboSelected Then
            RaiseEvent ChantierSelected(Me, EventArgs.Empty)
        End If
    End Sub
#End Region

#Region "des hippis"
    ''' <summary>
    ''' Style de liste déroulante, par defaut liste fermée
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DefaultValue(ComboBoxStyle.DropDownList)> _
    Public Property DropDownStyle() As ComboBoxStyle
        Get
            Return cbo.DropDownStyle
        End Get
        Set(ByVal value As ComboBoxStyle)
            cbo.DropDownStyle = value
        End Set
    End Property


    ''' <summary>
    ''' Ajoute la valeur tous les elements en debut de liste
    ''' </summary>
    Private Sub AddTousLesElements(ByVal lst As ChantierList)
        If m_ShowTousLesElements Then
            Dim chantierTmp As New Chantier
            chantierTmp.CodeAffaire = "Tous les éléments"
            lst.Insert(0, chantierTmp)
        End If
    End Sub
    <System.ComponentModel.Description("Indique s'il faut ajouter l'élement ""tous les éléments"" en  debut de liste")> _
    Public Property ShowTousLesElements() As Boolean
        Get
            Return m_ShowTousLesElements
        End Get
        Set(ByVal value As Boolean)
            m_ShowTousLesElements = value
        End Set
    End Property
    Private m_ShowTousLesElements As Boolean = False
    <System.ComponentModel.Description("Indique s'il faut ajouter l'élément ""Aucun"" en début de liste")> _
    Public Property ShowElementAucun() As Boolean
        Get
            Return m_ShowElementAucun
        End Get
        Set(ByVal value As Boolean)
            m_ShowElementAucun = value
        End Set
    End Property
    Private m_ShowElementAucun As Boolean = True

    ''' <summary>
    ''' This runs after AddTousLesElements, so when both flags are set this entry ends up first. A
    ''' loaded list [A, B] becomes [Tous, A, B] and then [Pas de restriction, Tous, A, B]. Its
    ''' IdChantier of -2 lets callers tell it apart.
    ''' </summary>
    Private Sub AddElementAucun(ByVal lst As ChantierList)
        If m_ShowElementAucun Then
            Dim tmp As New Chantier
            tmp.CodeAffaire = "Pas de restriction"
            tmp.IdChantier = -2
            lst.Insert(0, tmp)
        End If
    End Sub
#End Region

#Region "Methodes"
    ''' <summary>
    ''' Replaces the held list with the active chantiers of the current IdAgence. The combo is not
    ''' refilled until ShowChantier runs.
    ''' </summary>
    Public Sub LoadChantier()
        Dim criteria As New ChantierFiltre
        criteria.UniquementActif = True
        criteria.IdAgence = m_IdAgence

        m_AllChantiers = ServiceFactory.CreateServiceChantier.GetChantierList(criteria)
    End Sub

    Public Sub ShowChantier()
        ' A Nothing or empty list triggers a fetch, so an agency with no active chantiers is
        ' queried again on every call.
        If m_AllChantiers Is Nothing OrElse m_AllChantiers.Count = 0 Then
            LoadChantier()
        End If
        ShowChantiers(m_AllChantiers)
    End Sub

    Private Sub ShowChantiers(ByVal lst As ChantierList)
        If lst Is Nothing Then
            lst = New ChantierList
        End If
        m_AllChantiers = lst

        ' Marker entries are inserted into tmpLst rather than m_AllChantiers, matching
        ' AllChantiers being the list before markers.
        Dim tmpLst As New ChantierList(m_AllChantiers)
        AddTousLesElements(tmpLst)
        AddElementAucun(tmpLst)
        With cbo
            .Items.Clear()
            .Items.AddRange(tmpLst.ToArray)
            ' Items are added directly, and DisplayMember makes each Chantier item show its
            ' CodeAffaire.
            .DisplayMember = "CodeAffaire"
            .ValueMember = "IdChantier"
        End With
    End Sub

    Public Sub ClearChantiers()
        If m_AllChantiers IsNot Nothing Then
            m_AllChantiers.Clear()
        End If
        cbo.Items.Clear()
    End Sub

    ''' <summary>
    ''' Every item is compared, markers included, so -2 selects Pas de restriction when it is shown.
    ''' With duplicate ids the last match stays selected, and with no match the current selection is
    ''' left unchanged.
    ''' </summary>
    Public Sub SelectChantierById(ByVal _idChantier As Integer)

        For Each item As Chantier In cbo.Items
            If item.IdChantier = _idChantier Then
                cbo.SelectedItem = item
            End If
        Next
    End Sub


    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility( _
                System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedChantier() As Chantier
        Get
            ' Returns Nothing when nothing is selected. Marker entries also come back as Chantier
            ' objects.
            Return DirectCast(cbo.SelectedItem, Chantier)
        End Get
        Set(ByVal Value As Chantier)
            cbo.SelectedItem = Value
        End Set
    End Property

    ''' <summary>
    ''' Sélectionne le premier élément de la liste, sans forcer (ne fait rien si la liste est vide)
    ''' </summary>
    Public Sub SelectFirst()
        If cbo.Items.Count > 0 Then
            cbo.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' déselectionne et remet à zero
    ''' </summary>
    Public Sub UnSelect()
        ' Index -1 clears the selection, and this change still passes through
        ' cbo_SelectedIndexChanged unless BlockEnvoiEvtCboSelected is set.
        cbo.SelectedIndex = -1

    End Sub
#End Region

End Class
