' A user control that edits one address: it shows the department and GPS coordinates of an Adresse
' and writes the edits back. PerformLoad fills the department combo, then ShowAdresse copies
' CurrentAdresse into the controls and throws if none is assigned. updateAdresse reads the
' controls back into CurrentAdresse, creating one when it is missing. Through IContainable,
' PerformOK accepts only when the coordinate format check passes, and a department picked in the
' inner combo is relayed to the host as CboDepartementSelectionChanged.
Imports galrarix.soltetia.CoreStd

Public Class CtrlAdresseComplete
    Implements IContainable


    ''' <summary>
    ''' Raised with this control as sender each time the inner combo reports DepartementSelected, so
    ''' a host can react without reaching into the child control.
    ''' </summary>
    Public Event CboDepartementSelectionChanged As EventHandler

    Private m_CurrentAdresse As Adresse
    Private m_AppContext As ParametrageGeneral
    ''' <summary>
    ''' The same instance is returned on every read of CustomEvents, so handlers a host attaches to
    ''' it persist.
    ''' </summary>
    Private myEvents As New ContainableEvents()

    Public Property CurrentAdresse As Adresse
        Get
            Return m_CurrentAdresse
        End Get
        Set(ByVal value As Adresse)
            m_CurrentAdresse = value
        End Set
    End Property

    Public Property AppContext() As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal value As ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property

    ''' <summary>
    ''' Validation is delegated entirely to checkValues.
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

    ''' <summary>
    ''' A new object is built on each read, so changes a caller makes to the returned properties are
    ''' not kept.
    ''' </summary>
    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Dim myProp As New ContainableProperties
            myProp.Title = "Gestion Adresse "
            myProp.BackColor = Color.Transparent
            myProp.NoAcceptBouton = True
            Return myProp
        End Get
    End Property

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property


    ''' <summary>
    ''' Starts at True and ANDs in each check, so a new check is one more And line; today only the
    ''' coordinate format is tested.
    ''' </summary>
    Public Function checkValues() As Boolean
        Dim myBool As Boolean = True

        myBool = myBool And CtrlInfosGPS1.CheckFormatCoordonnees
        Return myBool
    End Function


    Private Sub CboDepartement1_DepartementSelected(sender As Object, e As EventArgs) Handles CboDepartement1.DepartementSelected
        RaiseEvent CboDepartementSelectionChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Run before ShowAdresse, which selects departments by id and so needs the combo already
    ''' filled.
    ''' </summary>
    Public Sub PerformLoad()
        CboDepartement1.ShowElementAucun = False
        CboDepartement1.ShowDepartements()
        CboDepartement1.SelectFirst()
    End Sub


    Public Sub ShowAdresse()
        If m_CurrentAdresse Is Nothing Then
            ' Thrown explicitly, so calling ShowAdresse before assigning CurrentAdresse fails here
            ' with this message.
            Throw New NullReferenceException("Aucun Message assigné au control")
        End If

        ' The id is shown as text, for example 42 becomes "42"; updateAdresse parses it back with
        ' CInt.
        Me.txtIdAdresse.Text = CStr(m_CurrentAdresse.IdAdresse)

        ' An id of 0 or less puts the combo back on its first item, as PerformLoad does.
        If m_CurrentAdresse.IdDepartement > 0 Then
            CboDepartement1.SelectDepartementById(m_CurrentAdresse.IdDepartement)
        Else
            CboDepartement1.SelectFirst()
        End If

        ' A Nothing coordinate empties its text box.
        If m_CurrentAdresse.GPS_Coordonnees.Latitude IsNot Nothing Then
            CtrlInfosGPS1.TxtLatitude.Text = m_CurrentAdresse.GPS_Coordonnees.Latitude
        Else
            CtrlInfosGPS1.TxtLatitude.Text = ""
        End If

        If m_CurrentAdresse.GPS_Coordonnees.Longitude IsNot Nothing Then
            CtrlInfosGPS1.txtLongitude.Text = m_CurrentAdresse.GPS_Coordonnees.Longitude
        Else
            CtrlInfosGPS1.txtLongitude.Text = ""
        End If
    End Sub

    Public Sub updateAdresse()
        If Me.CurrentAdresse Is Nothing Then
            Me.CurrentAdresse = New Adresse
            Me.CurrentAdresse.IdAdresse = 0
        End If

        ' Empty text maps to 0, while text that is not a number makes CInt throw.
        If Me.txtIdAdresse.Text <> "" Then
            Me.CurrentAdresse.IdAdresse = CInt(txtIdAdresse.Text)
        Else
            Me.CurrentAdresse.IdAdresse = 0
        End If

        ' With nothing selected, IdDepartement keeps whatever value the address already had.
        If CboDepartement1.SelectedDepartement IsNot Nothing Then
            m_CurrentAdresse.IdDepartement = CboDepartement1.SelectedDepartement.IdDepartement
        End If

        ' Both coordinates are overwritten on every update with whatever the GPS control returns.
        m_CurrentAdresse.GPS_Coordonnees.Longitude = CtrlInfosGPS1.GetLongitude()
        m_CurrentAdresse.GPS_Coordonnees.Latitude = CtrlInfosGPS1.GetLatitude()
    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click
    End Sub

    Private Sub lblVille_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub txtVille_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub txtCP_TextChanged(sender As Object, e As EventArgs) Handles txtCP.TextChanged

    End Sub

    Private Sub txtNumero_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub txtRue_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub txtIdAdresse_TextChanged(sender As Object, e As EventArgs) Handles txtIdAdresse.TextChanged

    End Sub

    Private Sub lblIdAdresse_Click(sender As Object, e As EventArgs) Handles lblIdAdresse.Click

    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub

    Private Sub lblRue_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' A country selection is not copied into CurrentAdresse; only the department is stored.
    ''' </summary>
    Private Sub CboPays1_PaysSelected(sender As Object, e As EventArgs) Handles CboPays1.PaysSelected

    End Sub

    Private Sub Label3_Click(sender As Object, e As EventArgs) Handles Label3.Click

    End Sub
End Class
