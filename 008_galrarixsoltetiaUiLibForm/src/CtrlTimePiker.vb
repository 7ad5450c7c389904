' Provides time entry on the same pair of pickers, reading and writing one Date through
' SetDateTime and GetDateTime. InitialiseFormat applies the properties set before loading and
' seeds both pickers from the stored Date. The Load handler runs it.
Imports System.Resources

''' <summary>
''' Same logic as CtrlDateTimePiker without GetNullableDateTime, except that positive widths are
''' applied to the pickers. The designer hides DTP_Date and Label1, and InitialiseFormat never
''' sets Visible to True, so only the time shows whatever the mode flags say.
''' </summary>
Public Class CtrlTimePiker

    Dim m_DefaultDateFormat As String = " dd / MM / yyyy "
    Dim m_DefaultHeureFormat As String = " HH : mm "
    Dim m_DefautLargeurDate As Integer = 110
    Dim m_DefautLargeurTime As Integer = 70

    Public Event DTP_DateChanged As EventHandler
    Public Event DTP_TimeChanged As EventHandler


    Private Sub DTP_Date_ValueChanged(sender As Object, e As EventArgs) Handles DTP_Date.ValueChanged
        RaiseEvent DTP_DateChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub DTP_Time_ValueChanged(sender As Object, e As EventArgs) Handles DTP_Time.ValueChanged
        RaiseEvent DTP_TimeChanged(Me, EventArgs.Empty)
    End Sub

    Public Property TypeFormatDate() As String

    Public Property TypeFormatTime() As String

    Public Property DTP_TimeWidth() As Integer = 0

    Public Property DTP_DateWidth() As Integer = 0

    Public Property ShowUpDownDate() As Boolean = False

    Public Property ShowUpDownTime() As Boolean = True

    Public Property ModeHeureSeul() As Boolean = False

    Public Property ModeDateSeule() As Boolean = False

    Public Sub InitialiseFormat()

        ' Now is used only when no value was stored by SetDateTime before loading.
        If m_DateTravail = Nothing Then
            m_DateTravail = Date.Now()
        End If


        ' Only Nothing keeps the built-in pattern, and any other string replaces it.
        If Not (TypeFormatDate Is Nothing) Then
            m_DefaultDateFormat = TypeFormatDate
        End If

        If Not (TypeFormatTime Is Nothing) Then
            m_DefaultHeureFormat = TypeFormatTime
        End If

        ' A width of zero or less keeps the picker's current width. A positive value such as 90
        ' sets DTP_Date.Width to 90.
        If DTP_DateWidth > 0 Then
            m_DefautLargeurDate = DTP_DateWidth
            DTP_Date.Width = m_DefautLargeurDate
        End If

        If DTP_TimeWidth > 0 Then
            m_DefautLargeurTime = DTP_TimeWidth
            DTP_Time.Width = m_DefautLargeurTime
        End If


        DTP_Date.ShowUpDown = ShowUpDownDate
        DTP_Date.CustomFormat = m_DefaultDateFormat
        DTP_Date.Format = DateTimePickerFormat.Custom
        ' DTP_Date still receives the stored day, which GetDateTime later uses for the date part.
        DTP_Date.Value = m_DateTravail


        DTP_Time.ShowUpDown = ShowUpDownTime
        DTP_Time.CustomFormat = m_DefaultHeureFormat
        DTP_Time.Format = DateTimePickerFormat.Custom
        DTP_Time.Value = m_DateTravail

        If ModeHeureSeul Then

            DTP_Date.Visible = False
            Label1.Visible = False
            DTP_Date.ShowUpDown = False

        End If

        If ModeDateSeule Then

            DTP_Time.Visible = False
            Label1.Visible = False
            DTP_Time.ShowUpDown = False

        End If

    End Sub

    Private m_DateTravail As Date

    Public Function GetDateTime() As Date

        ' The day comes from DTP_Date even when only the time is shown. So a time of 08:15:40
        ' yields 08:15:00 on whatever day DTP_Date holds.
        m_DateTravail = New Date(Me.DTP_Date.Value.Year, Me.DTP_Date.Value.Month, Me.DTP_Date.Value.Day,
                                 Me.DTP_Time.Value.Hour, Me.DTP_Time.Value.Minute, 0)

        Return m_DateTravail

    End Function

    Public Sub SetDateTime(_dateTime As DateTime)

        ' Passing the default Date does nothing, so this method cannot reset the pickers.
        If Not _dateTime = Nothing Then

            m_DateTravail = _dateTime

            Me.DTP_Time.Value = m_DateTravail
            Me.DTP_Date.Value = m_DateTravail

        End If

    End Sub

    ''' <summary>
    ''' Runs on this control's own Load, so properties changed afterwards need another
    ''' InitialiseFormat call.
    ''' </summary>
    Private Sub CtrlDateTimePiker_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFormat()
    End Sub

End Class
