' Wraps a WPF combo box that lists ad categories from the petite annonce service and raises
' CategorieAnnonceSelected whenever the selection changes. Callers either assign CategorieAnnonces
' or let ShowCategorieAnnonce load them. ShowCategorieAnnonces then binds a new list, optionally
' topped by an "Aucune " placeholder, as the combo's ItemsSource. m_CategorieAnnonces is the
' cached list shared by the property, loading, display and clearing, while the selection helpers
' work on the combo's bound items.
Imports System.Windows.Controls
Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

Partial Public Class CboCategorieAnnonceWpf
    Inherits UserControl
    Implements IContainable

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
            myProp.Title = "Categorie Annonce ..."
            myProp.BackColor = Drawing.Color.Thistle
            myProp.NoAcceptBouton = True
            Return myProp
        End Get
    End Property

    Public Function checkValues() As Boolean
        Return True
    End Function

    Public Event CategorieAnnonceSelected As EventHandler
    Private Sub Cbo_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles Cbo.SelectionChanged
        ' The index counts the placeholder: with ShowElementAucun on, index 0 is "Aucune " and the
        ' first real category is index 1, and after Unselect it is -1.
        RaiseEvent CategorieAnnonceSelected(Me, New EventSimpleIntegerEventArgs(Cbo.SelectedIndex))
    End Sub

    Public Property CategorieAnnonces As CategorieAnnonceList
        Get
            Return m_CategorieAnnonces
        End Get
        Set(ByVal value As CategorieAnnonceList)
            m_CategorieAnnonces = value
        End Set
    End Property
    ''' <summary>
    ''' Changes the list it is given, so it is called on the display list and not on the cache. The
    ''' placeholder's other fields keep their defaults.
    ''' </summary>
    Private Sub AddElementAucun(ByVal lst As CategorieAnnonceList)
        If (Me.m_ShowElementAucun) Then
            Dim myCategorieAnnonce As New CategorieAnnonce
            myCategorieAnnonce.Libelle = "Aucune "
            lst.Insert(0, myCategorieAnnonce)
        End If
    End Sub

    Public Property ShowElementAucun As Boolean
        Get
            Return Me.m_ShowElementAucun
        End Get
        Set(ByVal value As Boolean)
            Me.m_ShowElementAucun = value
        End Set
    End Property

    Public Sub LoadCategorieAnnonce()
        m_CategorieAnnonces = ServiceFactory.CreateServicePetiteAnnonce.GetCategorieList()
    End Sub
    Private m_CategorieAnnonces As CategorieAnnonceList
    Private m_ShowElementAucun As Boolean = True
    Public Sub ShowCategorieAnnonce()
        ' An empty cached list is treated like a missing one, so a service result with no
        ' categories is requested again on every call.
        If m_CategorieAnnonces Is Nothing OrElse m_CategorieAnnonces.Count = 0 Then
            LoadCategorieAnnonce()
        End If
        ShowCategorieAnnonces(m_CategorieAnnonces)
    End Sub
    Private Sub ShowCategorieAnnonces(ByVal lst As CategorieAnnonceList)
        If lst Is Nothing Then
            lst = New CategorieAnnonceList
        End If
        m_CategorieAnnonces = lst
        ' The placeholder goes into this second list, which keeps m_CategorieAnnonces free of it.
        Dim lst2 As New CategorieAnnonceList(m_CategorieAnnonces)
        AddElementAucun(lst2)
        Cbo.ItemsSource = lst2
    End Sub
    ''' <summary>
    ''' Clear items
    ''' </summary>

    Public Sub ClearCategorieAnnonce()
        ' Clearing the cache also empties a list a caller assigned through CategorieAnnonces,
        ' since the same instance is held.
        If (Not (m_CategorieAnnonces Is Nothing)) Then
            m_CategorieAnnonces.Clear()
        End If

        ' ItemsSource must be detached before Items.Clear, because WPF refuses to modify Items
        ' while a source is bound.
        Cbo.ItemsSource = Nothing
        Cbo.Items.Clear()
    End Sub
    Public Sub SelectCategorieAnnonceById(ByVal idCategorieAnnonce As Short)
        ' Stops at the first item with a matching IdCat. If none matches, the current selection is
        ' left unchanged.
        For Each item As CategorieAnnonce In Cbo.Items
            If idCategorieAnnonce = item.IdCat Then
                Cbo.SelectedItem = item
                Return
            End If
        Next

    End Sub
    <Browsable(False)>
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property SelectedCategorieAnnonce As CategorieAnnonce
        Get
            ' Selecting "Aucune " returns that blank CategorieAnnonce rather than Nothing. Nothing
            ' is returned only when no item is selected.
            Return CType(Cbo.SelectedItem, CategorieAnnonce)
        End Get
        Set(ByVal value As CategorieAnnonce)
            Cbo.SelectedItem = value
        End Set
    End Property
    Public Sub SelectFirst()
        If (Cbo.Items.Count > 0) Then
            ' With ShowElementAucun on, index 0 is the placeholder, so this selects "Aucune "
            ' rather than the first real category.
            Cbo.SelectedIndex = 0
        End If

    End Sub
    Public Sub Unselect()
        Cbo.SelectedIndex = -1
    End Sub

    Public Delegate Sub CboCatAnnonceEventHandler(ByVal sender As Object, ByVal e As EventSimpleIntegerEventArgs)
End Class
