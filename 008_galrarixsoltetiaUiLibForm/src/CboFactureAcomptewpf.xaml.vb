' Shows a client's invoice headers in a WPF ComboBox and reports the selected index to its host.
' The host sets TypeFacture, IdClient, the period dates and UniquementAcompteNonUtiliser, then
' calls ShowFactures. ShowFactures picks one Load method by type. Each Load method builds a
' FactEntete2018Filtre from those fields and stores the service's result in m_Factentetes.
' ShowFactures(lst) then binds a separate list holding those headers, with an optional leading
' "Aucune " entry, as the ComboBox source. Selection can be set by id, by index or through
' SelectedFacture, and IContainable lets a container host the control and read its title and
' button settings.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

''' <summary>
''' Logique d'interaction pour CboFactureAcomptewpf.xaml
''' </summary>
Public Class CboFacturesWpf
    Inherits UserControl
    Implements IContainable

    ''' <summary>
    ''' Returned as is by CustomEvents; nothing in this class raises anything on it.
    ''' </summary>
    Private myEvents As New ContainableEvents

    ''' <summary>
    ''' Raised on every selection change with an EventSimpleIntegerEventArgs carrying the ComboBox
    ''' index, not an invoice id; handlers must cast e to read it.
    ''' </summary>
    Public Event FactureAcompteSelected As EventHandler


    Private myAssembly As Reflection.Assembly = [GetType]().Assembly
    Private myResourceManager As New System.Resources.ResourceManager("galrarix.soltetia.UILibForm.Resources", myAssembly)
    Private rs As System.Resources.ResourceSet = myResourceManager.GetResourceSet(System.Globalization.CultureInfo.CurrentUICulture, True, True)


    Private m_AppContext As ParametrageGeneral
    ''' <summary>
    ''' Headers as returned by the service or given by the host, without the "Aucune " entry;
    ''' ShowFactures reloads only when this is Nothing or empty.
    ''' </summary>
    Private m_Factentetes As FactEntete2018List
    ''' <summary>
    ''' Matched against FactureTypeEnum values in ShowFactures; a value matching none of the four
    ''' handled cases makes ShowFactures call LoadAllFacture.
    ''' </summary>
    Private m_TypeFacture As Int16 = 0
    Private m_IdClient As Integer = 0
    ''' <summary>
    ''' Read only by LoadFactureAcompte, where True leaves the deducted and used statuses out of the
    ''' filter.
    ''' </summary>
    Private m_UniquementAcompteNonUtiliser As Boolean = False
    Private m_DateDebutPeriode As DateTime?
    Private m_DateFinPeriode As DateTime?

    Public Sub New()
        Me.InitializeComponent()
    End Sub

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    ''' <summary>
    ''' checkValues always returns True, so this control never refuses OK.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return checkValues()
    End Function

    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            ' A new ContainableProperties is built on each read, so changing the returned object
            ' does not affect later reads.
            Dim props As New ContainableProperties
            props.Title = "Factures Acompte ..."
            props.BackColor = System.Drawing.Color.Thistle
            props.NoAcceptBouton = True
            Return props
        End Get
    End Property

    Public Function checkValues() As Boolean
        Return True
    End Function

    Private Sub Cbo_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles Cbo.SelectionChanged
        ' With ShowElementAucun True, index 0 is the "Aucune " entry: with three headers loaded,
        ' picking the second header gives index 2, and Unselect gives -1.
        RaiseEvent FactureAcompteSelected(Me, New EventSimpleIntegerEventArgs(Cbo.SelectedIndex))
    End Sub

    Public Property AppContext As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property

    Public Property FactEntetes As FactEntete2018List
        Get
            Return m_Factentetes
        End Get
        Set(value As FactEntete2018List)
            m_Factentetes = value
        End Set
    End Property

    Public Property TypeFacture As Int16
        Get
            Return m_TypeFacture
        End Get
        Set(value As Int16)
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

    Public Property DateDebutPeriode As DateTime?
        Get
            Return m_DateDebutPeriode
        End Get
        Set(value As DateTime?)
            m_DateDebutPeriode = value
        End Set
    End Property

    Public Property DateFinPeriode As DateTime?
        Get
            Return m_DateFinPeriode
        End Get
        Set(value As DateTime?)
            m_DateFinPeriode = value
        End Set
    End Property

    ''' <summary>
    ''' ShowFactures passes its display copy here, so m_Factentetes never gains this entry and its
    ''' Count stays the real number of headers.
    ''' </summary>
    Private Sub AddElementAucun(lst As FactEntete2018List)
        If m_ShowElementAucun Then
            Dim item As New FactEntete2018
            item.NumFacture = "Aucune "

            lst.Insert(0, item)
        End If
    End Sub

    Private m_ShowElementAucun As Boolean = True
    Public Property ShowElementAucun As Boolean
        Get
            Return m_ShowElementAucun
        End Get
        Set(value As Boolean)
            m_ShowElementAucun = value
        End Set
    End Property

    ''' <summary>
    ''' Same filter as LoadFacture, but with no type set on it.
    ''' </summary>
    Public Sub LoadAllFacture()
        Dim filtre As New FactEntete2018Filtre
        filtre.DateDebutPeriode = m_DateDebutPeriode
        filtre.DateFinPeriode = m_DateFinPeriode
        filtre.IdClientFacturer = m_IdClient

        m_Factentetes = ServiceFactory.CreateServiceFacture2018.GetFactEntete2018ListByFiltre(filtre)
    End Sub
    Public Sub LoadFacture()
        Dim filtre As New FactEntete2018Filtre
        filtre.DateDebutPeriode = m_DateDebutPeriode
        filtre.DateFinPeriode = m_DateFinPeriode
        filtre.TypeFacture = FactureTypeEnum.Facture
        filtre.IdClientFacturer = m_IdClient

        m_Factentetes = ServiceFactory.CreateServiceFacture2018.GetFactEntete2018ListByFiltre(filtre)
    End Sub

    Public Sub LoadFactureAcompte()
        Dim filtre As New FactEntete2018Filtre
        filtre.DateDebutPeriode = m_DateDebutPeriode
        filtre.DateFinPeriode = m_DateFinPeriode
        filtre.TypeFacture = FactureTypeEnum.FactureAcompte
        filtre.IdClientFacturer = m_IdClient
        ' Only deposit invoices in these statuses are returned. The deducted and used ones are
        ' added below unless UniquementAcompteNonUtiliser is True.
        filtre.ListStatut.Add(StatutFactureEnum.FactureAcompteBrouillon)
        filtre.ListStatut.Add(StatutFactureEnum.FactureAcompteEditee)
        filtre.ListStatut.Add(StatutFactureEnum.FactureAcompteIntegreeAvantCbo)
        filtre.ListStatut.Add(StatutFactureEnum.FactureAcompteIntegree)
        If m_UniquementAcompteNonUtiliser = False Then
            filtre.ListStatut.Add(StatutFactureEnum.FactureAcompteIntegreeEtDeduite)
            filtre.ListStatut.Add(StatutFactureEnum.FactureAcompteEditeeEtUtilisee)
        End If

        m_Factentetes = ServiceFactory.CreateServiceFacture2018.GetFactEntete2018ListByFiltre(filtre)
    End Sub

    Public Sub LoadFactureAvoir()
        Dim filtre As New FactEntete2018Filtre
        filtre.DateDebutPeriode = m_DateDebutPeriode
        filtre.DateFinPeriode = m_DateFinPeriode
        ' Unlike the invoice and deposit loaders, this method and LoadDevis put no
        ' IdClientFacturer on the filter, so IdClient is not passed to the service for credit
        ' notes or quotes.
        filtre.TypeFacture = FactureTypeEnum.Avoir
        m_Factentetes = ServiceFactory.CreateServiceFacture2018.GetFactEntete2018ListByFiltre(filtre)
    End Sub

    Public Sub LoadDevis()
        Dim filtre As New FactEntete2018Filtre
        filtre.DateDebutPeriode = m_DateDebutPeriode
        filtre.DateFinPeriode = m_DateFinPeriode
        filtre.TypeFacture = FactureTypeEnum.Devis
        m_Factentetes = ServiceFactory.CreateServiceFacture2018.GetFactEntete2018ListByFiltre(filtre)
    End Sub

    Public Sub ShowFactures()
        ' Reloads only when the list is Nothing or empty. A non-empty list from an earlier load or
        ' from FactEntetes is reused even if TypeFacture, IdClient or the dates changed
        ' since. Call ClearListFactures first to force a reload.
        If m_Factentetes Is Nothing OrElse m_Factentetes.Count = 0 Then
            ' For example, with TypeFacture set to FactureTypeEnum.Devis this calls LoadDevis,
            ' which leaves IdClient out.
            Select Case m_TypeFacture
                Case FactureTypeEnum.FactureAcompte
                    LoadFactureAcompte()
                Case FactureTypeEnum.Facture
                    LoadFacture()
                Case FactureTypeEnum.Devis
                    LoadDevis()
                Case FactureTypeEnum.Avoir
                    LoadFactureAvoir()
                Case Else
                    LoadAllFacture()
            End Select
        End If
        ' Runs even when the load was skipped, rebinding the cached list and adding the "Aucune "
        ' entry again.
        ShowFactures(m_Factentetes)
    End Sub

    Public Sub ShowFactures(lst As FactEntete2018List)
        If lst Is Nothing Then lst = New FactEntete2018List
        ' The caller's list object becomes the cache, so a later ClearListFactures empties the
        ' caller's list too, unless the cache has been replaced in between.
        m_Factentetes = lst
        ' The ComboBox is bound to this separate list, so the insert below leaves m_Factentetes
        ' untouched.
        Dim lstNew As New FactEntete2018List(m_Factentetes)

        AddElementAucun(lstNew)

        Me.Cbo.ItemsSource = lstNew
    End Sub

    Public Sub ClearListFactures()
        ' The list is emptied in place, so the next parameterless ShowFactures call reloads it
        ' from the service.
        If Not m_Factentetes Is Nothing Then m_Factentetes.Clear()
        Dim lstAffichee As FactEntete2018List = TryCast(Me.Cbo.ItemsSource, FactEntete2018List)
        If Not lstAffichee Is Nothing Then lstAffichee.Clear()
        ' Refresh makes the ComboBox read the emptied source again, so the old entries disappear.
        If Not Me.Cbo.Items Is Nothing Then Me.Cbo.Items.Refresh()
    End Sub

    ''' <summary>
    ''' Walks the displayed items, the "Aucune " entry included, and selects the first header whose
    ''' Id matches; if nothing matches, the current selection stays.
    ''' </summary>
    Public Sub SelectFactureById(idFactEntete As Integer)
        For Each it As FactEntete2018 In Me.Cbo.Items
            If idFactEntete = it.Id Then
                Cbo.SelectedItem = it
                Exit Sub
            End If
        Next
    End Sub

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedFacture As FactEntete2018
        Get
            ' Returns Nothing when nothing is selected. When "Aucune " is picked, it returns that
            ' entry, a FactEntete2018 with only NumFacture assigned.
            Return Cbo.SelectedItem
        End Get
        Set(value As FactEntete2018)
            Me.Cbo.SelectedItem = value
        End Set
    End Property

    Public Sub SelectFirst()
        ' When the "Aucune " entry is shown it sits at index 0, so this selects that entry rather
        ' than the first header.
        If Me.Cbo.Items.Count > 0 Then Me.Cbo.SelectedIndex = 0
    End Sub

    Public Sub Unselect()
        Me.Cbo.SelectedIndex = -1
    End Sub

    Public Delegate Sub CboFactAcompteEventHandler(ByVal sender As Object, ByVal e As EventSimpleIntegerEventArgs)

End Class
