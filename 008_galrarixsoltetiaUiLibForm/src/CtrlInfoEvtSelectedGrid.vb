Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
''' <summary>
''' Grille des informations de l'évènement sélectionné dans le planning (type et dates, libellé,
''' client, livraison rattachée), une rubrique par ligne.
''' </summary>
Public Class CtrlInfoEvtSelectedGrid
    ''' <summary>
    ''' The four services are created once in the constructor and used on every lookup.
    ''' </summary>
    Private svcEvt As IServiceEvenement
    Private svcClient As IServiceClient
    Private svcLienEvt As IServiceLienEvenement
    Private svcLivraison As IserviceLivraison

    ''' <summary>
    ''' Relays the grid's RowPostPaint, so the host can react to row sizes after each row is
    ''' painted.
    ''' </summary>
    Public Event RowHeightGridEvtSelectectChanged(ByVal sender As Object, ByVal e As DataGridViewRowPostPaintEventArgs)

    ''' <summary>
    ''' Set it before ShowInfosEvtSelected or GetResumeInfosEvtSelected; 0 shows nothing.
    ''' </summary>
    Public Property IdEventSelectedInPlanning As Integer

    ''' <summary>
    ''' The delivery linked to the last rental shown, Nothing when it has none.
    ''' </summary>
    Public Property CurrentLivraison As Livraison

    ''' <summary>
    ''' The rows (rubrique, information) of the last event looked up.
    ''' </summary>
    Public Property ListCurrentInfosEvtSelected As List(Of KeyValuePair(Of String, String))

    Public Sub New()
        InitializeComponent()
        svcEvt = ServiceFactory.CreateServiceEvenement
        svcClient = ServiceFactory.CreateServiceClient
        svcLienEvt = ServiceFactory.CreateServiceLienEvenement
        svcLivraison = ServiceFactory.CreateServiceLivraison
    End Sub

    Private Sub ChercheInfosEvtSelected()
        ' Both results are reset first, so an id of 0 or an unknown event leaves an empty list and
        ' no delivery instead of the previous event's values.
        ListCurrentInfosEvtSelected = New List(Of KeyValuePair(Of String, String))
        CurrentLivraison = Nothing
        If IdEventSelectedInPlanning <= 0 Then Return

        Dim evt As Evenement = svcEvt.GetEvenementByIdEvt(IdEventSelectedInPlanning)
        If evt Is Nothing Then Return
        ' First row: the event type's label, with "du … au …" built from both dates as dd/MM/yyyy
        ' HH:mm.
        ListCurrentInfosEvtSelected.Add(New KeyValuePair(Of String, String)(EvenementTypeEnumTools.GetLibelle(CType(evt.IdTypeEvenement, EvenementTypeEnum)), "du " & evt.DateDebut.ToString("dd/MM/yyyy HH:mm") & " au " & evt.DateFin.ToString("dd/MM/yyyy HH:mm")))
        ListCurrentInfosEvtSelected.Add(New KeyValuePair(Of String, String)("Libellé", evt.Libelle))
        ' The client row appears only when the event has a client id above 0 and the service finds
        ' that client.
        If evt.IdClientAFacturer > 0 Then
            Dim clt As Client = svcClient.GetClientById(evt.IdClientAFacturer)
            If clt IsNot Nothing Then ListCurrentInfosEvtSelected.Add(New KeyValuePair(Of String, String)("Client", clt.Libelle))
        End If
        ' Only rentals look up a delivery; other types leave CurrentLivraison Nothing.
        If evt.IdTypeEvenement = EvenementTypeEnum.Location Then
            Dim lstLienEvt = svcLienEvt.GetListLienEvenementByIdParent(IdEventSelectedInPlanning)
            If lstLienEvt IsNot Nothing AndAlso lstLienEvt.Count > 0 Then
                ' Only the first linked child event is used to find the delivery.
                CurrentLivraison = svcLivraison.GetLivraisonByIdEvt(lstLienEvt(0).EvtEnfant)
            End If
            If CurrentLivraison IsNot Nothing Then
                ListCurrentInfosEvtSelected.Add(New KeyValuePair(Of String, String)("Livraison", CurrentLivraison.DateDebut.ToString("dd/MM/yyyy HH:mm") & " - " & CurrentLivraison.AdresseLivraison & " " & CurrentLivraison.CPLivraison & " " & CurrentLivraison.VilleLivraison))
            End If
        End If
    End Sub

    Public Sub ShowInfosEvtSelected()
        ' Each call queries the services again instead of reusing the last list.
        ChercheInfosEvtSelected()
        DataGridView1.Rows.Clear()
        For Each ligne In ListCurrentInfosEvtSelected
            DataGridView1.Rows.Add(ligne.Key, ligne.Value)
        Next
    End Sub

    ''' <summary>
    ''' The same rows as the grid, one "rubrique : information" a line.
    ''' </summary>
    Public Function GetResumeInfosEvtSelected() As String
        ' Runs the same lookup as the grid, so the text and the grid always show the same rows.
        ChercheInfosEvtSelected()
        Dim sb As New System.Text.StringBuilder
        For Each ligne In ListCurrentInfosEvtSelected
            sb.AppendLine(ligne.Key & " : " & ligne.Value)
        Next
        Return sb.ToString
    End Function

    Private Sub DataGridView1_RowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs) Handles DataGridView1.RowPostPaint
        RaiseEvent RowHeightGridEvtSelectectChanged(Me, e)
    End Sub
End Class
