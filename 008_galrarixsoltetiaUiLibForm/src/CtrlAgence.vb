''' <summary>
''' CtrlAgence is a Windows Forms control for viewing and editing one agency record, hosted through
''' IContainable. PerformLoad fills the civility, country, department and region lists. ShowAgence
''' then copies the fields of CurrentAgence into the text boxes and selects list items by id, and
''' updateAgence writes the fields back into that same object, creating one if none is assigned.
''' PerformOK only runs validation and does not call updateAgence. The agency colour is kept as a
''' decimal ARGB integer string in txtCoulFond, mirrored by the back colour of PictureBox1.
''' </summary>
Public Class CtrlAgence
    Implements IContainable
#Region "Variables de classe"

    ''' <summary>
    ''' This is the shared record: ShowAgence reads it and updateAgence changes it in place, through
    ''' either this field or the CurrentAgence property.
    ''' </summary>
    Private m_CurrentAgence As CoreStd.Agence
    Private m_AppContext As CoreStd.ParametrageGeneral
    ''' <summary>
    ''' A single instance is created with the control, so CustomEvents hands back the same object on
    ''' every read.
    ''' </summary>
    Private myEvents As New ContainableEvents
#End Region

#Region "Proprietes de classe"


#Region "CurrentAgence"
    Public Property CurrentAgence() As CoreStd.Agence
        Get
            Return m_CurrentAgence
        End Get
        Set(ByVal value As CoreStd.Agence)
            m_CurrentAgence = value
        End Set
    End Property
#End Region

#Region "AppContext"
    Public Property AppContext() As CoreStd.ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal value As CoreStd.ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property
#End Region

#End Region

#Region "Constructeur et des méthodes du myControle"

    Public Sub New()
        MyBase.New()

        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()
    End Sub

#End Region

#Region "IContainable"


    ''' <summary>
    ''' The result is the validation result as is; nothing from the form is copied into
    ''' CurrentAgence here.
    ''' </summary>
    Function PerformOK() As Boolean Implements IContainable.PerformOK
        If (checkValues() = True) Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Closing is always allowed, with no check for unsaved edits.
    ''' </summary>
    Function PerformClosing() As Boolean Implements IContainable.PerformClosing

        Return True
    End Function

    ''' <summary>
    ''' A new ContainableProperties is built on every read, so changes a caller makes to the
    ''' returned object are not kept.
    ''' </summary>
    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Dim myCP As ContainableProperties
            myCP = New ContainableProperties
            myCP.Title = "Gestion Agence... "
            myCP.BackColor = System.Drawing.Color.Transparent
            myCP.NoAcceptBouton = True

            Return myCP

        End Get
    End Property


    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property


#End Region

    ''' <summary>
    ''' The result starts at True and each check is combined with And, not AndAlso. Every check
    ''' therefore runs and sets its own error icon, even after an earlier one has failed. Another
    ''' check would be one more And line.
    ''' </summary>
    Public Function checkValues() As Boolean
        Dim myBoolean As Boolean

        myBoolean = True
        myBoolean = myBoolean And CheckInfoObligatoireAgence()

        Return myBoolean

    End Function
#Region "UI Management"

    Public Function CheckInfoObligatoireAgence() As Boolean


        ' The comparison is exact, so a name made only of spaces passes. Setting an empty error
        ' string clears the icon left by an earlier failed check.
        If (txtLibelleAgence.Text <> "") Then
            ErrorProvider1.SetError(txtLibelleAgence, "")
            Return True
        Else
            ErrorProvider1.SetError(txtLibelleAgence, "Vous devez donner un nom à votre agence")
            Return False
        End If



    End Function

    ''' <summary>
    ''' Civility shows a "none" entry and country does not. After the lists are filled, France is
    ''' selected as the country, and department and region are set to their first item. ShowAgence
    ''' later replaces these defaults where the agency has ids.
    ''' </summary>
    Public Sub PerformLoad()


        '*****************************************************************************''
        '******************************* Civilité ************************************''
        '*****************************************************************************''
        CboCiviliteType1.ShowElementAucun = True
        CboCiviliteType1.ShowCiviliteTypes()
        CboCiviliteType1.SelectFirst()

        '*******************************France ***************************************************''
        CboPays1.ShowElementAucun = False
        CboPays1.ShowPayss()
        'select France
        CboPays1.SelectFrance()
        'Afficher département et le chef lieu
        CboDepartement1.ShowElementAucun = False
        CboDepartement1.ShowDepartements()
        CboDepartement1.SelectFirst()

        CboRegion1.ShowElementAucun = False
        CboRegion1.ShowRegions()
        CboRegion1.SelectFirst()

    End Sub

    Public Sub ShowAgence()

        ' An agency with an id of 0 or below is rejected the same way as Nothing, so a new,
        ' unsaved agency cannot be shown through this method.
        If (m_CurrentAgence Is Nothing OrElse m_CurrentAgence.IdAgence <= 0) Then
            Throw New System.NullReferenceException("Aucun Agence assignée au control")
        End If
        txtIdAgence.Text = m_CurrentAgence.IdAgence.ToString
        txtLibelleAgence.Text = m_CurrentAgence.Libelle

        ' An id of 0 or below means unset. In that case the list keeps the selection made by
        ' PerformLoad.
        If (m_CurrentAgence.Adresse.Civilite > 0) Then
            CboCiviliteType1.SelectCiviliteTypeById(m_CurrentAgence.Adresse.Civilite)
        End If
        txtRaisonSocial.Text = m_CurrentAgence.Adresse.RaisonSocial
        txtNomGerant.Text = m_CurrentAgence.Adresse.Nom
        txtPrenomGerant.Text = m_CurrentAgence.Adresse.Prenom
        txtSiret.Text = m_CurrentAgence.SIRET
        txtSiren.Text = m_CurrentAgence.SIREN

        '********************Addresse***************************
        txtNumRue.Text = m_CurrentAgence.Adresse.Numero
        txtRue.Text = m_CurrentAgence.Adresse.AdresseLigne1
        txtCP.Text = m_CurrentAgence.Adresse.CodePostal
        txtVille.Text = m_CurrentAgence.Adresse.Ville

        '****************************************************
        txtTel1.Text = m_CurrentAgence.Adresse.Tel1
        txtTel2.Text = m_CurrentAgence.Adresse.Tel2
        txtTel3.Text = m_CurrentAgence.Adresse.tel3
        txtFax.Text = m_CurrentAgence.Adresse.Fax
        '**************************************************
        txtMail1.Text = m_CurrentAgence.Adresse.Email1
        txtMail2.Text = m_CurrentAgence.Adresse.Email2
        txtSite.Text = m_CurrentAgence.SiteWeb
        txtRemarque.Text = m_CurrentAgence.Adresse.Remarque

        '********************************** Coordonnées GPS
        If (Not m_CurrentAgence.Adresse.GPS_Coordonnees.Latitude Is Nothing AndAlso Trim(m_CurrentAgence.Adresse.GPS_Coordonnees.Latitude) <> "") Then
            CtrlInfosGPS1.TxtLatitude.Text = m_CurrentAgence.Adresse.GPS_Coordonnees.Latitude
        End If
        If (Not m_CurrentAgence.Adresse.GPS_Coordonnees.Longitude Is Nothing AndAlso Trim(m_CurrentAgence.Adresse.GPS_Coordonnees.Longitude) <> "") Then
            CtrlInfosGPS1.txtLongitude.Text = m_CurrentAgence.Adresse.GPS_Coordonnees.Longitude
        End If
        '*************************Pays Departement *************************************
        If (m_CurrentAgence.Adresse.IdPays > 0) Then
            CboPays1.SelectPaysById(m_CurrentAgence.Adresse.IdPays)
        End If
        ' Region and department are selected independently, each only when its stored id is
        ' positive.
        If (m_CurrentAgence.Adresse.IdRegion > 0) Then
            CboRegion1.SelectRegionById(m_CurrentAgence.Adresse.IdRegion)
        End If

        If (m_CurrentAgence.Adresse.IdDepartement > 0) Then
            CboDepartement1.SelectDepartementById(m_CurrentAgence.Adresse.IdDepartement)
        End If
        '********************************************************************************''
        '************************ COULEUR ***********************************************''

        txtCoulFond.Text = m_CurrentAgence.CouleurAgence
        ' The stored colour is the decimal ARGB integer. For example, "-16776961" goes through
        ' CInt to 0xFF0000FF and gives opaque blue. Non-numeric text makes CInt throw. When the
        ' text is empty, the picture's current colour is written back instead, so updateAgence
        ' later saves a value.
        If (txtCoulFond.Text <> "") Then
            PictureBox1.BackColor = Color.FromArgb(CInt(txtCoulFond.Text))
        Else
            txtCoulFond.Text = PictureBox1.BackColor.ToArgb.ToString
        End If

        '*************************************************************************************

    End Sub

    Public Sub updateAgence()


        ' With no agency assigned, a new one with id 0 is created and then filled from the form.
        If (CurrentAgence Is Nothing) Then
            CurrentAgence = New CoreStd.Agence
            CurrentAgence.IdAgence = 0
        End If


        ' The id in the text box overrides the object's id. An empty box keeps the current id, and
        ' non-numeric text makes CInt throw.
        If (txtIdAgence.Text <> "") Then
            CurrentAgence.IdAgence = CInt(txtIdAgence.Text)
        End If


        m_CurrentAgence.Libelle = (txtLibelleAgence.Text)
        m_CurrentAgence.Adresse.RaisonSocial = txtRaisonSocial.Text
        ' The civility is only overwritten when an item is selected, so with no selection the
        ' previous value stays.
        If (Not CboCiviliteType1.SelectedCiviliteType Is Nothing) Then
            m_CurrentAgence.Adresse.Civilite = CboCiviliteType1.SelectedCiviliteType.IdCiviliteType
        End If
        m_CurrentAgence.Adresse.Nom = txtNomGerant.Text
        m_CurrentAgence.Adresse.Prenom = txtPrenomGerant.Text
        m_CurrentAgence.SIRET = txtSiret.Text
        m_CurrentAgence.SIREN = txtSiren.Text
        m_CurrentAgence.Adresse.Numero = txtNumRue.Text
        m_CurrentAgence.Adresse.AdresseLigne1 = txtRue.Text
        m_CurrentAgence.Adresse.CodePostal = txtCP.Text
        m_CurrentAgence.Adresse.Ville = txtVille.Text

        m_CurrentAgence.Adresse.Tel1 = txtTel1.Text
        m_CurrentAgence.Adresse.Tel2 = txtTel2.Text
        m_CurrentAgence.Adresse.tel3 = txtTel3.Text
        m_CurrentAgence.Adresse.Fax = txtFax.Text
        m_CurrentAgence.Adresse.Email1 = txtMail1.Text
        m_CurrentAgence.Adresse.Email2 = txtMail2.Text

        m_CurrentAgence.SiteWeb = txtSite.Text
        m_CurrentAgence.Adresse.Remarque = txtRemarque.Text

        '************************ COORDONNEES GPS
        m_CurrentAgence.Adresse.GPS_Coordonnees.Latitude = CtrlInfosGPS1.GetLatitude
        m_CurrentAgence.Adresse.GPS_Coordonnees.Longitude = CtrlInfosGPS1.GetLongitude

        '************************ PAYS DEPARTEMENT
        If (Not CboPays1.SelectedPays Is Nothing AndAlso CboPays1.SelectedPays.IdPays > 0) Then
            m_CurrentAgence.Adresse.IdPays = CboPays1.SelectedPays.IdPays
            If CboPays1.SelectedPays.IdPays = PaysEnum.France Then
                If (Not CboRegion1.SelectedRegion Is Nothing AndAlso CboRegion1.SelectedRegion.IdRegion > 0) Then
                    m_CurrentAgence.Adresse.IdRegion = CboRegion1.SelectedRegion.IdRegion
                End If
                If (Not CboDepartement1.SelectedDepartement Is Nothing AndAlso CboDepartement1.SelectedDepartement.IdDepartement > 0) Then
                    m_CurrentAgence.Adresse.IdDepartement = CboDepartement1.SelectedDepartement.IdDepartement
                End If

            Else
                m_CurrentAgence.Adresse.IdRegion = 0
                m_CurrentAgence.Adresse.IdDepartement = 0
            End If
        End If
        '********************************************************************************''
        '************************ COULEUR ***********************************************''
        If (txtCoulFond.Text <> "") Then
            m_CurrentAgence.CouleurAgence = txtCoulFond.Text
        Else
            m_CurrentAgence.CouleurAgence = PictureBox1.BackColor.ToArgb.ToString
        End If
        '*************************************************************************************
    End Sub

#End Region

    ''' <summary>
    ''' Only a positive country selection changes the enabled state. Otherwise the region and
    ''' department lists keep their current state.
    ''' </summary>
    Private Sub CboPays1_PaysSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPays1.PaysSelected
        ' si France alors activation de la région et du département
        If Not CboPays1.SelectedPays Is Nothing AndAlso CboPays1.SelectedPays.IdPays > 0 Then
            If CboPays1.SelectedPays.IdPays = PaysEnum.France Then
                CboDepartement1.Enabled = True
                CboRegion1.Enabled = True
            Else
                CboDepartement1.Enabled = False
                CboRegion1.Enabled = False
            End If
        End If

    End Sub


    Private Sub PictOpenColorDialog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictOpenColorDialog.Click
        ' The dialog is created if it is missing. Cancelling leaves the colour unchanged. On OK,
        ' the picture and the text box are updated together so that they stay in sync.
        If ColorDialog1 Is Nothing Then ColorDialog1 = New ColorDialog
        If (ColorDialog1.ShowDialog() = DialogResult.OK) Then
            PictureBox1.BackColor = ColorDialog1.Color
            txtCoulFond.Text = ColorDialog1.Color.ToArgb.ToString
        End If
    End Sub
End Class
