' Provides a WPF combo box of ArticleComptable items that can also be used as an IContainable
' form. ShowArticleComptable loads the list from the invoice service, or reuses a list given
' through LstAllArticlesComptables. It can put an "Aucun" entry first, then binds the result to
' Cbo. When the user picks an item, its Famille is filled in through the helper and
' CodeArticleSelected is raised with the item's Id. Once Cbo has loaded, typing in its editable
' text box opens the popup and filters the items. Set AppContext before a selection is made,
' because it reaches the helper only through that setter.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd


''' <summary>
''' Logique d'interaction pour cboarticlecomptable.xaml
''' </summary>
<DefaultEvent("CodeArticleSelected")>
Partial Public Class CboArticleComptable
    Inherits System.Windows.Controls.UserControl
    Implements IContainable

    Private m_Helperfact2018 As New Facture2018Helper
    Private txt2 As System.Windows.Controls.TextBox
    Private popup2 As System.Windows.Controls.Primitives.Popup
    Private m_FilterTxt As System.Windows.Controls.TextBox
    Private m_AppContext As ParametrageGeneral
    ''' <summary>
    ''' The setter also passes the context to m_Helperfact2018, which Cbo_SelectionChanged uses to
    ''' fill in Famille.
    ''' </summary>
    Public Property AppContext As ParametrageGeneral
        Set(value As ParametrageGeneral)
            m_AppContext = value
            m_Helperfact2018.AppContext = m_AppContext
        End Set
        Get
            Return m_AppContext
        End Get
    End Property
    Private myEvents As New ContainableEvents
    Private myAssembly As System.Reflection.Assembly = Me.GetType().Assembly
    Private myResourceManager As New System.Resources.ResourceManager("galrarix.soltetia.UILibForm.Resources", myAssembly)
    Private rs As System.Resources.ResourceSet = myResourceManager.GetResourceSet(System.Globalization.CultureInfo.CurrentUICulture, True, True)
    Private m_svcFact2018 As IServiceFacture2018

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        m_svcFact2018 = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceFacture2018

        txt2 = TryCast(Cbo.Template.FindName("PART_EditableTextBox", Cbo), System.Windows.Controls.TextBox)
        popup2 = TryCast(Cbo.Template.FindName("PART_Popup", Cbo), System.Windows.Controls.Primitives.Popup)
    End Sub

    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    ''' <summary>
    ''' Returns True every time, so this control never blocks its container from closing.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    ''' <summary>
    ''' OK is always accepted, because checkValues returns True with no checks.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return checkValues()
    End Function


    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            ' A new ContainableProperties is built on every read, so changes a caller makes to the
            ' returned object are not kept.
            Dim _Properties As New ContainableProperties

            With _Properties
                .Title = "Code Article ..."
                .BackColor = Drawing.Color.Thistle
                .NoAcceptBouton = True

            End With

            Return _Properties
        End Get
    End Property

    Public Function checkValues() As Boolean
        Return True
    End Function

    Public Sub PerformLoad()

    End Sub

    Public Delegate Sub CboCodeArticleEventHandler(ByVal sender As Object, ByVal e As EventCodeArticleSelectedEventArgs)

    Public Event CodeArticleSelected As CboCodeArticleEventHandler

    Private Sub Cbo_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles Cbo.SelectionChanged

        ' The type test rules out Nothing, which SelectedItem becomes after Unselect or a reset.
        ' No event is raised then, while the "Aucun" entry still passes the test.
        If TypeOf Cbo.SelectedItem Is ArticleComptable Then

            Dim _Article = CType(Cbo.SelectedItem, ArticleComptable)

            ' Famille is written onto the object held in the list, so it stays there for later
            ' reads of SelectedArticleComptable.
            _Article.Famille = m_Helperfact2018.GetFamilleCompleteForArticle(_Article)

            RaiseEvent CodeArticleSelected(Me, New EventCodeArticleSelectedEventArgs(_Article.Id))
        End If
    End Sub

    Private m_ArticleComptables As ObservableCollection(Of ArticleComptable)
    Private m_LstAllArticlesComptables As ArticleComptableList
    Private m_ShowElementAucun As Boolean = True

    Property LstAllArticlesComptables As ArticleComptableList
        Get
            Return m_LstAllArticlesComptables
        End Get
        Set(value As ArticleComptableList)
            m_LstAllArticlesComptables = value
        End Set
    End Property

    ''' <summary>
    ''' Inserting at index 0 makes the placeholder the first item, so SelectFirst picks "Aucun"
    ''' whenever ShowElementAucun is True.
    ''' </summary>
    Private Sub AddElementAucun(ByVal lst As ArticleComptableList)
        If m_ShowElementAucun = True Then
            Dim _NewArticleComptable As New ArticleComptable
            _NewArticleComptable.Libelle = "Aucun"
            _NewArticleComptable.LibelleCbo = "Aucun"
            lst.Insert(0, _NewArticleComptable)
        End If
    End Sub


    Property ShowElementAucun As Boolean
        Get
            Return m_ShowElementAucun
        End Get
        Set(value As Boolean)
            m_ShowElementAucun = value
        End Set
    End Property

    Public Sub LoadArticleComptable()
        ' The service is called only when there is no list yet or the list is empty, so a
        ' non-empty list set through LstAllArticlesComptables is used as it is.
        If m_LstAllArticlesComptables Is Nothing OrElse m_LstAllArticlesComptables.Count <= 0 Then m_LstAllArticlesComptables = m_svcFact2018.GetArticleComptableList(True)

        ' If the service returns Nothing, an empty collection is used, so ShowArticleComptables
        ' still binds something.
        If (m_LstAllArticlesComptables Is Nothing) Then
            m_ArticleComptables = New ObservableCollection(Of ArticleComptable)
            Return
        Else
            ' The ObservableCollection copies the cached list, so the "Aucun" entry added later
            ' never reaches m_LstAllArticlesComptables. Calling ShowArticleComptable twice
            ' therefore still shows a single "Aucun".
            m_ArticleComptables = New ObservableCollection(Of ArticleComptable)(m_LstAllArticlesComptables)
        End If
    End Sub

    Public Sub ShowArticleComptable()
        'Charger les données
        LoadArticleComptable()
        'Le lst est forcement remplie
        ShowArticleComptables(m_ArticleComptables)
    End Sub


    Private Sub ShowArticleComptables(lst As ObservableCollection(Of ArticleComptable))
        'Pour ne pas rajouter l'element aucun qui collapse avec les données
        If lst Is Nothing Then lst = New ObservableCollection(Of ArticleComptable)
        Dim lstToShow As New ArticleComptableList(lst)
        AddElementAucun(lstToShow)
        'Mettre à jour la liste des comptable
        m_ArticleComptables = New ObservableCollection(Of ArticleComptable)(lstToShow)
        Cbo.ItemsSource = m_ArticleComptables
    End Sub

    ''' <summary>
    ''' Scans the items in order and selects the first one whose Id matches. If none matches, the
    ''' current selection is left unchanged.
    ''' </summary>
    Public Sub SelectArticleComptableById(ByVal idArticleComptable As Integer)
        For Each _ArticleComptable As ArticleComptable In Cbo.Items
            If idArticleComptable = _ArticleComptable.Id Then
                Cbo.SelectedItem = _ArticleComptable
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Works like SelectArticleComptableById but matches on CodeArticle. The first match wins.
    ''' </summary>
    Public Sub SelectArticleComptableByCodeArticle(ByVal codeArticle As String)
        For Each _ArticleComptable As ArticleComptable In Cbo.Items
            If codeArticle = _ArticleComptable.CodeArticle Then
                Cbo.SelectedItem = _ArticleComptable
                Exit For
            End If
        Next
    End Sub

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedArticleComptable() As ArticleComptable
        Get
            ' Returns Nothing when nothing is selected.
            Return CType(Cbo.SelectedItem, ArticleComptable)
        End Get
        Set(ByVal Value As ArticleComptable)
            Cbo.SelectedItem = Value
        End Set
    End Property

    Public Sub SelectFirst()
        If Cbo.Items.Count > 0 Then Cbo.SelectedIndex = 0
    End Sub

    Public Sub Unselect()
        Cbo.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Emptying the cache makes the next LoadArticleComptable call the service again. Clearing the
    ''' bound ObservableCollection also empties Cbo.
    ''' </summary>
    Public Sub Clear()
        If m_LstAllArticlesComptables IsNot Nothing Then m_LstAllArticlesComptables.Clear()
        If m_ArticleComptables IsNot Nothing Then m_ArticleComptables.Clear()
    End Sub

    Public Sub ClearTextBoxCbo()
        ' Clearing the text fires the TextChanged handler added in cbo_loaded, if it is attached.
        ' That handler opens the popup and, with fewer than three characters, shows every item.
        Dim _Txt As System.Windows.Controls.TextBox = TryCast(Cbo.Template.FindName("PART_EditableTextBox", Cbo), System.Windows.Controls.TextBox)
        If _Txt IsNot Nothing Then
            _Txt.Text = String.Empty
        End If
    End Sub

    Private Sub cbo_loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Cbo.Loaded
        Dim popupCbo As System.Windows.Controls.Primitives.Popup = TryCast(Cbo.Template.FindName("PART_Popup", Cbo), System.Windows.Controls.Primitives.Popup)
        Dim textBoxCbo As System.Windows.Controls.TextBox = TryCast(Cbo.Template.FindName("PART_EditableTextBox", Cbo), System.Windows.Controls.TextBox)
        ' Loaded can fire more than once. Comparing with m_FilterTxt stops a second TextChanged
        ' handler from being added to the same text box.
        If (textBoxCbo IsNot Nothing AndAlso popupCbo IsNot Nothing AndAlso textBoxCbo IsNot m_FilterTxt) Then
            m_FilterTxt = textBoxCbo
            AddHandler textBoxCbo.TextChanged, Sub(o, args)
                                              popupCbo.IsOpen = True
                                              Cbo.Items.Filter = Function(item)
                                                                     ' A trimmed text shorter than three characters keeps
                                                                     ' every item. For example, "ab" shows everything,
                                                                     ' while "abc" keeps only the items whose ToString
                                                                     ' contains "abc", ignoring case.
                                                                     If textBoxCbo.Text.Trim().Length < 3 Then Return True
                                                                     Return item.ToString().ToLower().Contains(textBoxCbo.Text.ToLower().Trim())
                                                                 End Function
                                          End Sub
        End If
    End Sub


End Class
