''' <summary>
''' Shows a WPF combo box of CoreStd.PermisConduire entries that a hosting container can use as an
''' IContainable panel. ShowPermisConduire takes a given list, or the one from
''' PermisConduireEnumTools when called without arguments. It keeps that list in PermisConduires and
''' binds a new list built from it to Cbo, with an optional "Aucun " entry on top. Selection is read
''' or set through SelectedPermisConduire, SelectPermisConduireById, SelectFirst and Unselect. Each
''' selection change in Cbo is re-raised as PermisConduireSelected, and PerformOK defers to
''' checkValues, which accepts unconditionally.
''' </summary>
Public Class CboPermisConduireWpf
    Inherits System.Windows.Controls.UserControl
    Implements IContainable


#Region " Implémentation IContainable "

    Dim myEvents As New ContainableEvents
    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return Me.checkValues
    End Function

    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            ' A fresh ContainableProperties is built on each read, so edits made to a returned
            ' instance are not kept.
            Dim myProperties As New ContainableProperties
            myProperties.Title = "Permis"
            myProperties.BackColor = Color.Thistle
            myProperties.NoAcceptBouton = True    'No button
            Return myProperties
        End Get
    End Property

#End Region



    Public Function checkValues() As Boolean
        Return True
    End Function


#Region "Gestion événements"
    Public Event PermisConduireSelected As System.EventHandler

    ''' <summary>
    ''' Also fires for selections made in code, such as SelectFirst, Unselect or setting
    ''' SelectedPermisConduire, and passes Nothing as the event arguments.
    ''' </summary>
    Private Sub cbo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Cbo.SelectionChanged
        RaiseEvent PermisConduireSelected(Me, Nothing)
    End Sub
#End Region


#Region "Gestion PermisConduire"

    Dim myAssembly As System.Reflection.Assembly = Me.GetType.Assembly
    Dim myResourceManager As New System.Resources.ResourceManager("galrarix.soltetia.UILibForm.Resources", myAssembly)
    Dim rs As System.Resources.ResourceSet = myResourceManager.GetResourceSet(Globalization.CultureInfo.CurrentUICulture, True, True)

    Dim m_PermisConduires As CoreStd.PermisConduireList
    Property PermisConduires As CoreStd.PermisConduireList
        Get
            Return m_PermisConduires
        End Get
        Set(ByVal value As CoreStd.PermisConduireList)
            m_PermisConduires = value
        End Set
    End Property


    Dim m_ShowElementAucun As Boolean = True

    ''' <summary>
    ''' The placeholder goes to index 0 of the list passed in, so it becomes the first combo item.
    ''' </summary>
    Private Sub AddElementAucun(ByVal lst As CoreStd.PermisConduireList)
        If m_ShowElementAucun = True Then
            Dim tmpPermisConduire As New CoreStd.PermisConduire
            tmpPermisConduire.Libelle = "Aucun "
            lst.Insert(0, tmpPermisConduire)
        End If
    End Sub
    Public Property ShowElementAucun As Boolean
        Get
            Return m_ShowElementAucun
        End Get
        Set(ByVal value As Boolean)
            m_ShowElementAucun = value
        End Set
    End Property

    Public Sub ShowPermisConduire()
        ShowPermisConduire(CoreStd.PermisConduireEnumTools.GetPermisConduires())
    End Sub
    Public Sub ShowPermisConduire(ByVal lst As CoreStd.PermisConduireList)

        If lst Is Nothing Then
            lst = New CoreStd.PermisConduireList
        End If

        m_PermisConduires = lst

        ' AddElementAucun inserts into this new list, not into m_PermisConduires. ShowElementAucun
        ' is read only here, so changing it later affects only the next fill.
        Dim lstATrier As New CoreStd.PermisConduireList(m_PermisConduires)

        AddElementAucun(lstATrier)

        Cbo.ItemsSource = lstATrier
    End Sub
    ''' <summary>
    ''' ItemsSource is detached first because WPF does not allow Items to be modified while an
    ''' ItemsSource is set.
    ''' </summary>
    Public Sub ClearPermisConduire()
        m_PermisConduires = New CoreStd.PermisConduireList
        Cbo.ItemsSource = Nothing
        Cbo.Items.Clear()
    End Sub

    ''' <summary>
    ''' Scans the displayed items and selects the first whose id matches; with no match the current
    ''' selection stays as it was.
    ''' </summary>
    Public Sub SelectPermisConduireById(ByVal idPermisConduire As Short)

        For Each tmpPermisConduire As CoreStd.PermisConduire In Cbo.Items
            If idPermisConduire = tmpPermisConduire.id Then
                Cbo.SelectedItem = tmpPermisConduire
                Exit Sub
            End If
        Next

    End Sub
    ''' <summary>
    ''' Hidden from the designer property grid and from designer serialization. Returns Nothing when
    ''' no item is selected.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedPermisConduire As CoreStd.PermisConduire
        Get
            Return Cbo.SelectedItem
        End Get
        Set(ByVal value As CoreStd.PermisConduire)
            Cbo.SelectedItem = value
        End Set
    End Property
    Public Sub SelectFirst()
        If Cbo.Items.Count > 0 Then Cbo.SelectedIndex = 0
    End Sub
    Public Sub Unselect()
        Cbo.SelectedIndex = -1
    End Sub


#End Region

End Class
