Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.Printing
Imports galrarix.soltetia.UiLibForm

''' <summary>
''' Printing manager of the File menu: the user picks a listing and a period, OK fills the report
''' through RapportHelper and shows it in FrmRapportContainer.
''' </summary>
Public Class CtrlEditManagerWpf
    Implements IContainable

    ''' <summary>
    ''' Stays Nothing until the host sets AppContext; PerformOK passes it to RapportHelper, and the
    ''' location listing also receives it as an argument.
    ''' </summary>
    Private m_AppContext As ParametrageGeneral
    Private myEvents As New ContainableEvents

    Public Property AppContext As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal value As ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Lists the listings RapportHelper can fill; the period defaults to the current month.
    ''' </summary>
    Public Sub PerformLoad()
        Dim lst As New List(Of EditionType)
        ' These four types match the four Case branches in PerformOK. A type added here without
        ' its own branch is shown without being filled, because the Select Case has no default.
        For Each _type As EditionTypeEnum In New EditionTypeEnum() {EditionTypeEnum.ListeDesLocations, EditionTypeEnum.ListeDesLivraisons,
                                                                     EditionTypeEnum.StatFrequenceLocation, EditionTypeEnum.ListeEmplacementItem}
            ' The enum's integer is stored in id so that PerformOK can cast it back with CType.
            lst.Add(New EditionType With {.id = CInt(_type), .Libelle = EditionTypeEnumTools.GetLibelle(_type)})
        Next
        CboEdition.ItemsSource = lst
        ' Index 0 is ListeDesLocations, so a listing is already chosen when the control opens.
        CboEdition.SelectedIndex = 0
        DTP_PeriodeDebut.SelectedDate = New Date(Date.Now.Year, Date.Now.Month, 1)
        ' The start of the next month minus one second covers the whole last day. For March the
        ' period runs from 1 March 00:00:00 to 31 March 23:59:59.
        DTP_PeriodeFin.SelectedDate = New Date(Date.Now.Year, Date.Now.Month, 1).AddMonths(1).AddSeconds(-1)
    End Sub

    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Dim p As New ContainableProperties
            p.Title = "Editions ..."
            p.AcceptButtonText = "Imprimer"
            Return p
        End Get
    End Property

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        ' Closing is never refused, so the host can always close the window.
        Return True
    End Function

    ''' <summary>
    ''' Fills and shows the chosen listing; the window stays open for another one.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Dim _edition As EditionType = TryCast(CboEdition.SelectedItem, EditionType)
        ' The date pickers can be cleared, so both must hold a value before .Value is read below.
        ' Returning False keeps the window open for a correction.
        If _edition Is Nothing OrElse Not DTP_PeriodeDebut.SelectedDate.HasValue OrElse Not DTP_PeriodeFin.SelectedDate.HasValue Then
            MessageBox.Show("Choisissez une édition et une période")
            Return False
        End If
        Try
            Dim rdata As New RapportData
            rdata.TypeRapport = CType(_edition.id, EditionTypeEnum)
            rdata.Titre = _edition.Libelle
            rdata.DateDocument = Date.Now
            rdata.PeriodeDebutRapport = DTP_PeriodeDebut.SelectedDate.Value
            rdata.PeriodeFinRapport = DTP_PeriodeFin.SelectedDate.Value
            Dim helper As New RapportHelper
            helper.AppContext = m_AppContext
            Select Case rdata.TypeRapport
                Case EditionTypeEnum.ListeDesLocations
                    helper.CompleteInfosRapport_ListeLocation(rdata)
                Case EditionTypeEnum.ListeDesLivraisons
                    helper.CompleteInfosRapport_ListeLivraison(rdata)
                Case EditionTypeEnum.StatFrequenceLocation
                    helper.CompleteInfosRapport_StatFrequenceLocationMateriel(rdata)
                Case EditionTypeEnum.ListeEmplacementItem
                    ' Unlike the other three fill methods, this one also takes the context and the
                    ' end of the period as arguments.
                    helper.CompleteInfosRapport_ListeEmplacementItem(rdata, m_AppContext, rdata.PeriodeFinRapport)
            End Select
            Dim frmRapport As New FrmRapportContainer
            frmRapport.Text = rdata.Titre
            frmRapport.StartPosition = FormStartPosition.CenterScreen
            ' Any exception from filling or displaying the report is caught below. It is shown as
            ' a message, and the window stays in place.
            frmRapport.AfficheRapport(rdata)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        ' False is returned after both a success and an error message.
        Return False
    End Function

End Class
