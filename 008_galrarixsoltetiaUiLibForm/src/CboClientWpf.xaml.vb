''' <summary>
''' WPF code-behind for a client combo box Cbo that can also be hosted through IContainable, with a
''' fixed title and colour, no accept button, and PerformClosing and PerformOK both returning True.
''' The constructor creates the client service once. ShowClients calls LoadClients, which queries
''' the service only while the full list is missing or empty and copies it into an
''' ObservableCollection. It then prepends "Aucun" and binds the result as ItemsSource. Picking a
''' Client raises ClientSelected with its id, and typing in the editable text box opens the
''' drop-down and, from four trimmed characters on, filters the items by text.
''' </summary>
<System.ComponentModel.DefaultEvent("ClientSelected")> _
Public Class CboClientWpf
    Implements IContainable

#Region "IContainable"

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
        Return Me.CheckValues
    End Function

    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            ' A new object is built on each read, so changes made to a returned copy are not kept.
            Dim props As New ContainableProperties
            props.Title = "Clients..."
            props.BackColor = Drawing.Color.Thistle
            props.NoAcceptBouton = True
            Return props
        End Get
    End Property

    Public Function CheckValues() As Boolean
        Return True
    End Function

    Public Sub PerformLoad()

    End Sub

#End Region

#Region "Form"

    Dim myAssembly As Reflection.Assembly = Me.[GetType]().Assembly
    Dim myResourceManager As New Resources.ResourceManager("galrarix.soltetia.UILibForm.Resources", myAssembly)
    ''' <summary>
    ''' Loaded once per control at construction for CurrentUICulture; the last True lets a missing
    ''' culture fall back to its parents.
    ''' </summary>
    Dim rs As Resources.ResourceSet = myResourceManager.GetResourceSet(Globalization.CultureInfo.CurrentUICulture, True, True)


    ''' <summary>
    ''' Listeners receive the client id in the event args instead of reading SelectedClient.
    ''' </summary>
    Public Delegate Sub CboClientEventHandler(ByVal sender As Object, ByVal e As galrarix.soltetia.CoreStd.EventIdSelectedEventArgs)

    Public Event ClientSelected As CboClientEventHandler

    Private Sub Cbo_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles Cbo.SelectionChanged
        ' A deselection leaves SelectedItem Nothing, which fails TypeOf, so no event is raised
        ' then; the "Aucun" entry is a Client and does raise it.
        If TypeOf (Cbo.SelectedItem) Is galrarix.soltetia.CoreStd.Client Then
            Dim client As galrarix.soltetia.CoreStd.Client = Cbo.SelectedItem
            RaiseEvent ClientSelected(Me, New galrarix.soltetia.CoreStd.EventIdSelectedEventArgs(client.idClient))
        End If
    End Sub

    Dim m_svcClient As galrarix.soltetia.ServiceStd.IServiceClient

    Public Sub New()
        Me.InitializeComponent()

        ' One service per control, created after InitializeComponent and reused by every
        ' LoadClients.
        m_svcClient = soltetia.ServiceStd.ServiceFactory.CreateServiceClient
    End Sub

    Private m_LstAllClients As galrarix.soltetia.CoreStd.ClientList
    Public Property LstAllClients As galrarix.soltetia.CoreStd.ClientList
        Get
            Return m_LstAllClients
        End Get
        Set(ByVal value As galrarix.soltetia.CoreStd.ClientList)
            m_LstAllClients = value
        End Set
    End Property

    Private Sub AddElementAucun(ByVal lst As galrarix.soltetia.CoreStd.ClientList)
        If m_ShowElementAucun Then
            Dim oTmp As New galrarix.soltetia.CoreStd.Client
            oTmp.Libelle = "Aucun"
            oTmp.LibelleCbo = "Aucun"
            lst.Insert(0, oTmp)
        End If
    End Sub

    Private m_ShowElementAucun As Boolean = True

    Public Property ShowElementAucun() As Boolean
        Get
            Return m_ShowElementAucun
        End Get

        Set(ByVal Value As Boolean)
            m_ShowElementAucun = Value
        End Set
    End Property

    Private m_Clients As Collections.ObjectModel.ObservableCollection(Of galrarix.soltetia.CoreStd.Client)

    Public Sub LoadClients()
        'first time
        If m_LstAllClients Is Nothing OrElse Not m_LstAllClients.Count > 0 Then
            ' An empty list also causes a refetch, so a service that returns no clients is queried
            ' again on every ShowClients.
            m_LstAllClients = m_svcClient.GetClientList()
        End If
        ' A Nothing result from the service is shown as an empty collection.
        If m_LstAllClients Is Nothing Then
            m_Clients = New Collections.ObjectModel.ObservableCollection(Of soltetia.CoreStd.Client)
        Else
            m_Clients = New Collections.ObjectModel.ObservableCollection(Of soltetia.CoreStd.Client)(m_LstAllClients)
        End If

    End Sub

    Public Sub ShowClients()

        ' m_Clients is rebuilt from the full list each time, so the "Aucun" entry added by the last
        ' call is not added twice; the service is called only while that list is empty.
        LoadClients()
        ShowClients(m_Clients)
    End Sub

    Private Sub ShowClients(ByVal lst As Collections.ObjectModel.ObservableCollection(Of galrarix.soltetia.CoreStd.Client))
        If lst Is Nothing Then lst = New Collections.ObjectModel.ObservableCollection(Of galrarix.soltetia.CoreStd.Client)
        ' Example: full list A, B gives lstTmp Aucun, A, B, which becomes the new bound
        ' collection; the earlier m_Clients is no longer bound.
        Dim lstTmp As New galrarix.soltetia.CoreStd.ClientList(lst)

        AddElementAucun(lstTmp)
        m_Clients = New Collections.ObjectModel.ObservableCollection(Of galrarix.soltetia.CoreStd.Client)(lstTmp)

        Cbo.ItemsSource = m_Clients
    End Sub

    Public Sub SelectClientById(ByVal idClient As Integer)
        ' Enumerating Items follows any active text filter, so a client hidden by the filter
        ' cannot be found here.
        For Each oClient As galrarix.soltetia.CoreStd.Client In Cbo.Items
            If idClient = oClient.idClient Then
                Cbo.SelectedItem = oClient
                Exit For
            End If
        Next
    End Sub

    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedClient() As galrarix.soltetia.CoreStd.Client
        Get
            Return Cbo.SelectedItem
        End Get
        Set(ByVal value As galrarix.soltetia.CoreStd.Client)
            Cbo.SelectedItem = value
        End Set
    End Property

    Public Sub SelectFirst()
        If Cbo.Items.Count > 0 Then Cbo.SelectedIndex = 0
    End Sub
    Public Sub Unselect()
        Cbo.SelectedIndex = -1
    End Sub
    Public Sub Clear()
        ' m_LstAllClients may be a list the caller set through LstAllClients, and that list is
        ' emptied too; the next LoadClients then refetches, and clearing the bound collection
        ' empties the combo.
        If m_LstAllClients IsNot Nothing Then m_LstAllClients.Clear()
        If m_Clients IsNot Nothing Then m_Clients.Clear()
    End Sub
    Public Sub ClearTextBoxCbo()

        ' PART_EditableTextBox exists only in templates with an editable text box; when it is not
        ' found nothing happens.
        Dim myTextBoxCbo As System.Windows.Controls.TextBox = TryCast(Cbo.Template.FindName("PART_EditableTextBox", Cbo), System.Windows.Controls.TextBox)

        If myTextBoxCbo IsNot Nothing Then
            myTextBoxCbo.Text = String.Empty
        End If


    End Sub

    ''' <summary>
    ''' Remembers the text box already hooked, so the TextChanged handler is added once per text
    ''' box.
    ''' </summary>
    Private m_HookedTextBoxCbo As System.Windows.Controls.TextBox

    ''' <summary>
    ''' Wired to PreviewTextInput, which runs before the typed text is inserted, so the handler is
    ''' already in place for the first character's TextChanged.
    ''' </summary>
    Private Sub cbo_loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Cbo.PreviewTextInput


        Try
            Dim myTextBoxCbo As System.Windows.Controls.TextBox = TryCast(Cbo.Template.FindName("PART_EditableTextBox", Cbo), System.Windows.Controls.TextBox)
            Dim myPopup As System.Windows.Controls.Primitives.Popup = TryCast(Cbo.Template.FindName("PART_Popup", Cbo), System.Windows.Controls.Primitives.Popup)

            If myTextBoxCbo IsNot Nothing AndAlso myPopup IsNot Nothing AndAlso myTextBoxCbo IsNot m_HookedTextBoxCbo Then
                m_HookedTextBoxCbo = myTextBoxCbo
                AddHandler myTextBoxCbo.TextChanged, Sub(s, arg)

                                                         myPopup.IsOpen = True

                                                         ' Reassigned on every change. Example: "Dup" has
                                                         ' fewer than four characters and keeps all items,
                                                         ' while "Dupo" keeps only items whose lower-cased
                                                         ' ToString contains "dupo"; the match uses the
                                                         ' item's ToString, not a display property.
                                                         Cbo.Items.Filter = Function(item)
                                                                                If myTextBoxCbo.Text.Trim.Length < 4 Then Return True


                                                                                Return item.ToString.ToLower.Contains(myTextBoxCbo.Text.ToLower.Trim)

                                                                            End Function

                                                     End Sub

            End If
        Catch ex As Exception
            ' Any failure while hooking is shown in a message box instead of propagating.
            System.Windows.MessageBox.Show(ex.ToString())
        End Try
    End Sub


#End Region


End Class
