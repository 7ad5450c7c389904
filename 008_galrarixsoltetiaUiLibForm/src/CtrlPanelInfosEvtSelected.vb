Imports galrarix.soltetia.CoreStd

Public Class CtrlPanelInfosEvtSelected


    Dim evt As Evenement

    Public Event ctrlInfosEvtClicked As EventHandler

    ''' <summary>
    ''' Defaults to 0 and is not checked here; set it before showing or summarising.
    ''' </summary>
    Public Property IdEventSelectedInPlanning As Integer


    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

        Me.InitialiseInterface()
    End Sub


    Private Sub InitialiseInterface()


    End Sub

    Public Sub ResetInfos()


    End Sub

    ''' <summary>
    ''' Privee car l'olut serrait de reseter lors de la selection de l'event
    '''     car si l'on clique sur le lieu précédent de la selection de lieu
    '''     l'utilisateur n'a pas l'info et on veut stocker ce lieu précédent
    '''     pour lui reproposer dans la page de selection de lieu
    ''' </summary>
    Private Sub ResetInfosLocPrecedente()


    End Sub
    Public Sub SowInfosEvenementSelected()


        ' The grid call takes no id, so the id is copied first; otherwise the grid would use the
        ' previous one, or 0 as set in the designer.
        Me.CtrlInfoEvtSelectedGrid1.IdEventSelectedInPlanning = Me.IdEventSelectedInPlanning

        Me.CtrlInfoEvtSelectedGrid1.ShowInfosEvtSelected()


    End Sub

    Public Function GetResumeInfosEvenementSelected() As String


        ' Same copy as for display, so the summary follows the current event even if display was
        ' never called.
        Me.CtrlInfoEvtSelectedGrid1.IdEventSelectedInPlanning = Me.IdEventSelectedInPlanning

        Return Me.CtrlInfoEvtSelectedGrid1.GetResumeInfosEvtSelected

    End Function


    Private Sub chercheTypeEvenement()


    End Sub

    Private Sub ChercheInfosLocation(_tmpLocation As Location)


    End Sub


    Private Sub ChercheInfosLivraison(_tmpLivraison As Livraison)


    End Sub

    Private Sub CtrlPanelInfosEvtSelected_Load(sender As Object, e As EventArgs) Handles MyBase.Load


    End Sub

    Private Sub GroupBoxContainerInfos_MouseClick(sender As Object, e As MouseEventArgs)

        RaiseEvent ctrlInfosEvtClicked(Me, EventArgs.Empty)

    End Sub

    ''' <summary>
    ''' Only clicks on the panel's own margin reach here, since the grid covers the rest.
    ''' </summary>
    Private Sub CtrlPanelInfosEvtSelected_MouseClick(sender As Object, e As MouseEventArgs) Handles Me.MouseClick

        RaiseEvent ctrlInfosEvtClicked(Me, EventArgs.Empty)

    End Sub

    Private Sub CtrlInfoEvtSelectedGrid1_RowHeightGridEvtSelectectChanged(sender As Object, e As DataGridViewRowPostPaintEventArgs) Handles CtrlInfoEvtSelectedGrid1.RowHeightGridEvtSelectectChanged


    End Sub
End Class
