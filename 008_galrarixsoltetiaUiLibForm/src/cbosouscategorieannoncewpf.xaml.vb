' Wraps a WPF combo box of ad subcategories, fetched from the petite annonce service for a
' category id, and raises SousCategorieAnnonceSelected on each selection change.
' ShowSousCategorieAnnonceByIdCat always reloads for a given category. ShowSousCategorieAnnonce
' reuses the cached list and falls back to category 0 when that list is empty. Both end in
' ShowSousCategorieAnnonces, which binds a new list optionally topped by an "Aucune " placeholder.
' m_SousCategorieAnnonces is the cache shared by loading, display, the public property and Clear.
Imports System.Windows.Controls
Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

Partial Public Class CboSousCategorieAnnonceWpf
    Inherits UserControl
    Implements IContainable


#Region "Events"
    'implémente IContainable
    Private myEvents As New ContainableEvents
    Private myAssembly As System.Reflection.Assembly = Me.GetType().Assembly
    Private myResourceManager As New System.Resources.ResourceManager("galrarix.soltetia.UILibForm.Resources", myAssembly)
    ''' <summary>
    ''' Field initializers run at construction, so the resource set for the current UI culture is
    ''' fetched then, created if needed and falling back to parent cultures.
    ''' </summary>
    Private rs As System.Resources.ResourceSet = myResourceManager.GetResourceSet(System.Globalization.CultureInfo.CurrentUICulture, True, True)

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        ' OK is accepted whenever checkValues passes, and checkValues returns True.
        Return checkValues()
    End Function

    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Dim myProp As New ContainableProperties
            myProp.Title = "SousCategorie Annonce ..."
            myProp.BackColor = Drawing.Color.Thistle
            myProp.NoAcceptBouton = True
            Return myProp
        End Get
    End Property

    Public Function checkValues() As Boolean
        Return True
    End Function
#End Region

    Public Event SousCategorieAnnonceSelected As EventHandler
    ''' <summary>
    ''' The handler takes RoutedEventArgs, which SelectionChangedEventArgs derives from. The event
    ''' passes Nothing as its arguments, unlike the category combo, so subscribers must read
    ''' SelectedSousCategorieAnnonce to learn the choice.
    ''' </summary>
    Private Sub cbo_SelectedIndexChanged(sender As Object, e As System.Windows.RoutedEventArgs) Handles Cbo.SelectionChanged
        RaiseEvent SousCategorieAnnonceSelected(Me, Nothing)
    End Sub

    Public Property SousCategorieAnnonces As SousCategorieAnnonceList
        Get
            Return m_SousCategorieAnnonces
        End Get
        Set(ByVal value As SousCategorieAnnonceList)
            m_SousCategorieAnnonces = value
        End Set
    End Property
    Private m_SousCategorieAnnonces As SousCategorieAnnonceList
    ''' <summary>
    ''' Changes the list it is given, so it is called on the display list and not on the cache. The
    ''' placeholder's other fields keep their defaults.
    ''' </summary>
    Private Sub AddElementAucun(ByVal lst As SousCategorieAnnonceList)
        If (Me.m_ShowElementAucun) Then
            Dim mySousCategorieAnnonce As New SousCategorieAnnonce
            mySousCategorieAnnonce.Libelle = "Aucune "
            lst.Insert(0, mySousCategorieAnnonce)
        End If
    End Sub

    Private m_ShowElementAucun As Boolean = True
    Public Property ShowElementAucun As Boolean
        Get
            Return Me.m_ShowElementAucun
        End Get
        Set(ByVal value As Boolean)
            Me.m_ShowElementAucun = value
        End Set
    End Property
    Public Sub LoadSousCategorieAnnonce(ByVal _idCategorie As Short)
        m_SousCategorieAnnonces = ServiceFactory.CreateServicePetiteAnnonce.GetSousCategorieList(_idCategorie)
    End Sub
    Public Sub ShowSousCategorieAnnonce()
        If m_SousCategorieAnnonces Is Nothing OrElse m_SousCategorieAnnonces.Count = 0 Then
            ' With nothing cached, the list for category id 0 is requested. An empty result makes
            ' the same request again on each call.
            LoadSousCategorieAnnonce(0)
        End If
        ShowSousCategorieAnnonces(m_SousCategorieAnnonces)
    End Sub
    Public Sub ShowSousCategorieAnnonceByIdCat(ByVal _idCategorie As Short)
        ' Whatever list was cached is dropped, and LoadSousCategorieAnnonce then replaces it with
        ' the service result for _idCategorie, so this method always reloads.
        m_SousCategorieAnnonces = New SousCategorieAnnonceList
        LoadSousCategorieAnnonce(_idCategorie)
        ShowSousCategorieAnnonces(m_SousCategorieAnnonces)
    End Sub
    Private Sub ShowSousCategorieAnnonces(ByVal lst As SousCategorieAnnonceList)
        If lst Is Nothing Then
            lst = New SousCategorieAnnonceList
        End If

        m_SousCategorieAnnonces = lst
        ' The placeholder goes into this second list, which keeps m_SousCategorieAnnonces free of
        ' it.
        Dim lst2 As New SousCategorieAnnonceList(m_SousCategorieAnnonces)
        AddElementAucun(lst2)
        Cbo.ItemsSource = lst2
    End Sub

    Public Sub Clear()
        If (Not (m_SousCategorieAnnonces Is Nothing)) Then
            ' Clearing the cache also empties a list a caller assigned through
            ' SousCategorieAnnonces, since the same instance is held.
            m_SousCategorieAnnonces.Clear()
        End If

        ' ItemsSource must be detached before Items.Clear, because WPF refuses to modify Items
        ' while a source is bound.
        Cbo.ItemsSource = Nothing
        Cbo.Items.Clear()
    End Sub
    Public Sub SelectSousCategorieAnnonceById(ByVal idSousCategorieAnnonce As Short)
        ' Stops at the first item whose IdSousCat matches. If none matches, the current selection
        ' stays as it was.
        For Each item As SousCategorieAnnonce In Cbo.Items
            If idSousCategorieAnnonce = item.IdSousCat Then
                Cbo.SelectedItem = item
                Return
            End If
        Next

    End Sub
    <Browsable(False)>
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property SelectedSousCategorieAnnonce As SousCategorieAnnonce
        Get
            ' Selecting "Aucune " returns that blank SousCategorieAnnonce rather than Nothing.
            ' Nothing comes back only when no item is selected.
            Return CType(Cbo.SelectedItem, SousCategorieAnnonce)
        End Get
        Set(ByVal value As SousCategorieAnnonce)
            Cbo.SelectedItem = value
        End Set
    End Property
    Public Sub SelectFirst()
        If (Cbo.Items.Count > 0) Then
            ' With ShowElementAucun on, index 0 is the placeholder, so this selects "Aucune "
            ' rather than the first real subcategory.
            Cbo.SelectedIndex = 0
        End If

    End Sub
    Public Sub Unselect()
        ' Setting -1 clears the selection, which raises SousCategorieAnnonceSelected if an item
        ' was selected.
        Cbo.SelectedIndex = -1
    End Sub

    Public Delegate Sub CboSousCatAnnonceEventHandler(ByVal sender As Object, ByVal e As EventSimpleIntegerEventArgs)
End Class
