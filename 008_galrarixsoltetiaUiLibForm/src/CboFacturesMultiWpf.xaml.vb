''' <summary>
''' Presents invoice headers in a WPF ComboBox where each header carries its own checked flag,
''' IsSelectedInCboMulti, so several can be picked at once. One of the Load methods builds a
''' FactEntete2018Filtre from the period, client and TypeFacture settings and stores the service
''' result in m_Factentetes. ShowFactures then binds a list built from it, optionally with an
''' "Aucune " placeholder first, to Cbo.ItemsSource. Checking a box, selecting by Id and clearing
''' each move the box's shown item to the first checked header and raise
''' FactureAcompteCheckedChanged. The control also implements IContainable, and its OK step always
''' succeeds.
''' </summary>
Public Class CboFacturesMultiWpf
    Implements IContainable

#Region "Variables"

    ''' <summary>
    ''' CustomEvents returns this one instance for the whole life of the control.
    ''' </summary>
    Private myEvents As ContainableEvents = New ContainableEvents

    Dim myAssembly As System.Reflection.Assembly = Me.GetType.Assembly
    Dim myResourceManager As System.Resources.ResourceManager = New System.Resources.ResourceManager("galrarix.soltetia.UILibForm.Resources", myAssembly)
    ''' <summary>
    ''' Loads the resource set for the current UI culture. The two True arguments create it if it is
    ''' not yet loaded and fall back to parent cultures.
    ''' </summary>
    Dim rs As System.Resources.ResourceSet = myResourceManager.GetResourceSet(System.Globalization.CultureInfo.CurrentUICulture, True, True)

    Private m_AppContext As CoreStd.ParametrageGeneral
    Private m_Factentetes As CoreStd.FactEntete2018List
    ''' <summary>
    ''' Chooses the Load method in ShowFactures. A value matching none of Facture, FactureAcompte,
    ''' Devis or Avoir loads every type.
    ''' </summary>
    Private m_TypeFacture As Short = 0
    Private m_IdClient As Integer = 0
    ''' <summary>
    ''' When True, LoadFactureAcompte leaves out the FactureAcompteIntegreeEtDeduite and
    ''' FactureAcompteIntegreeAvantCbo statuses.
    ''' </summary>
    Private m_UniquementAcompteNonUtiliser As Boolean = False
    ''' <summary>
    ''' When False, ShowFactures sets IsModifCheckedStateAutoriseeInCboMulti to False on each held
    ''' header.
    ''' </summary>
    Private m_AutoriseModifCheckBoxState As Boolean = True
    ''' <summary>
    ''' Both period bounds are passed unchanged, Nothing included, to the filter of every Load
    ''' method.
    ''' </summary>
    Private m_DateDebutPeriode As Nullable(Of DateTime)
    Private m_DateFinPeriode As Nullable(Of DateTime)
    Private m_ShowElementAucun As Boolean = True

#End Region

    Public Sub PerformLoad()

    End Sub
#Region "Interface IContainable"

    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    ''' <summary>
    ''' checkValues always returns True, so OK is never refused here.
    ''' </summary>
    Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return Me.checkValues
    End Function

    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            ' A new object is built on each read, so changes made to the returned object do not
            ' persist.
            Dim p As New ContainableProperties
            p.Title = "Factures Acompte ..."
            p.BackColor = Color.Thistle
            p.NoAcceptBouton = True
            Return p
        End Get
    End Property

    Function checkValues() As Boolean
        Return True
    End Function

#End Region

#Region "Events du controle "

    Public Event FactureAcompteCheckedChanged As EventHandler
    Private Sub Cbo_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles Cbo.SelectionChanged

    End Sub

    ''' <summary>
    ''' Moves the box's shown item to the first checked header before raising the event, so handlers
    ''' already see the updated SelectedItem.
    ''' </summary>
    Private Sub CheckBox_Checked(sender As Object, e As System.Windows.RoutedEventArgs)
        Me.ShowFirstItemCheckedInCbo()
        RaiseEvent FactureAcompteCheckedChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub CheckBox_Unchecked(sender As Object, e As System.Windows.RoutedEventArgs)
        Me.ShowFirstItemCheckedInCbo()
        RaiseEvent FactureAcompteCheckedChanged(Me, EventArgs.Empty)
    End Sub



#End Region

#Region " Public Property "

    Public Property AppContext As CoreStd.ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As CoreStd.ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property

    Public Property FactEntetes As CoreStd.FactEntete2018List
        Get
            Return m_Factentetes
        End Get
        Set(value As CoreStd.FactEntete2018List)
            m_Factentetes = value
        End Set
    End Property

    Public Property TypeFacture As Short
        Get
            Return m_TypeFacture
        End Get
        Set(value As Short)
            m_TypeFacture = value
        End Set
    End Property

    Public Property IdClient As Integer
        Get
            Return m_IdClient
        End Get
        Set(value As Integer)
            m_IdClient = value
        End Set
    End Property

    Public Property UniquementAcompteNonUtiliser As Boolean
        Get
            Return m_UniquementAcompteNonUtiliser
        End Get
        Set(value As Boolean)
            m_UniquementAcompteNonUtiliser = value
        End Set
    End Property

    Public Property AutoriseModifCheckBoxState As Boolean
        Get
            Return m_AutoriseModifCheckBoxState
        End Get
        Set(value As Boolean)
            m_AutoriseModifCheckBoxState = value
        End Set
    End Property

    Public Property DateDebutPeriode As Nullable(Of DateTime)
        Get
            Return m_DateDebutPeriode
        End Get
        Set(value As Nullable(Of DateTime))
            m_DateDebutPeriode = value
        End Set
    End Property

    Public Property DateFinPeriode As Nullable(Of DateTime)
        Get
            Return m_DateFinPeriode
        End Get
        Set(value As Nullable(Of DateTime))
            m_DateFinPeriode = value
        End Set
    End Property

    ''' <summary>
    ''' Inserted at index 0 of the list about to be bound. Its other fields are those of a new
    ''' FactEntete2018.
    ''' </summary>
    Private Sub AddElementAucun(lst As CoreStd.FactEntete2018List)

        If Not m_ShowElementAucun Then Exit Sub

        Dim elt As New CoreStd.FactEntete2018
        elt.NumFacture = "Aucune "
        lst.Insert(0, elt)

    End Sub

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

    ''' <summary>
    ''' Filters by period and client only, with no type or status, so every type for that client
    ''' comes back.
    ''' </summary>
    Public Sub LoadAllFacture()
        Dim _criteria As New CoreStd.FactEntete2018Filtre
        _criteria.DateDebutPeriode = Me.DateDebutPeriode
        _criteria.DateFinPeriode = Me.DateFinPeriode
        _criteria.IdClientFacturer = Me.IdClient
        Me.m_Factentetes = ServiceStd.ServiceFactory.CreateServiceFacture2018.GetFactEntete2018ListByFiltre(_criteria)
    End Sub
    Public Sub LoadFacture()
        Dim _criteria As New CoreStd.FactEntete2018Filtre
        _criteria.DateDebutPeriode = Me.DateDebutPeriode
        _criteria.DateFinPeriode = Me.DateFinPeriode
        _criteria.TypeFacture = CoreStd.FactureTypeEnum.Facture
        _criteria.IdClientFacturer = Me.IdClient
        Me.m_Factentetes = ServiceStd.ServiceFactory.CreateServiceFacture2018.GetFactEntete2018ListByFiltre(_criteria)
    End Sub
    Public Sub LoadFactureAcompte()
        Dim _criteria As New CoreStd.FactEntete2018Filtre
        _criteria.DateDebutPeriode = Me.DateDebutPeriode
        _criteria.DateFinPeriode = Me.DateFinPeriode
        _criteria.TypeFacture = CoreStd.FactureTypeEnum.FactureAcompte
        _criteria.IdClientFacturer = Me.IdClient
        ' These four statuses are always requested. The other two are added only when
        ' UniquementAcompteNonUtiliser is False, so True asks for 4 statuses and False for 6.
        _criteria.ListStatut.Add(CoreStd.StatutFactureEnum.FactureAcompteBrouillon)
        _criteria.ListStatut.Add(CoreStd.StatutFactureEnum.FactureAcompteBrouillonAvecNumeroManuel)
        _criteria.ListStatut.Add(CoreStd.StatutFactureEnum.FactureAcompteEditee)
        _criteria.ListStatut.Add(CoreStd.StatutFactureEnum.FactureAcompteIntegree)
        If Not Me.UniquementAcompteNonUtiliser Then
            _criteria.ListStatut.Add(CoreStd.StatutFactureEnum.FactureAcompteIntegreeEtDeduite)
            _criteria.ListStatut.Add(CoreStd.StatutFactureEnum.FactureAcompteIntegreeAvantCbo)
        End If
        Me.m_Factentetes = ServiceStd.ServiceFactory.CreateServiceFacture2018.GetFactEntete2018ListByFiltre(_criteria)
    End Sub
    ''' <summary>
    ''' Like LoadDevis, this sets no client, so IdClient does not narrow the list of avoirs or
    ''' devis.
    ''' </summary>
    Public Sub LoadFactureAvoir()
        Dim _criteria As New CoreStd.FactEntete2018Filtre
        _criteria.DateDebutPeriode = Me.DateDebutPeriode
        _criteria.DateFinPeriode = Me.DateFinPeriode
        _criteria.TypeFacture = CoreStd.FactureTypeEnum.Avoir
        Me.m_Factentetes = ServiceStd.ServiceFactory.CreateServiceFacture2018.GetFactEntete2018ListByFiltre(_criteria)
    End Sub
    Public Sub LoadDevis()
        Dim _criteria As New CoreStd.FactEntete2018Filtre
        _criteria.DateDebutPeriode = Me.DateDebutPeriode
        _criteria.DateFinPeriode = Me.DateFinPeriode
        _criteria.TypeFacture = CoreStd.FactureTypeEnum.Devis
        Me.m_Factentetes = ServiceStd.ServiceFactory.CreateServiceFacture2018.GetFactEntete2018ListByFiltre(_criteria)
    End Sub

    ''' <summary>
    ''' Queries again whenever the held list is Nothing or empty, so an empty result is queried on
    ''' every call. A non-empty list set through FactEntetes is shown without loading.
    ''' </summary>
    Public Sub ShowFactures()


        If Me.m_Factentetes Is Nothing OrElse Me.m_Factentetes.Count = 0 Then
            ' Example: with TypeFacture set to FactureAcompte and no list held, LoadFactureAcompte
            ' runs, then the result is shown with the placeholder first.
            Select Case Me.m_TypeFacture
                Case CoreStd.FactureTypeEnum.FactureAcompte
                    Me.LoadFactureAcompte()
                Case CoreStd.FactureTypeEnum.Facture
                    Me.LoadFacture()
                Case CoreStd.FactureTypeEnum.Devis
                    Me.LoadDevis()
                Case CoreStd.FactureTypeEnum.Avoir
                    Me.LoadFactureAvoir()
                Case Else
                    Me.LoadAllFacture()
            End Select
        End If
        Me.ShowFactures(Me.m_Factentetes)

    End Sub

    Public Sub ShowFactures(lst As CoreStd.FactEntete2018List)

        If lst Is Nothing Then lst = New CoreStd.FactEntete2018List

        ' The given instance becomes the held list, so a later ClearListFactures also empties the
        ' caller's list.
        Me.m_Factentetes = lst

        Dim myList As New CoreStd.FactEntete2018List(Me.m_Factentetes)

        AddElementAucun(myList)

        ' Binding through ItemsSource makes Cbo.Items reflect myList, placeholder included, and
        ' that is what the check, selection and total methods iterate.
        Me.Cbo.ItemsSource = myList

        ' VerrouilleCheckBoxState loops over m_Factentetes rather than Cbo.Items, and the
        ' placeholder was inserted only into myList.
        If Not Me.m_AutoriseModifCheckBoxState Then
            Me.VerrouilleCheckBoxState()
        End If

    End Sub

    Private Sub VerrouilleCheckBoxState()

        If Me.m_Factentetes IsNot Nothing AndAlso Me.m_Factentetes.Count > 0 Then
            For Each _Fact As CoreStd.FactEntete2018 In Me.m_Factentetes
                ' Always writes False here, because the only caller runs this when
                ' m_AutoriseModifCheckBoxState is False. Setting the property back to True later
                ' does not undo it.
                _Fact.IsModifCheckedStateAutoriseeInCboMulti = Me.m_AutoriseModifCheckBoxState
            Next
        End If

    End Sub

    ''' <summary>
    ''' Empties the held instance in place, then binds again, so the box holds only the placeholder,
    ''' or nothing when ShowElementAucun is False. A Nothing list is replaced by a new empty one in
    ''' ShowFactures.
    ''' </summary>
    Public Sub ClearListFactures()

        If Me.m_Factentetes IsNot Nothing Then
            Me.m_Factentetes.Clear()
        End If
        Me.ShowFactures(Me.m_Factentetes)
    End Sub

    ''' <summary>
    ''' Only adds checks: headers already checked stay checked, and Ids not present in the box are
    ''' ignored. Items with an Id of 0 or less are skipped before the list lookup, so they are never
    ''' checked here.
    ''' </summary>
    Public Sub SelectFactureByListId(_lstIdEntete As List(Of Integer))

        For Each itm As CoreStd.FactEntete2018 In Cbo.Items
            If itm.Id > 0 Then
                If _lstIdEntete.Contains(itm.Id) Then
                    itm.IsSelectedInCboMulti = True
                End If
            End If
        Next
        ShowFirstItemCheckedInCbo()
        RaiseEvent FactureAcompteCheckedChanged(Me, EventArgs.Empty)

    End Sub

    Public Function GetSelectedFactureList() As CoreStd.FactEntete2018List

        Dim ret As New CoreStd.FactEntete2018List

        ' Reads the checked flag from the bound items, so a checked placeholder would be returned
        ' too. With nothing checked, the result is an empty list, never Nothing.
        For Each itm As CoreStd.FactEntete2018 In Cbo.Items
            If itm.IsSelectedInCboMulti Then
                ret.Add(itm)
            End If
        Next

        Return ret

    End Function

    ''' <summary>
    ''' Unchecks every bound item, placeholder included, so ShowFirstItemCheckedInCbo then resets
    ''' the box to index -1 before the event is raised.
    ''' </summary>
    Public Sub ClearCheckedFactutreList()

        For Each itm As CoreStd.FactEntete2018 In Cbo.Items
            itm.IsSelectedInCboMulti = False
        Next

        ShowFirstItemCheckedInCbo()

        RaiseEvent FactureAcompteCheckedChanged(Me, EventArgs.Empty)

    End Sub

    ''' <summary>
    ''' Example: for items Aucune, A unchecked, B checked and C checked, B is shown. With none
    ''' checked, SelectedIndex becomes -1 and the box shows nothing.
    ''' </summary>
    Public Sub ShowFirstItemCheckedInCbo()
        Dim OneItemChecked As Boolean = False
        For Each _Fact As CoreStd.FactEntete2018 In Cbo.Items
            If _Fact.IsSelectedInCboMulti Then
                Cbo.SelectedItem = _Fact
                OneItemChecked = True
                Exit For
            End If
        Next
        If Not OneItemChecked Then Cbo.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Example: checked headers of 120.00 and 30.50 give 150.50. With none checked, the result is
    ''' 0D.
    ''' </summary>
    Public Function GetMontantTotalFactureSelected() As Decimal

        Dim lstFacture As CoreStd.FactEntete2018List = Me.GetSelectedFactureList
        Dim montantTotal As Decimal = 0D
        If lstFacture IsNot Nothing AndAlso lstFacture.Count > 0 Then
            For Each itm As CoreStd.FactEntete2018 In lstFacture
                montantTotal = montantTotal + itm.MontantFacture
            Next
        End If

        Return montantTotal

    End Function

#End Region


End Class
