Imports galrarix.soltetia.CoreStd

''' <summary>
''' Fiche client : libellé, type, SIRET/SIREN, site web, réductions, remarque et adresse. Hosted in a
''' FrmContainer; OK needs a label and a client type.
''' </summary>
Public Class CtrlClient
    Implements IContainable

    ''' <summary>
    ''' Stays Nothing until it is assigned or until updateClient creates a client.
    ''' </summary>
    Private m_CurrentClient As Client
    Private m_AppContext As ParametrageGeneral
    Private m_AutorisePro As Boolean
    Private myEvents As New ContainableEvents

    ''' <summary>
    ''' Setting this does not show anything. Call ShowClient afterwards.
    ''' </summary>
    Public Property CurrentClient As Client
        Get
            Return m_CurrentClient
        End Get
        Set(value As Client)
            m_CurrentClient = value
        End Set
    End Property

    Public Property AppContext As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As ParametrageGeneral)
            m_AppContext = value
            ' Each assignment is passed on to the address control, so both controls hold the same
            ' settings object.
            CtrlAdresseSimple1.AppContext = value
        End Set
    End Property

    ''' <summary>
    ''' The reductions are for the pro version only.
    ''' </summary>
    Public Property AutorisePro As Boolean
        Get
            Return m_AutorisePro
        End Get
        Set(value As Boolean)
            m_AutorisePro = value
            ' The group is enabled at once, and PerformLoad applies the flag again, so the result
            ' is the same whichever is called first.
            GroupBoxReduction.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' True when the client is the software's user (the company in the settings).
    ''' </summary>
    Public Property estUserLogiciel As Boolean

    Public Sub PerformLoad()
        ' The "aucun" entry is turned off before the list is filled, so SelectFirst picks a real
        ' type and checkValues' type check passes unless there are no types.
        CboClientType1.ShowElementAucun = False
        CboClientType1.ShowClientTypes()
        CboClientType1.SelectFirst()
        CtrlAdresseSimple1.PerformLoad()
        GroupBoxReduction.Enabled = m_AutorisePro
    End Sub

    Public Sub ShowClient()
        If m_CurrentClient Is Nothing Then Throw New NullReferenceException("Aucun client assigné au control")
        txtIdClient.Text = m_CurrentClient.idClient.ToString
        txtLibelleClient.Text = m_CurrentClient.Libelle
        CboClientType1.SelectClientTypeById(m_CurrentClient.TypeClient)
        txtSIRET.Text = m_CurrentClient.SIRET
        txtSIREN.Text = m_CurrentClient.SIREN
        txtSiteWeb.Text = m_CurrentClient.SiteWeb
        ' ToString here and Decimal.TryParse in updateClient both use the current culture, so a
        ' shown value reads back unchanged: under a French culture 12.5 shows as "12,5" and parses
        ' back to 12.5.
        txtReductionLocation.Text = m_CurrentClient.PourcentageReductionLocation.ToString
        txtReductionLivraison.Text = m_CurrentClient.PourcentageReductionLivraison.ToString
        txtRemarque.Text = m_CurrentClient.Remarque
        ' When the client has no address, the address control is left as it is.
        If m_CurrentClient.Adresse IsNot Nothing Then
            CtrlAdresseSimple1.CurrentAdresse = m_CurrentClient.Adresse
            CtrlAdresseSimple1.ShowAdresse()
        End If
    End Sub

    ''' <summary>
    ''' Writes the fields into CurrentClient, created when none is assigned. A reduction that is
    ''' not a number is stored as 0.
    ''' </summary>
    Public Sub updateClient()
        ' A new client is created only for a new entry; otherwise the assigned object is changed
        ' in place.
        If m_CurrentClient Is Nothing Then m_CurrentClient = New Client
        m_CurrentClient.Libelle = txtLibelleClient.Text
        If CboClientType1.SelectedClientType IsNot Nothing Then m_CurrentClient.TypeClient = CboClientType1.SelectedClientType.IdClientType
        m_CurrentClient.SIRET = txtSIRET.Text
        m_CurrentClient.SIREN = txtSIREN.Text
        m_CurrentClient.SiteWeb = txtSiteWeb.Text
        Dim reduc As Decimal
        ' reduc is reused for both fields; when parsing fails, 0 is stored, so "abc" gives 0.
        m_CurrentClient.PourcentageReductionLocation = If(Decimal.TryParse(txtReductionLocation.Text, reduc), reduc, 0D)
        m_CurrentClient.PourcentageReductionLivraison = If(Decimal.TryParse(txtReductionLivraison.Text, reduc), reduc, 0D)
        m_CurrentClient.Remarque = txtRemarque.Text
        ' The address object goes to the address control and is read back after updateAdresse, so
        ' the client ends up with whatever object the control holds.
        CtrlAdresseSimple1.CurrentAdresse = m_CurrentClient.Adresse
        CtrlAdresseSimple1.updateAdresse()
        m_CurrentClient.Adresse = CtrlAdresseSimple1.CurrentAdresse
    End Sub

    Public Function checkValues() As Boolean
        Dim bOk As Boolean = True
        ' The label is trimmed here, so a name made only of spaces is refused.
        If txtLibelleClient.Text.Trim = String.Empty Then
            ErrorProvider1.SetError(txtLibelleClient, "Le nom du client est obligatoire")
            bOk = False
        Else
            ' Each check clears the mark on success, because no edit handler in this control
            ' clears it.
            ErrorProvider1.SetError(txtLibelleClient, String.Empty)
        End If
        If CboClientType1.SelectedClientType Is Nothing Then
            ' Both checks always run, so both error marks can show at once.
            ErrorProvider1.SetError(CboClientType1, "Le type de client est obligatoire")
            bOk = False
        Else
            ErrorProvider1.SetError(CboClientType1, String.Empty)
        End If
        Return bOk
    End Function

#Region "IContainable"
    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return checkValues()
    End Function

    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Dim prop As New ContainableProperties
            ' The title tells apart editing the company in the settings from editing an ordinary
            ' client.
            prop.Title = If(estUserLogiciel, "Votre société ...", "Client ...")
            ' The container gets this control's own back colour.
            prop.BackColor = Me.BackColor
            Return prop
        End Get
    End Property
#End Region
End Class
