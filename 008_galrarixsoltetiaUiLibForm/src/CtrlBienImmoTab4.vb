' Lets the user view and edit the address of a property object: its text fields, department,
' region and country, and its GPS coordinates. performLoad fills the three combos and sets their
' default selections. ShowTabControlData then copies the address from CurrentBienImmo into the
' controls, and UpdateTabControlData writes the controls back into that same object.
' CurrentBienImmo must be assigned before either copy method runs. Running performLoad first lets
' the selections by id replace the combo defaults.
Option Strict Off
Option Explicit On

Public Class CtrlBienImmoTab4
    ''' <summary>
    ''' The property object shown and edited by this tab; both copy methods read and write through
    ''' it.
    ''' </summary>
    Private m_CurrentBienImmo As galrarix.soltetia.CoreStd.BienImmobilier
    Private m_AppContext As galrarix.soltetia.CoreStd.ParametrageGeneral
    ''' <summary>
    ''' When true, UpdateTabControlData writes into a newly created Adresse instead of the one the
    ''' object already refers to, so any Adresse members not set from this tab keep a new object's
    ''' defaults.
    ''' </summary>
    Private m_EstCreationDupliquer As Boolean = False
    Public Property CurrentBienImmo() As galrarix.soltetia.CoreStd.BienImmobilier
        Get
            Return m_CurrentBienImmo
        End Get
        Set(ByVal Value As galrarix.soltetia.CoreStd.BienImmobilier)
            m_CurrentBienImmo = Value
        End Set
    End Property
    Public Property AppContext() As galrarix.soltetia.CoreStd.ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal Value As galrarix.soltetia.CoreStd.ParametrageGeneral)
            m_AppContext = Value
        End Set
    End Property
    Public Property EstCreationDupliquer() As Boolean
        Get
            Return m_EstCreationDupliquer
        End Get
        Set(ByVal Value As Boolean)
            m_EstCreationDupliquer = Value
        End Set
    End Property


    ''' <summary>
    ''' Each combo is configured, then filled, then given a default selection, and it keeps that
    ''' selection when the stored address id is zero or below.
    ''' </summary>
    Public Sub performLoad()
        CboDepartement1.ShowElementAucun = False
        CboDepartement1.ShowDepartements()
        CboDepartement1.SelectFirst()

        CboRegion1.ShowElementAucun = False
        CboRegion1.ShowRegions()
        CboRegion1.SelectFirst()

        CboPays1.ShowElementAucun = False
        CboPays1.ShowPayss()
        ' Country defaults through SelectFrance rather than to the first list item as the other
        ' two combos do.
        CboPays1.SelectFrance()
        Return
    End Sub
    Public Sub AppliqueRestrictionPro(ByVal _bAutorise As Boolean)
        Return
    End Sub
    Public Sub ShowTabControlData()
        ' Fails early with a clear message instead of failing at the first field access below.
        If Me.m_CurrentBienImmo Is Nothing Then
            Throw New NullReferenceException("Aucun bien assigné au control")
        End If
        ' With no address, the text boxes and combos keep whatever they already showed.
        If Not Me.m_CurrentBienImmo.AdresseBien Is Nothing Then

            Me.txtNomLieu.Text = Me.m_CurrentBienImmo.AdresseBien.NomLieu

            Me.txtBatiment.Text = Me.m_CurrentBienImmo.AdresseBien.Batiment
            Me.txtEscalier.Text = Me.m_CurrentBienImmo.AdresseBien.Escalier
            Me.txtEtage.Text = Me.m_CurrentBienImmo.AdresseBien.Etage
            Me.txtPorte.Text = Me.m_CurrentBienImmo.AdresseBien.Porte
            Me.txtNumero.Text = Me.m_CurrentBienImmo.AdresseBien.Numero
            Me.txtAdresse1.Text = Me.m_CurrentBienImmo.AdresseBien.AdresseLigne1
            Me.txtAdresse2.Text = Me.m_CurrentBienImmo.AdresseBien.AdresseLigne2
            Me.txtCP.Text = Me.m_CurrentBienImmo.AdresseBien.CodePostal
            Me.txtVille.Text = Me.m_CurrentBienImmo.AdresseBien.Ville
            Me.txtTel1.Text = Me.m_CurrentBienImmo.AdresseBien.Tel1
            Me.txtTel2.Text = Me.m_CurrentBienImmo.AdresseBien.Tel2
            Me.txtTel3.Text = Me.m_CurrentBienImmo.AdresseBien.tel3
            Me.txtFax.Text = Me.m_CurrentBienImmo.AdresseBien.Fax
            Me.TxtMail1.Text = Me.m_CurrentBienImmo.AdresseBien.Email1
            Me.txtMail2.Text = Me.m_CurrentBienImmo.AdresseBien.Email2

            ' Sélection défaut département
            If m_CurrentBienImmo.AdresseBien.IdDepartement > 0 Then
                Me.CboDepartement1.SelectDepartementById(m_CurrentBienImmo.AdresseBien.IdDepartement)
            End If
            If m_CurrentBienImmo.AdresseBien.IdRegion > 0 Then
                Me.CboRegion1.SelectRegionById(m_CurrentBienImmo.AdresseBien.IdRegion)
            End If

            If m_CurrentBienImmo.AdresseBien.IdPays > 0 Then
                Me.CboPays1.SelectPaysById(m_CurrentBienImmo.AdresseBien.IdPays)
            End If
        End If
        ' The GPS boxes are filled only when both values are non-empty; Latitude "45.1" with
        ' Longitude "" changes neither box.
        If Me.m_CurrentBienImmo.AdresseBien IsNot Nothing AndAlso Not Me.m_CurrentBienImmo.AdresseBien.GPS_Coordonnees Is Nothing Then
            If Me.m_CurrentBienImmo.AdresseBien.GPS_Coordonnees.Latitude <> "" AndAlso Me.m_CurrentBienImmo.AdresseBien.GPS_Coordonnees.Longitude <> "" Then
                Me.CtrlInfosGPS1.TxtLatitude.Text = Me.m_CurrentBienImmo.AdresseBien.GPS_Coordonnees.Latitude
                Me.CtrlInfosGPS1.txtLongitude.Text = Me.m_CurrentBienImmo.AdresseBien.GPS_Coordonnees.Longitude
            End If
        End If

        Return
    End Sub

    ''' <summary>
    ''' Copies every control back into the address. AdresseBien must already exist unless
    ''' EstCreationDupliquer is set.
    ''' </summary>
    Public Sub UpdateTabControlData()
        If m_EstCreationDupliquer Then
            Me.m_CurrentBienImmo.AdresseBien = New galrarix.soltetia.CoreStd.Adresse()
        End If

        Me.m_CurrentBienImmo.AdresseBien.NomLieu = Me.txtNomLieu.Text

        Me.m_CurrentBienImmo.AdresseBien.Batiment = Me.txtBatiment.Text
        Me.m_CurrentBienImmo.AdresseBien.Escalier = Me.txtEscalier.Text
        Me.m_CurrentBienImmo.AdresseBien.Etage = Me.txtEtage.Text
        Me.m_CurrentBienImmo.AdresseBien.Porte = Me.txtPorte.Text
        Me.m_CurrentBienImmo.AdresseBien.Numero = Me.txtNumero.Text
        Me.m_CurrentBienImmo.AdresseBien.AdresseLigne1 = Me.txtAdresse1.Text
        Me.m_CurrentBienImmo.AdresseBien.AdresseLigne2 = Me.txtAdresse2.Text
        Me.m_CurrentBienImmo.AdresseBien.CodePostal = Me.txtCP.Text
        Me.m_CurrentBienImmo.AdresseBien.Ville = Me.txtVille.Text
        Me.m_CurrentBienImmo.AdresseBien.Tel1 = Me.txtTel1.Text
        Me.m_CurrentBienImmo.AdresseBien.Tel2 = Me.txtTel2.Text
        Me.m_CurrentBienImmo.AdresseBien.tel3 = Me.txtTel3.Text
        Me.m_CurrentBienImmo.AdresseBien.Fax = Me.txtFax.Text

        Me.m_CurrentBienImmo.AdresseBien.Email1 = Me.TxtMail1.Text
        Me.m_CurrentBienImmo.AdresseBien.Email2 = Me.txtMail2.Text
        ' Creates the coordinates object when missing so the next two assignments have a target.
        ' Unlike ShowTabControlData, empty boxes are stored here as empty strings.
        If Me.m_CurrentBienImmo.AdresseBien.GPS_Coordonnees Is Nothing Then
            Me.m_CurrentBienImmo.AdresseBien.GPS_Coordonnees = New galrarix.soltetia.CoreStd.CoordonneesGPS()
        End If
        Me.m_CurrentBienImmo.AdresseBien.GPS_Coordonnees.Longitude = Me.CtrlInfosGPS1.txtLongitude.Text
        Me.m_CurrentBienImmo.AdresseBien.GPS_Coordonnees.Latitude = Me.CtrlInfosGPS1.TxtLatitude.Text

        ' With no selection the id is stored as 0, and ShowTabControlData reads 0 back as unset,
        ' so the combo default is shown again on the next display.
        If Me.CboDepartement1.SelectedDepartement IsNot Nothing Then
            Me.m_CurrentBienImmo.AdresseBien.IdDepartement = Me.CboDepartement1.SelectedDepartement.IdDepartement
        Else
            Me.m_CurrentBienImmo.AdresseBien.IdDepartement = 0
        End If
        If Me.CboRegion1.SelectedRegion IsNot Nothing Then
            Me.m_CurrentBienImmo.AdresseBien.IdRegion = Me.CboRegion1.SelectedRegion.IdRegion
        Else
            Me.m_CurrentBienImmo.AdresseBien.IdRegion = 0
        End If

        If Me.CboPays1.SelectedPays IsNot Nothing Then
            Me.m_CurrentBienImmo.AdresseBien.IdPays = Me.CboPays1.SelectedPays.IdPays
        Else
            Me.m_CurrentBienImmo.AdresseBien.IdPays = 0
        End If
    End Sub


End Class
