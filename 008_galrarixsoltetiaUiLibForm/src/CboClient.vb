' Wraps the Windows Forms combo box Cbo to list clients. ShowClients stores the given list in
' m_Clients and fills the combo with a copy that has optional pseudo-entries prepended ("Tous les
' éléments" with id -2, and "Aucun"), so the stored list never holds them. The parameterless
' ShowClients fetches through LoadClient only while no list is stored. Selection changes surface
' as ClientSelected, and SelectClientById, SelectFirst and UnSelect drive the selection. Option
' Strict Off lets the combo's Object items be used as Client without casts.
Option Strict Off
<System.ComponentModel.DefaultEvent("ClientSelected")> _
Public Class CboClient
    Public Event ClientSelected As EventHandler

    ''' <summary>
    ''' Carries no data, so listeners read SelectedClient; selections set from code, such as
    ''' SelectFirst or UnSelect, raise it as well.
    ''' </summary>
    Private Sub cbo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbo.SelectedIndexChanged
        RaiseEvent ClientSelected(Me, EventArgs.Empty)
    End Sub



    <System.ComponentModel.Browsable(True), _
     System.ComponentModel.DefaultValue(ComboBoxStyle.DropDownList)> _
    Public Property DropDownStyle() As ComboBoxStyle
        Get
            Return Cbo.DropDownStyle
        End Get

        Set(ByVal Value As ComboBoxStyle)
            Cbo.DropDownStyle = Value
        End Set
    End Property

    Private m_Clients As galrarix.soltetia.CoreStd.ClientList
    ''' <summary>
    ''' Hidden from the designer so it is never serialized; setting it does not repopulate the combo
    ''' until ShowClients runs.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Clients() As galrarix.soltetia.CoreStd.ClientList
        Get
            Return m_Clients
        End Get

        Set(ByVal Value As galrarix.soltetia.CoreStd.ClientList)
            m_Clients = Value
        End Set
    End Property


    ''' <summary>
    ''' Runs after AddTousLesElements, so with both flags on "Aucun" ends at index 0, ahead of "Tous
    ''' les éléments"; its idClient is not set here.
    ''' </summary>
    Private Sub AddElementAucun(ByVal lst As galrarix.soltetia.CoreStd.ClientList)
        If m_ShowElementAucun Then
            Dim oTmp As New galrarix.soltetia.CoreStd.Client
            oTmp.Libelle = "Aucun"
            lst.Insert(0, oTmp)
        End If
    End Sub

    Private m_ShowElementAucun As Boolean = True
    <System.ComponentModel.Description("Indique s'il faut ajouter l'élement ""aucun"" en  debut de liste")> _
  Public Property ShowElementAucun() As Boolean
        Get
            Return m_ShowElementAucun
        End Get

        Set(ByVal Value As Boolean)
            m_ShowElementAucun = Value
        End Set
    End Property
    Private m_ShowTousLesElements As Boolean = False
    Private Sub AddTousLesElements(ByVal lst As galrarix.soltetia.CoreStd.ClientList)
        If m_ShowTousLesElements Then
            Dim oTmp As New galrarix.soltetia.CoreStd.Client
            oTmp.Libelle = "Tous les éléments"
            ' The -2 lets callers tell this entry from real clients by id. Example: both flags on
            ' and clients A, B give Aucun, Tous les éléments, A, B.
            oTmp.idClient = -2
            lst.Insert(0, oTmp)
        End If
    End Sub

    <System.ComponentModel.Description("Indique s'il faut ajouter l'élement ""tous les éléments"" en  debut de liste")> _
  Public Property ShowTousLesElements() As Boolean
        Get
            Return m_ShowTousLesElements
        End Get

        Set(ByVal Value As Boolean)
            m_ShowTousLesElements = Value
        End Set
    End Property


    Public Sub LoadClient()
        Dim svc As galrarix.soltetia.ServiceStd.IServiceClient = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceClient
        ' Replaces the stored list but leaves the combo as it is; a new service is created on
        ' every call.
        m_Clients = svc.GetClientList()
    End Sub
    Public Sub ShowClients()
        ' An empty stored list counts as loaded, so only Nothing triggers a fetch.
        If m_Clients Is Nothing Then LoadClient()
        ShowClients(m_Clients)
    End Sub

    Public Sub ShowClients(ByVal lst As galrarix.soltetia.CoreStd.ClientList)
        If lst Is Nothing Then lst = New galrarix.soltetia.CoreStd.ClientList
        m_Clients = lst
        ' Inserts go into this new list, so m_Clients stays free of pseudo-entries and repeated
        ' calls do not stack them.
        Dim lstTmp As New galrarix.soltetia.CoreStd.ClientList(m_Clients)
        AddTousLesElements(lstTmp)
        AddElementAucun(lstTmp)

        With Cbo
            .Items.Clear()
            .Items.AddRange(lstTmp.ToArray)
            .DisplayMember = "Libelle"
            .ValueMember = "idClient"
        End With
    End Sub

    Public Sub ClearClient()
        ' Only empties the combo; m_Clients is kept, so ShowClients() shows it again without
        ' calling the service.
        Cbo.Items.Clear()
    End Sub

    Public Sub SelectClientById(ByVal _idClient As Integer)
        Dim oClient As galrarix.soltetia.CoreStd.Client
        For Each oClient In Cbo.Items
            ' There is no Exit For, so when several items share the id the last one ends selected;
            ' with no match the selection is left unchanged.
            If oClient.idClient = _idClient Then _
                Cbo.SelectedItem = oClient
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
        ' When a pseudo-entry is enabled, index 0 is that entry and not a real client.
        If Cbo.Items.Count > 0 Then Cbo.SelectedIndex = 0
    End Sub
    Public Sub UnSelect()
        Cbo.SelectedIndex = -1
    End Sub
End Class
