Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

''' <summary>
''' Liste des comptes d'hébergement (VPSUserConfig) d'un utilisateur. The test server is the
''' account with IdVpsConfig 1.
''' </summary>
<System.ComponentModel.DefaultEvent("VPSUserConfigSelected")> _
Public Class CboVPSCompteExistant
    Public Event VPSUserConfigSelected As EventHandler

    ''' <summary>
    ''' Every change of the inner combo's selection is passed on, whether the user makes it or code
    ''' does, such as SelectFirst or the SelectedVPSUserConfig setter, with this control as the
    ''' sender.
    ''' </summary>
    Private Sub cbo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbo.SelectedIndexChanged
        RaiseEvent VPSUserConfigSelected(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' The DefaultValue attribute does not set the style; it only tells the designer that
    ''' DropDownList need not be written into the form code.
    ''' </summary>
    <Browsable(True)> _
    <DefaultValue(ComboBoxStyle.DropDownList)> _
    Public Property DropDownStyle() As ComboBoxStyle
        Get
            Return Cbo.DropDownStyle
        End Get
        Set(value As ComboBoxStyle)
            Cbo.DropDownStyle = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the list exactly as it was given to ShowVPSUserConfigs, without the "Aucun" and
    ''' test-server entries that only the combo shows.
    ''' </summary>
    Private m_VPSUserConfigs As VPSUserConfigList

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property VPSUserConfigs() As VPSUserConfigList
        Get
            Return m_VPSUserConfigs
        End Get
        Set(value As VPSUserConfigList)
            ' Setting this does not refill the combo; only ShowVPSUserConfigs does.
            m_VPSUserConfigs = value
        End Set
    End Property

    ''' <summary>
    ''' These flags are read when ShowVPSUserConfigs runs, so a change takes effect at the next
    ''' call.
    ''' </summary>
    <Description("Indique s'il faut ajouter l'élement ""aucun"" en  debut de liste")>
    Public Property ShowElementAucun As Boolean = True

    <Description("Indique s'il faut ajouter le serveur de base (serveur de test) quand la liste ne le contient pas")>
    Public Property AddServeurDeBaseFictif As Boolean

    <Description("Indique si le serveur de test est demandé avec les comptes de l'utilisateur")>
    Public Property ShowServeurDeTest As Boolean = True

    ''' <summary>
    ''' Shows the accounts of the user _idUserRegister (none for 0).
    ''' </summary>
    Public Overloads Sub ShowVPSUserConfigs(ByVal _idUserRegister As Integer)
        Dim lst As New VPSUserConfigList
        ' For 0 or a negative id the service is not called, and the combo shows only the entries
        ' that the flags add.
        If _idUserRegister > 0 Then
            ' ShowServeurDeTest is read only by this overload; the list overload ignores it.
            lst = ServiceFactory.CreateServiceInstaller.GetVPSUserConfigListByIdUserRegister(_idUserRegister, ShowServeurDeTest, True, False)
        End If
        ShowVPSUserConfigs(lst)
    End Sub

    Public Overloads Sub ShowVPSUserConfigs(ByVal lst As VPSUserConfigList)
        If lst Is Nothing Then lst = New VPSUserConfigList
        m_VPSUserConfigs = lst

        ' The added entries go into tmp, not into the list kept in m_VPSUserConfigs.
        Dim tmp As New VPSUserConfigList
        tmp.AddRange(m_VPSUserConfigs)
        ' Example: accounts 3 and 5 with both flags set give Aucun, Serveur de base (test), 3, 5,
        ' because Aucun is inserted at index 0 after the test entry.
        If AddServeurDeBaseFictif AndAlso Not tmp.Exists(Function(c) c.IdVpsConfig = 1) Then
            tmp.Insert(0, New VPSUserConfig With {.IdVpsConfig = 1, .Libelle = "Serveur de base (test)"})
        End If
        If ShowElementAucun Then
            ' This entry has no IdVpsConfig set, and SelectedVPSUserConfig returns it, not
            ' Nothing, when it is chosen.
            tmp.Insert(0, New VPSUserConfig With {.Libelle = "Aucun"})
        End If

        With Cbo
            .Items.Clear()
            .Items.AddRange(tmp.ToArray)
            .DisplayMember = "Libelle"
            .ValueMember = "IdVpsConfig"
        End With
    End Sub

    ''' <summary>
    ''' Only the displayed items are cleared. VPSUserConfigs keeps its list.
    ''' </summary>
    Public Sub ClearVPSUserConfigList()
        Cbo.Items.Clear()
    End Sub

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedVPSUserConfig As VPSUserConfig
        Get
            Return Cbo.SelectedItem
        End Get
        Set(value As VPSUserConfig)
            Cbo.SelectedItem = value
        End Set
    End Property

    Public Sub SelectFirst()
        ' The guard is needed because setting SelectedIndex to 0 on an empty combo throws; when
        ' ShowElementAucun is on, index 0 is the Aucun entry.
        If Cbo.Items.Count > 0 Then
            Cbo.SelectedIndex = 0
        End If
    End Sub

End Class
