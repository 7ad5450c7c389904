Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Class CtrlCalendarWPF

    ''' <summary>
    ''' evenement de controle WPF devant remonter a winform
    ''' </summary>
    Public Event CalendarDateChanged As EventHandler

    ''' <summary>
    ''' mode de fonctionnement du tableau de bord du planning
    ''' 1 => planning des journees ou des semaines pour 1 seul client ou 1 seule prestation ou 1 seule ressource
    ''' 3 => planning pour plusieurs ressources sur la journee
    ''' </summary>
    Dim m_ModeAffichagePlanning As Short = ModeAffichagePlanningEnum.MensuelMulti
    Public Property ModeAffichagePlanning As Short
        Get
            Return m_ModeAffichagePlanning
        End Get
        Set(value As Short)
            m_ModeAffichagePlanning = value
            ' Modes 1 and 3 keep the calendar in year view; every other value uses month view.
            If m_ModeAffichagePlanning = ModeAffichagePlanningEnum.Mensuel OrElse m_ModeAffichagePlanning = ModeAffichagePlanningEnum.MensuelMulti Then
                Cal1.DisplayMode = CalendarMode.Year
            Else
                Cal1.DisplayMode = CalendarMode.Month
            End If
        End Set
    End Property


    ''' <summary>
    ''' date selectionnee par le composant wpf
    ''' </summary>
    Dim m_DateSelected As DateTime
    Public Property DateSelected As DateTime
        Get
            Return m_DateSelected
        End Get
        Set(value As DateTime)
            m_DateSelected = value
        End Set
    End Property

    ''' <summary>
    ''' liste des dates traitées pour selection multiples comme la liste des semaines dans le mois
    ''' </summary>
    Dim m_LstDateSelected As List(Of DateTime)
    Public Property LstDateSelected As List(Of DateTime)
        Get
            Return m_LstDateSelected
        End Get
        Set(value As List(Of DateTime))
            m_LstDateSelected = value
        End Set
    End Property

    Private Sub Cal1_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles Cal1.MouseDoubleClick

        ' In year view the chosen month comes from DisplayDate; SelectedDate is only read in month
        ' view.
        If ModeAffichagePlanning = ModeAffichagePlanningEnum.Mensuel OrElse ModeAffichagePlanning = ModeAffichagePlanningEnum.MensuelMulti Then

            ' Double-clicking the date already stored raises no event; only the date part of the
            ' stored value is compared.
            If m_DateSelected.Date = Cal1.DisplayDate Then Exit Sub
            m_DateSelected = Cal1.DisplayDate

        Else

            ' No event is raised until a day is selected.
            If Cal1.SelectedDate.HasValue = False Then Exit Sub
            m_DateSelected = Cal1.SelectedDate.Value

        End If

        RaiseEvent CalendarDateChanged(Me, EventArgs.Empty)

    End Sub

    ''' <summary>
    ''' Forces the view back after every change so the user cannot leave the view chosen by
    ''' ModeAffichagePlanning.
    ''' </summary>
    Private Sub Cal1_DisplayModeChanged(sender As Object, e As CalendarModeChangedEventArgs) Handles Cal1.DisplayModeChanged

        ' si planning multi resource ( avec fond d'agenda )
        If m_ModeAffichagePlanning = ModeAffichagePlanningEnum.Mensuel OrElse m_ModeAffichagePlanning = ModeAffichagePlanningEnum.MensuelMulti Then
            ' On oblige l'affichage en mode ANNEE - 07/08/2015
            Cal1.DisplayMode = CalendarMode.Year
        Else
            ' si planning multi mois
            Cal1.DisplayMode = CalendarMode.Month
        End If

    End Sub

    Private Sub Cal1_PreviewMouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs) Handles Cal1.PreviewMouseLeftButtonDown
        '
        '  Le Deplacement du planning doit obtenir une copie exacte du calendrier affiche
        '  Il faut faire le parallele avec l'affichage du planning en 3 colonnes   ( annee pour le calendrier )
        '

    End Sub

    ''' <summary>
    ''' definit le curseur de la souris
    ''' </summary>
    Private Sub Cal1_MouseEnter(sender As Object, e As MouseEventArgs) Handles Cal1.MouseEnter
        Me.Cal1.Cursor = Cursors.Hand
    End Sub

    Private Sub Cal1_MouseLeave(sender As Object, e As MouseEventArgs) Handles Cal1.MouseLeave
        ' Returns to the Cross cursor set in the XAML.
        Me.Cal1.Cursor = Cursors.Cross
    End Sub

    Public Function GetDateMSCalendrier() As DateTime
        Return m_DateSelected
    End Function

    Public Function GetListDateMSCalendrier() As List(Of DateTime)
        Dim lstDates As New List(Of DateTime)
        ' LstDateSelected must be set before this call; the caller gets a copy, so changing it
        ' does not touch the stored list.
        For Each dt As DateTime In m_LstDateSelected
            lstDates.Add(dt)
        Next
        Return lstDates
    End Function

    Public Sub SetDateMSCalendrier(_date As DateTime)
        ' Only the stored value changes; the calendar display does not move and no event is
        ' raised.
        m_DateSelected = _date
    End Sub

End Class
