''' <summary>
''' The screen side of EvenementHelper: the steps of a rental update that ask the user (the
''' delivery of a rental) and the update of the rentals linked under one contract.
''' </summary>
Public Class EvenementHelperUI

    Private m_helperEvt As New EvenementHelper
    Private svcLocation As IserviceLocation
    Private svcLivraison As IserviceLivraison
    Private svcLienItemAccessoireEvt As IServiceLienItemAccessoireEvent

    Private m_AppContext As ParametrageGeneral
    Public Property AppContext As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As ParametrageGeneral)
            m_AppContext = value
            m_helperEvt.AppContext = value
        End Set
    End Property

    Public Sub New()
        svcLocation = ServiceFactory.CreateServiceLocation()
        svcLivraison = ServiceFactory.CreateServiceLivraison()
        svcLienItemAccessoireEvt = ServiceFactory.CreateServiceLienItemAccessoireEvent()
    End Sub

    ''' <summary>
    ''' When the location already had a delivery (_IdLivraisonBeforUpdate > 0), the delivery editor
    ''' opens without asking if its site differs from the location's, else after the user agrees.
    ''' Without a delivery, the user is offered a new one, prefilled with the location's dates,
    ''' client, site and item links. The delivery is saved only when its dialog closes with OK.
    ''' </summary>
    Public Sub AddOrUpdateLivraisonFromLocation(ByVal _IdLivraisonBeforUpdate As Integer, ByVal _tmpLocation As Location)

        Dim ctrlProgress As CtrlProgressBarSimple = New CtrlProgressBarSimple()
        ctrlProgress.ProgressBar1.Value = 0
        ctrlProgress.ProgressBar1.Maximum = 10
        ctrlProgress.TitreProgressBar = "Recherche des informations, merci de patienter..."
        ctrlProgress.Label1.Text = ""
        ctrlProgress.Label1.Visible = False
        ctrlProgress.AfficheUniquementBoutonFermer = True
        Dim tmpContainer As FrmContainer = New FrmContainer(ctrlProgress)
        tmpContainer.StartPosition = FormStartPosition.CenterScreen
        tmpContainer.FormBorderStyle = FormBorderStyle.FixedDialog
        Dim ctrlLivraison As CtrlLivraison = New CtrlLivraison()

        ctrlLivraison.AppContext = m_AppContext
        If _IdLivraisonBeforUpdate > 0 Then
            Dim tmpLivraison As Livraison = svcLivraison.GetLivraisonByIdEvt(_IdLivraisonBeforUpdate)

            Dim result As DialogResult

            If tmpLivraison.IdChantier <> _tmpLocation.IdChantier Then
                result = DialogResult.Yes
            Else
                result = MessageBox.Show("Voulez-vous également modifier la livraison de cette location ? ", "Plannification livraison", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            End If

            If result = DialogResult.Yes Then
                tmpContainer.Show()
                ctrlProgress.ProgressBar1.Value = 4
                ctrlLivraison.CurrentLivraison = tmpLivraison
                ctrlProgress.ProgressBar1.Value = 6
                ctrlLivraison.ParentIsLocation = True
                ctrlLivraison.IdChantierDeImagePlanning = _tmpLocation.IdChantier
                ctrlLivraison.ListLienItemAccessoireDeLALoc = svcLienItemAccessoireEvt.GetLienItemAccessoireEventListByIdEvent(_tmpLocation.IdEvenement)
                ctrlProgress.ProgressBar1.Value = 8
                ctrlLivraison.PerformLoad()
                ctrlProgress.ProgressBar1.Value = 9
                ctrlLivraison.ShowLivraison()
                ctrlProgress.ProgressBar1.Value = 10
                tmpContainer.Hide()
                Dim LivraisonContainer As FrmContainer = New FrmContainer(ctrlLivraison)
                If LivraisonContainer.ShowDialog() = DialogResult.OK Then
                    ctrlLivraison.updateLivraison()
                    m_helperEvt.UpdateLivraison(ctrlLivraison.CurrentLivraison, ctrlLivraison.CurrentTarification, ctrlLivraison._IdTarificationBeforUpdate, ctrlLivraison._lstLienItemAccessoireEvtALivrerBeforUpdate, ctrlLivraison.CurrentAlarme, ctrlLivraison._IdAlarmeBeforUpdate)
                End If
            End If
        Else
            Dim result As DialogResult = MessageBox.Show("Voulez vous planifier une livraison pour cette location ? ", "Planification livraison", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)

            If result = DialogResult.Yes Then
                tmpContainer.Show()
                ctrlProgress.ProgressBar1.Value = 4
                ctrlLivraison.CurrentLivraison = Nothing
                ctrlLivraison.ParentIsLocation = True
                ctrlLivraison.IdChantierDeImagePlanning = _tmpLocation.IdChantier
                ctrlLivraison.TitreLivraisonViaLoc = "Livraison location n° " & _tmpLocation.IdEvenement & "  (" & _tmpLocation.Libelle & ")"
                ctrlProgress.ProgressBar1.Value = 6
                ctrlLivraison.ListLienItemAccessoireDeLALoc = svcLienItemAccessoireEvt.GetLienItemAccessoireEventListByIdEvent(_tmpLocation.IdEvenement)
                ctrlLivraison.CtrlDateTimeAller.SetDateTime(_tmpLocation.DateDebut)
                ctrlLivraison.CtrlDateTimeRetour.SetDateTime(_tmpLocation.DateFin)
                ctrlProgress.ProgressBar1.Value = 8
                ctrlLivraison.IdClientDeLaLocation = _tmpLocation.IdClientAFacturer
                ctrlProgress.ProgressBar1.Value = 9
                ctrlLivraison.PerformLoad()
                ctrlProgress.ProgressBar1.Value = 10
                tmpContainer.Hide()
                Dim LivraisonContainer As FrmContainer = New FrmContainer(ctrlLivraison)
                If LivraisonContainer.ShowDialog() = DialogResult.OK Then
                    ctrlLivraison.updateLivraison()
                    m_helperEvt.AddLivraison(ctrlLivraison.CurrentLivraison, ctrlLivraison.CurrentTarification, ctrlLivraison.CurrentAlarme, _tmpLocation)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Updates a location of a contract with linked locations. A linked location rents one item:
    ''' the lines of any other item checked in the editor become new locations of the same
    ''' contract, split by item as at creation, with the tariffs of the edited one and a clone of
    ''' its delivery. A new client reaches every location of the contract. Returns the locations of
    ''' the contract as they stand after the update.
    ''' </summary>
    Public Function UpdateLocationLiee(ByVal _masterLoc As MasterLocation, ByVal _caution As Caution, ByVal _IdCautionBeforUpdate As Integer,
                                       ByVal _tarification As Tarification, ByVal _tarification2018 As Tarification2018,
                                       ByVal _IdTarificationBeforUpdate As Integer, ByVal _IdTarification2018BeforUpdate As Integer,
                                       ByVal _lstLienItemAccessoireEvtLouerBeforUpdate As LienItemAccessoireChantierEventEtapeList,
                                       ByVal _arrhes As Arrhes, ByVal _IdArrhesBeforUpdate As Integer,
                                       ByVal _depotGarantie As DepotGarantie, ByVal _IdDepotGarantieBeforUpdate As Integer,
                                       ByVal _acompte As Acompte, ByVal _IdAcompteBeforUpdate As Integer,
                                       ByVal _IdClientBeforUpdate As Integer, ByVal _IdLivraisonBeforUpdate As Integer,
                                       ByVal _tmpLocation As Location) As LocationList
        Dim lstLoc As New LocationList
        If _tmpLocation Is Nothing OrElse _tmpLocation.IdEvenement <= 0 Then
            Return lstLoc
        End If

        'la location garde les lignes de son premier produit, les autres produits cochés iront sur de nouvelles locations liées
        Dim lstLienAutresItems As New LienItemAccessoireChantierEventEtapeList
        If _tmpLocation.LstItemAccessoireChantierLouer IsNot Nothing AndAlso _tmpLocation.LstItemAccessoireChantierLouer.Count > 0 Then
            Dim idItemLoc As Integer = _tmpLocation.LstItemAccessoireChantierLouer(0).IdItem
            Dim lstLienLoc As New LienItemAccessoireChantierEventEtapeList
            For Each liA As LienItemAccessoireChantierEtapeEvent In _tmpLocation.LstItemAccessoireChantierLouer
                If liA.IdItem = idItemLoc Then
                    lstLienLoc.Add(liA)
                Else
                    lstLienAutresItems.Add(liA)
                End If
            Next
            _tmpLocation.LstItemAccessoireChantierLouer = lstLienLoc
        End If

        Dim locMaj As Location = m_helperEvt.UpdateLocation(_masterLoc, _tmpLocation, _caution, _IdCautionBeforUpdate, _tarification, _tarification2018,
                                                           _IdTarificationBeforUpdate, _IdTarification2018BeforUpdate, _lstLienItemAccessoireEvtLouerBeforUpdate,
                                                           _arrhes, _IdArrhesBeforUpdate, _depotGarantie, _IdDepotGarantieBeforUpdate, _acompte, _IdAcompteBeforUpdate)
        AddOrUpdateLivraisonFromLocation(_IdLivraisonBeforUpdate, locMaj)

        If lstLienAutresItems.Count > 0 Then
            Dim locAutres As Location = CType(locMaj.CloneThisLocation(), Location)
            locAutres.LstItemAccessoireChantierLouer = lstLienAutresItems
            locAutres.ListIdItemsLier = New List(Of Integer)
            locAutres.ListIdAccessoiresLier = New List(Of Integer)
            Dim master As MasterLocation = m_helperEvt.CreateMasterLocation(_masterLoc, locAutres, m_AppContext)

            'une location sans contrat rejoint celui qui vient d'être créé
            If master.IdMasterLoc > 0 AndAlso locMaj.IdMasterLocation <> master.IdMasterLoc Then
                locMaj.IdMasterLocation = master.IdMasterLoc
                svcLocation.UpdateLocation(locMaj)
            End If

            ' As at creation, a 2018 rate scoped to the current location stays on it alone.
            Dim tarif2018 As Tarification2018 = _tarification2018
            If tarif2018 IsNot Nothing AndAlso tarif2018.PorteeTarification = Tarificatrion2018PorteeEnum.UniquementLocationEnCours Then
                tarif2018 = Nothing
            End If

            Dim livPrinc As Livraison = m_helperEvt.GetLivraisonDeLaLoc(locMaj)
            For Each nouvelleLoc As Location In master.ListeLocationLiee
                nouvelleLoc.IdEvenement = 0
                Dim locAjoutee As Location = m_helperEvt.AddLocation(nouvelleLoc, Nothing, _tarification, tarif2018, Nothing, Nothing, Nothing)
                If livPrinc IsNot Nothing AndAlso livPrinc.IdEvenement > 0 Then
                    m_helperEvt.CloneLaLivraison(livPrinc, locAjoutee)
                End If
                m_helperEvt.CreateOrUpdatePopupInfoEvt(locAjoutee)
            Next
        End If

        If locMaj.IdMasterLocation > 0 Then
            lstLoc = m_helperEvt.GetAllLocationLieeFromMasterLoc(locMaj.IdMasterLocation)

            'le client est celui du contrat : toutes les locations liées le suivent
            If locMaj.IdClientAFacturer <> _IdClientBeforUpdate Then
                For Each loc As Location In lstLoc
                    If loc.IdClientAFacturer <> locMaj.IdClientAFacturer Then
                        loc.IdClientAFacturer = locMaj.IdClientAFacturer
                        svcLocation.UpdateLocation(loc)
                    End If
                Next
            End If
        Else
            lstLoc.Add(locMaj)
        End If

        Return lstLoc
    End Function

End Class
