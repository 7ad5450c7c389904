' Hosts one SuiviSoft record for a container that drives it through the IContainable members. The
' container reads its title and flags from Properties and subscribes through CustomEvents. OK and
' closing are always accepted.
Imports galrarix.soltetia.CoreStd


Public Class CtrlSuiviSoft

    Implements IContainable


    ''' <summary>
    ''' A single instance is returned by CustomEvents on every read, so handlers the container
    ''' attaches stay attached.
    ''' </summary>
    Private myEvents As New ContainableEvents
    Private m_CurrentSuiviSoft As SuiviSoft

    Public Property CurrentSuiviSoft As SuiviSoft
        Get
            Return m_CurrentSuiviSoft
        End Get
        Set(value As SuiviSoft)
            m_CurrentSuiviSoft = value
        End Set
    End Property

	Public Function PerformOK() As Boolean Implements IContainable.PerformOK
		' The result mirrors checkValues, which returns True, so OK always succeeds.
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
            ' A new object is built on each read, so changes made to a returned instance are not
            ' kept.
            Dim prop As New ContainableProperties
            prop.Title = "Suivi logiciel "
            prop.BackColor = Color.Transparent
            prop.NoAcceptBouton = True
            Return prop
        End Get

    End Property

	Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
		Get
			Return myEvents
		End Get
	End Property

	Public Function checkValues() As Boolean
        Return True
    End Function


    Public Sub PerformLoad()

    End Sub



    Private Sub CtrlControl_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load


	End Sub

	Public Sub ShowSuiviSoft()
		' Requires CurrentSuiviSoft to be set first; otherwise it throws.
		If m_CurrentSuiviSoft Is Nothing Then
			Throw New NullReferenceException("Aucun Suivi assigné au control")
        End If
    End Sub

    Public Sub updateSuiviSoft()
        ' Only when no record is assigned is a new one created with Id 0; an existing record is
        ' left as it is.
        If m_CurrentSuiviSoft Is Nothing Then
			m_CurrentSuiviSoft = New SuiviSoft
			m_CurrentSuiviSoft.Id = 0
        End If

    End Sub

End Class
