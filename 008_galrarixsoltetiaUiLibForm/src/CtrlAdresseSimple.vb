''' <summary>
''' Edits one address inside a form container. PerformLoad fills the department and country combos.
''' ShowAdresse copies the address held in m_CurrentAdresse into the text boxes, combos and GPS
''' sub-control, and updateAdresse writes the edited values back into that same object, creating it
''' if none is set. PerformOK accepts only when checkValues finds the GPS coordinates well formed,
''' while PerformClosing never blocks closing. A department pick is passed outward as
''' CboDepartementSelectionChanged.
''' </summary>
Public Class CtrlAdresseSimple
    Implements IContainable

    Public Event CboDepartementSelectionChanged As EventHandler
    ''---------------------------------------------------------
    ''  Membres privés hors propriétés
    ''---------------------------------------------------------

    Private m_CurrentAdresse As CoreStd.Adresse
    Private m_AppContext As CoreStd.ParametrageGeneral
    ''' <summary>
    ''' Created once with the control, so CustomEvents hands every caller the same instance and
    ''' handlers attached through it are kept.
    ''' </summary>
    Private myEvents As ContainableEvents = New ContainableEvents
    ''---------------------------------------------------------
    '' Propriétés publiques
    ''---------------------------------------------------------


    Public Property CurrentAdresse() As CoreStd.Adresse
        Get
            Return m_CurrentAdresse
        End Get
        Set(ByVal value As CoreStd.Adresse)
            Me.m_CurrentAdresse = value
        End Set
    End Property

    Public Property AppContext() As CoreStd.ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(val As CoreStd.ParametrageGeneral)
            m_AppContext = val
        End Set
    End Property

    ''' <summary>
    ''' Returns checkValues' result unchanged and copies nothing into the address; updateAdresse
    ''' does that.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        If checkValues() Then

            Return True
        Else
            Return False
        End If

    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function


    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            ' A new object is built on each read, so a caller changing it does not affect later
            ' reads.
            Dim ToReturn As New ContainableProperties
            ToReturn.Title = "Gestion Adresse "
            ToReturn.BackColor = Color.Transparent
            ToReturn.NoAcceptBouton = True
            Return ToReturn
        End Get
    End Property


    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    ''---------------------------------------------------------
    '' Méthodes publiques
    ''---------------------------------------------------------
    Public Function checkValues() As Boolean
        Dim checkResult As Boolean
        checkResult = True

        ' The result starts true and is ANDed with each check. With only the GPS check it equals
        ' CheckFormatCoordonnees. And does not short-circuit, so every added check would still
        ' run.
        checkResult = checkResult And Me.CtrlInfosGPS1.CheckFormatCoordonnees()

        Return checkResult
    End Function

    Private Sub CboDepartement1_DepartementSelected(sender As Object, e As EventArgs) Handles CboDepartement1.DepartementSelected
        ' Raised with this control as sender, so listeners see the address control rather than the
        ' inner combo.
        RaiseEvent CboDepartementSelectionChanged(Me, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' The department combo offers the "none" entry and starts on its first item. The country combo
    ''' hides that entry and starts on France, which are the same defaults ShowAdresse falls back
    ''' to.
    ''' </summary>
    Public Sub PerformLoad()
        CboDepartement1.ShowElementAucun = True
        CboDepartement1.ShowDepartements()
        CboDepartement1.SelectFirst()

        Me.CboPays1.ShowElementAucun = False
        Me.CboPays1.ShowPayss()
        Me.CboPays1.SelectFrance()

    End Sub


    Public Sub ShowAdresse()

        ' The exception is thrown here on purpose with a message, so CurrentAdresse must be
        ' assigned before ShowAdresse is called.
        If m_CurrentAdresse Is Nothing Then
            Throw New System.NullReferenceException("Aucun Message assigné au control")

        End If

        txtIdAdresse.Text = CStr(m_CurrentAdresse.IdAdresse)
        txtNumero.Text = m_CurrentAdresse.Numero
        txtRue.Text = m_CurrentAdresse.AdresseLigne1

        txtCP.Text = m_CurrentAdresse.CodePostal
        txtVille.Text = m_CurrentAdresse.Ville
        ' A department id of 0 or less puts the department combo back on its first item.
        ' A country id of 0 or less puts the country combo back on France, as PerformLoad does.
        If m_CurrentAdresse.IdDepartement > 0 Then
            CboDepartement1.SelectDepartementById(m_CurrentAdresse.IdDepartement)
        Else
            CboDepartement1.SelectFirst()
        End If
        If m_CurrentAdresse.IdPays > 0 Then
            CboPays1.SelectPaysById(m_CurrentAdresse.IdPays)
        Else
            CboPays1.SelectFrance()
        End If
        ' A missing coordinate empties its text box.
        If m_CurrentAdresse.GPS_Coordonnees.Latitude IsNot Nothing Then
            Me.CtrlInfosGPS1.TxtLatitude.Text = m_CurrentAdresse.GPS_Coordonnees.Latitude
        Else
            Me.CtrlInfosGPS1.TxtLatitude.Text = ""
        End If
        If m_CurrentAdresse.GPS_Coordonnees.Longitude IsNot Nothing Then
            Me.CtrlInfosGPS1.txtLongitude.Text = m_CurrentAdresse.GPS_Coordonnees.Longitude
        Else
            Me.CtrlInfosGPS1.txtLongitude.Text = ""
        End If

    End Sub


    Public Sub updateAdresse()
        ' With no address assigned, a new one with IdAdresse 0 is stored in the property. The
        ' later writes through m_CurrentAdresse then reach that same object.
        If Me.CurrentAdresse Is Nothing Then
            CurrentAdresse = New CoreStd.Adresse
            CurrentAdresse.IdAdresse = 0
        End If

        ' The id always comes from the hidden box, which ShowAdresse fills. An empty box
        ' resets IdAdresse to 0, and non-numeric text makes CInt throw.
        If txtIdAdresse.Text <> "" Then
            CurrentAdresse.IdAdresse = CInt(txtIdAdresse.Text)
        Else
            CurrentAdresse.IdAdresse = 0
        End If

        m_CurrentAdresse.Numero = txtNumero.Text
        m_CurrentAdresse.AdresseLigne1 = txtRue.Text

        m_CurrentAdresse.CodePostal = txtCP.Text
        m_CurrentAdresse.Ville = txtVille.Text

        ' When no country is selected, France is stored, which matches ShowAdresse's fallback for
        ' an id of 0 or less.
        If Me.CboPays1.SelectedPays IsNot Nothing Then
            m_CurrentAdresse.IdPays = Me.CboPays1.SelectedPays.IdPays
        Else
            m_CurrentAdresse.IdPays = PaysEnum.France
        End If

        ' When no department is selected, IdDepartement keeps its previous value. A new address is
        ' not given a default here, unlike the country.
        If Me.CboDepartement1.SelectedDepartement IsNot Nothing Then
            m_CurrentAdresse.IdDepartement = Me.CboDepartement1.SelectedDepartement.IdDepartement
        End If

        ' The coordinates are stored as the GPS control returns them, with no format check. Run
        ' checkValues first if only valid values should be saved.
        m_CurrentAdresse.GPS_Coordonnees.Longitude = CtrlInfosGPS1.GetLongitude()
        m_CurrentAdresse.GPS_Coordonnees.Latitude = CtrlInfosGPS1.GetLatitude()


    End Sub


End Class
