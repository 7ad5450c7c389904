' User control that edits one delivery (Livraison) event inside a host container through
' IContainable. The host sets AppContext, the location fields and CurrentLivraison, then calls
' PerformLoad, which fills the lookup combos and, for an existing delivery, fetches its
' item/accessory links, child alarm and tarification through the services; ShowLivraison then
' copies that state into the fields. PerformOK runs checkValues, which validates title, dates,
' client, chantier, alarm, duplicate accessories and tree selection, and finally weighs planned
' deliveries against item stock. updateLivraison writes the form back into CurrentLivraison,
' CurrentAlarme and CurrentTarification. With ParentIsLocation set, the location's title, client,
' chantier and links pre-fill and constrain the form.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

Public Class CtrlLivraison
    Implements IContainable

    ''' <summary>
    ''' Handed out by CustomEvents; the same instance serves the host for the control's whole
    ''' lifetime.
    ''' </summary>
    Private myEvents As New ContainableEvents()

    Private svcLocation As IserviceLocation
    ''' <summary>
    ''' The service fields are filled by InitialiseInterface, which the constructor calls, so every
    ''' method running after construction can use them.
    ''' </summary>
    Private svcLivraison As IserviceLivraison
    Private svcAlarme As IserviceAlarme
    Private svcTarification As IServiceTarification
    Private svcLienEvt As IServiceLienEvenement
    Private svcAccessoire As IServiceAccessoire
    Private svcItem As IServiceItem
    Private svcLienItemAccessoireEvt As IServiceLienItemAccessoireEvent
    Private svcEvenement As IServiceEvenement

    ''' <summary>
    ''' Set by ShowLivraison to the tarification id as loaded, only when the delivery has an
    ''' IdTarification above 0 and a loaded CurrentTarification; it stays 0 otherwise.
    ''' </summary>
    Public _IdTarificationBeforUpdate As Integer = 0
    ''' <summary>
    ''' Set by ShowLivraison to the loaded alarm's event id; CheckAlarme reads it to decide whether
    ''' the alarm date may lie before now.
    ''' </summary>
    Public _IdAlarmeBeforUpdate As Integer = 0
    ''' <summary>
    ''' Links as loaded: ChercheInfosLivraison appends the fetched links here, and
    ''' CboChantier1_ChantierSelected later replaces the list with a copy of the delivery's links.
    ''' </summary>
    Public _lstLienItemAccessoireEvtALivrerBeforUpdate As New LienItemAccessoireChantierEventEtapeList
    ''' <summary>
    ''' Reset to empty at the start of each CheckConflitLivraison run.
    ''' </summary>
    Private m_MessageConflit As String
    Private m_CurrentLivraison As Livraison
    Private m_CurrentAlarme As Alarme
    Private m_CurrentTarification As Tarification
    Private m_AppContext As ParametrageGeneral
    ''' <summary>
    ''' Item/accessory links of the parent location; used to pre-check the tree for a new delivery
    ''' and, while ChkItemIdentiqueALocation is checked, to lock the tree on them.
    ''' </summary>
    Private m_ListLienItemAccessoireDeLALoc As LienItemAccessoireChantierEventEtapeList
    ''' <summary>
    ''' Title used for a new delivery in PerformLoad when ParentIsLocation is set, and by
    ''' ShowLivraison when the delivery's own Libelle is empty.
    ''' </summary>
    Private m_TitreLivraisonViaLoc As String = Nothing
    ''' <summary>
    ''' When True, PerformLoad shows ChkItemIdentiqueALocation and pre-fills title, links and client
    ''' from the location; when False the checkbox is hidden and the tree takes its space.
    ''' </summary>
    Private m_ParentIsLocation As Boolean = False
    ''' <summary>
    ''' Client of the parent location, preselected as the billed client for a new delivery when
    ''' above 0.
    ''' </summary>
    Private m_IdClientDeLaLocation As Integer = 0
    ''' <summary>
    ''' When above 0, PerformLoad selects this chantier and disables the combo, ShowLivraison
    ''' selects it over the delivery's own chantier, and CheckChantierLocEgalChantierLivr rejects
    ''' any other selection.
    ''' </summary>
    Private m_IdChantierDeLaLoc As Integer = 0
    ''' <summary>
    ''' Updated whenever a chantier with id above 0 is picked, and pushed to CtrlItemsTV1 so the
    ''' tree is built for that chantier.
    ''' </summary>
    Private m_CurrentChantier As Chantier

    Public Property CurrentLivraison As Livraison
        Get
            Return m_CurrentLivraison
        End Get
        Set(value As Livraison)
            m_CurrentLivraison = value
        End Set
    End Property
    Public Property CurrentAlarme As Alarme
        Get
            Return m_CurrentAlarme
        End Get
        Set(value As Alarme)
            m_CurrentAlarme = value
        End Set
    End Property
    Public Property CurrentTarification As Tarification
        Get
            Return m_CurrentTarification
        End Get
        Set(value As Tarification)
            m_CurrentTarification = value
        End Set
    End Property
    Public Property AppContext As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property
    Public Property ListLienItemAccessoireDeLALoc As LienItemAccessoireChantierEventEtapeList
        Get
            Return m_ListLienItemAccessoireDeLALoc
        End Get
        Set(value As LienItemAccessoireChantierEventEtapeList)
            m_ListLienItemAccessoireDeLALoc = value
        End Set
    End Property
    Public Property TitreLivraisonViaLoc As String
        Get
            Return m_TitreLivraisonViaLoc
        End Get
        Set(value As String)
            m_TitreLivraisonViaLoc = value
        End Set
    End Property
    Public Property ParentIsLocation As Boolean
        Get
            Return m_ParentIsLocation
        End Get
        Set(value As Boolean)
            m_ParentIsLocation = value
        End Set
    End Property
    Public Property IdClientDeLaLocation As Integer
        Get
            Return m_IdClientDeLaLocation
        End Get
        Set(value As Integer)
            m_IdClientDeLaLocation = value
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes m_IdChantierDeLaLoc; it must be set before PerformLoad for the chantier
    ''' lock to take effect.
    ''' </summary>
    Public Property IdChantierDeImagePlanning As Integer
        Get
            Return m_IdChantierDeLaLoc
        End Get
        Set(value As Integer)
            m_IdChantierDeLaLoc = value
        End Set
    End Property
    Public Property CurrentChantier As Chantier
        Get
            Return m_CurrentChantier
        End Get
        Set(value As Chantier)
            m_CurrentChantier = value
        End Set
    End Property

    ''' <summary>
    ''' Designer controls are created first because InitialiseInterface and the label reset touch
    ''' them; the label is later filled only by GetAutorisationModifByAppContext.
    ''' </summary>
    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        InitialiseInterface()
        lblMessModifInterdite.Text = ""

    End Sub

    Private Sub InitialiseInterface()
        svcItem = ServiceFactory.CreateServiceItem()
        svcLienEvt = ServiceFactory.CreateServiceLienEvenement
        svcLivraison = ServiceFactory.CreateServiceLivraison
        svcTarification = ServiceFactory.CreateServiceTarification()
        svcLienItemAccessoireEvt = ServiceFactory.CreateServiceLienItemAccessoireEvent
        svcAccessoire = ServiceFactory.CreateServiceAccessoire
        svcEvenement = ServiceFactory.CreateServiceEvenement
        svcAlarme = ServiceFactory.CreateServiceAlarme()
    End Sub

    ''' <summary>
    ''' Only validates: it returns checkValues' result, which also marks faulty fields with
    ''' ErrorProvider1. Copying the form into the objects is a separate step done by
    ''' updateLivraison.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        If Me.checkValues Then

            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Closing is never blocked by this control.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function
    ''' <summary>
    ''' Built afresh on each read. Reading it calls GetAutorisationModifByAppContext, which may
    ''' write the warning label, so the close button is shown exactly when modification is refused
    ''' by the settings.
    ''' </summary>
    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get

            Dim myProperties As New ContainableProperties()
            myProperties.Title = "Gestion Livraison "
            myProperties.BackColor = System.Drawing.Color.Transparent
            myProperties.NoAcceptBouton = True
            If GetAutorisationModifByAppContext() = False Then
                myProperties.AffichageBoutonFermer = True
            Else
                myProperties.AffichageBoutonFermer = False
            End If
            Return myProperties

        End Get
    End Property
    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property
    ''' <summary>
    ''' Decides from the loaded delivery's dates and AppContext whether edits are allowed, and
    ''' writes the reason into lblMessModifInterdite when not. Example: start yesterday and end
    ''' tomorrow means in progress, decided by AutoriseModifEvtEnCours; start and end both before
    ''' now means past, decided by AutoriseModifEvtAnterieur. A future delivery, no
    ''' CurrentLivraison, or an end equal to now exactly falls through to True. AppContext must be
    ''' set whenever a delivery is loaded.
    ''' </summary>
    Private Function GetAutorisationModifByAppContext() As Boolean
        If Me.m_CurrentLivraison IsNot Nothing Then
            If Me.m_CurrentLivraison.DateDebut < DateTime.Now And Me.m_CurrentLivraison.DateFin > DateTime.Now Then
                If Me.AppContext.AutoriseModifEvtEnCours = False Then
                    Me.lblMessModifInterdite.Text = "Votre paramétrage ne permet pas la modification d'un évènement en cours, aucune modification ne sera enregistrée"
                    Return False
                End If
            ElseIf Me.m_CurrentLivraison.DateDebut < DateTime.Now And Me.m_CurrentLivraison.DateFin < DateTime.Now Then

                If Me.AppContext.AutoriseModifEvtAnterieur = False Then
                    Me.lblMessModifInterdite.Text = "Votre paramétrage ne permet pas la modification d'un évènement antérieur à la date du jour, aucune modification ne sera enregistrée"
                    Return False
                End If

            End If
            Return True
        Else
            Return True
        End If


    End Function
#Region "ControlEvent"
    Public Event LivraisonChanged As EventHandler
    ''' <summary>
    ''' Alarm fields are editable only while alarm planning is checked.
    ''' </summary>
    Private Sub ChkPlanifAlarme_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPlanifAlarme.CheckedChanged
        GroupBoxAlarme.Enabled = ChkPlanifAlarme.Checked
    End Sub
    ''' <summary>
    ''' Tarification fields are editable only while tarification use is checked.
    ''' </summary>
    Private Sub ChkUseTarification_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkUseTarification.CheckedChanged
        GroupBoxTarifLivr.Enabled = ChkUseTarification.Checked
    End Sub
    ''' <summary>
    ''' Picking a model loads the tarification built from it into CtrlTarification1, replacing the
    ''' current tarification.
    ''' </summary>
    Private Sub CboModeleTarification1_ModeleTarificationSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboModeleTarification1.ModeleTarificationSelected
        If CboModeleTarification1.SelectedModeleTarification IsNot Nothing Then
            ChargeModeleTarification(CboModeleTarification1.SelectedModeleTarification.IdModele)
        End If
    End Sub

    ''' <summary>
    ''' Unchecking also unselects the delivery client; address fields already copied from that
    ''' client are left as they are.
    ''' </summary>
    Private Sub ChkClientAdresseLivr_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkClientAdresseLivr.CheckedChanged
        CboClientALivrer.Enabled = ChkClientAdresseLivr.Checked
        If ChkClientAdresseLivr.Checked = False Then
            Me.CboClientALivrer.UnSelect()
        End If
    End Sub

    ''' <summary>
    ''' Checked with a non-empty location list, the location's links are checked in the tree and the
    ''' tree is locked. Checked with an empty list, nothing changes. Unchecked, or with no list at
    ''' all, the tree is only re-enabled and existing checks stay.
    ''' </summary>
    Private Sub ChkItemIdentiqueALocation_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkItemIdentiqueALocation.CheckedChanged
        If ChkItemIdentiqueALocation.Checked = True And Me.m_ListLienItemAccessoireDeLALoc IsNot Nothing Then
            If Me.m_ListLienItemAccessoireDeLALoc.Count > 0 Then
                CtrlItemsTV1.SetItemAccessoireACheckedByLstLien(Me.m_ListLienItemAccessoireDeLALoc)
                CtrlItemsTV1.Enabled = False

            End If
        Else
            CtrlItemsTV1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses And rather than AndAlso, so every check runs even after one fails and each faulty field
    ''' gets its error mark in one pass. The conflict check runs last and only if all others passed,
    ''' since it queries planned deliveries and may prompt the user with message boxes.
    ''' </summary>
    Public Function checkValues() As Boolean
        checkValues = True

        checkValues = checkValues And CheckTitre()
        checkValues = checkValues And CheckDate()
        checkValues = checkValues And CheckClient()
        checkValues = checkValues And CheckTarification()
        checkValues = checkValues And CheckAlarme()
        checkValues = checkValues And CheckChantierLocEgalChantierLivr()
        checkValues = checkValues And CheckDoublonAccessoire()
        checkValues = checkValues And CheckAuMoins1ItemChecked()
        If checkValues Then checkValues = checkValues And CheckConflitLivraison()

    End Function
    ''' <summary>
    ''' Only the billed client is required; the delivery client stays optional.
    ''' </summary>
    Private Function CheckClient() As Boolean
        CheckClient = True
        If Me.CboClientAFacturer.SelectedClient Is Nothing Then
            ErrorProvider1.SetError(CboClientAFacturer, "Le client est obligatoire")
            CheckClient = False
        End If
    End Function

    ''' <summary>
    ''' Applies only when a location chantier (id above 0) was given; any other selected chantier
    ''' fails and marks CboChantier1.
    ''' </summary>
    Private Function CheckChantierLocEgalChantierLivr() As Boolean
        CheckChantierLocEgalChantierLivr = True
        If Me.m_IdChantierDeLaLoc > 0 Then
            If Me.CboChantier1.SelectedChantier.IdChantier <> m_IdChantierDeLaLoc Then
                CheckChantierLocEgalChantierLivr = False
                Me.ErrorProvider1.SetError(Me.CboChantier1, "Le chantier de la location et de la livraison sont différents")
            End If
        End If
    End Function
    Private Function CheckTarification() As Boolean
        CheckTarification = True

        If Me.ChkUseTarification.Checked Then
        End If

    End Function
    ''' <summary>
    ''' With alarm planning unchecked the alarm always passes; otherwise validation is delegated to
    ''' CtrlAlarme1.
    ''' </summary>
    Private Function CheckAlarme() As Boolean
        CheckAlarme = True
        If Me.ChkPlanifAlarme.Checked Then
            ' The alarm entries are validated whether or not ShowLivraison has loaded a delivery.
            ' An alarm already loaded (id above 0) is exempt from the check on dates before
            ' now, so it can be kept as is. Otherwise the alarm date must come after now.
            If _IdAlarmeBeforUpdate > 0 Then Me.CtrlAlarme1.EffectueControleDateAlarmeAnterieur = False Else Me.CtrlAlarme1.EffectueControleDateAlarmeAnterieur = True 'Controle d'alarme antérieure a la date du jour effectué
            ' CtrlAlarme1 applies its own title and date rules, including the past-date check
            ' switched just above.
            CheckAlarme = Me.CtrlAlarme1.checkValues

        End If
    End Function
    Private Function CheckAutorisationAjoutByAppContext() As Boolean
        CheckAutorisationAjoutByAppContext = True
        If Me.CtrlDateTimeAller.GetDateTime < DateTime.Now And Me.CtrlDateTimeRetour.GetDateTime > DateTime.Now Then
            If Me.AppContext.AutoriseModifEvtEnCours = False Then
                Me.ErrorProvider1.SetError(Me.CtrlDateTimeAller, "Votre paramétrage ne permet pas de saisir un évènement déjà commencé")
                CheckAutorisationAjoutByAppContext = False
            End If
        ElseIf Me.CtrlDateTimeAller.GetDateTime < DateTime.Now And Me.CtrlDateTimeRetour.GetDateTime < DateTime.Now Then


            If Me.AppContext.AutoriseModifEvtAnterieur = False Then
                Me.ErrorProvider1.SetError(Me.CtrlDateTimeRetour, "Votre paramétrage ne permet pas de saisir un évènement antérieur à la date du jour")
                CheckAutorisationAjoutByAppContext = False
            End If

        End If
    End Function
    ''' <summary>
    ''' Any non-empty text passes, including text made only of spaces.
    ''' </summary>
    Public Function CheckTitre() As Boolean
        If txtLibelle.Text <> "" Then
            Return True
        End If
        ErrorProvider1.SetError(Me.txtLibelle, "Merci d'indiquer un libellé (il servira de titre pour identifier la livraison le cas échéant) ")
        Return False
    End Function
    ''' <summary>
    ''' Both required-date checks run even if the first fails, then the return must be strictly
    ''' later than the departure. Example: both at 10:00 puts the error on CtrlDateTimeRetour; 10:00
    ''' to 10:01 passes and clears it. A new delivery without location starts with both dates at
    ''' now, so one of them must be changed.
    ''' </summary>
    Public Function CheckDate() As Boolean
        CheckDate = True
        CheckDate = CheckDate And CheckDateAller() 'Date obligatoire
        CheckDate = CheckDate And CheckDateRetour() 'Date obligatoire
        If CheckDate Then
            If Me.CtrlDateTimeRetour.GetDateTime > CtrlDateTimeAller.GetDateTime Then
                CheckDate = True
                ErrorProvider1.SetError(Me.CtrlDateTimeRetour, String.Empty)
            Else
                ErrorProvider1.SetError(Me.CtrlDateTimeRetour, "La date/heure de retour doit être supérieure à la date/Heure d'aller ")
                CheckDate = False
            End If
        End If
    End Function
    ''' <summary>
    ''' Comparing a Date with Nothing compares it with the default Date value, so only an unset date
    ''' is rejected here.
    ''' </summary>
    Public Function CheckDateAller() As Boolean

        If Me.CtrlDateTimeAller.GetDateTime <> Nothing Then
            CheckDateAller = True
        Else
            ErrorProvider1.SetError(Me.CtrlDateTimeAller, "La date/heure est obligatoire ")
            CheckDateAller = False
        End If
    End Function
    Public Function CheckDateRetour() As Boolean

        If Me.CtrlDateTimeRetour.GetDateTime <> Nothing Then
            CheckDateRetour = True
        Else
            ErrorProvider1.SetError(Me.CtrlDateTimeRetour, "La date/heure est obligatoire ")
            CheckDateRetour = False
        End If
    End Function
    ''' <summary>
    ''' Requires a set alarm date strictly after the current time; an alarm set at exactly now
    ''' fails.
    ''' </summary>
    Public Function CheckDateAlarme() As Boolean
        If Me.CtrlAlarme1.CtrlDateTimeAlarme.GetDateTime <> Nothing And CtrlAlarme1.CtrlDateTimeAlarme.GetDateTime > DateTime.Now Then
            CheckDateAlarme = True

        Else
            ErrorProvider1.SetError(Me.CtrlAlarme1.CtrlDateTimeAlarme, "La date/heure le l'alarme doit être supérieure à la date du jour ")
            CheckDateAlarme = False
        End If
    End Function
    Public Function CheckTitreAlarme() As Boolean

        If CtrlAlarme1.txtTitre.Text <> "" Then
            CheckTitreAlarme = True
        Else
            ErrorProvider1.SetError(CtrlAlarme1.txtTitre, "Merci de renseigner un titre pour l'alarme ")
            CheckTitreAlarme = False
        End If
    End Function
    ''' <summary>
    ''' Runs only when AppContext.ControleAccessoire is on. Each accessory id seen again after its
    ''' first occurrence goes into the duplicate list, so an accessory picked three times is listed
    ''' twice. Links with IdAccessoire 0 or less are item-only and ignored. Example: accessories 5,
    ''' 8, 5 give duplicates [5] and the singular message.
    ''' </summary>
    Private Function CheckDoublonAccessoire() As Boolean
        CheckDoublonAccessoire = True
        ' Vérification des doublons d'accessoires
        If m_AppContext.ControleAccessoire Then
            Dim lstIdAccessoire As New List(Of Integer)
            Dim lstDblIdAcc As List(Of Integer) = Nothing
            Dim newLivrLinksAcc As New LienItemAccessoireList
            newLivrLinksAcc = CtrlItemsTV1.GetLienItemAccessoireSelectedInTV()

            ' Détection doublons
            For Each llAcc As LienItemAccessoire In newLivrLinksAcc
                If llAcc.IdAccessoire > 0 Then
                    If lstIdAccessoire.Contains(llAcc.IdAccessoire) Then
                        If lstDblIdAcc Is Nothing Then lstDblIdAcc = New List(Of Integer)
                        lstDblIdAcc.Add(llAcc.IdAccessoire)
                    Else
                        lstIdAccessoire.Add(llAcc.IdAccessoire)
                    End If
                End If
            Next

            ' Alerte si doublons trouvés
            If (Not lstDblIdAcc Is Nothing AndAlso lstDblIdAcc.Count() > 0) Then
                Dim msg As String = ""
                ' Each duplicate id is looked up through svcAccessoire so its label appears on its
                ' own line in the error.
                For Each idDbl As Integer In lstDblIdAcc
                    msg &= Environment.NewLine
                    msg &= " " & svcAccessoire.GetAccessoireById(idDbl).Libelle
                Next
                If msg <> "" Then
                    ' Singular or plural wording follows the number of duplicate entries, not of
                    ' distinct accessories.
                    If lstDblIdAcc.Count > 1 Then
                        ErrorProvider1.SetError(CtrlItemsTV1, "Accessoires selectionnés plusieurs fois : " & msg)
                    Else
                        ErrorProvider1.SetError(CtrlItemsTV1, "Accessoire selectionné plusieurs fois : " & msg)
                    End If
                Else
                    ErrorProvider1.SetError(CtrlItemsTV1, "Certains accessoires ont été selectionnés plusieurs fois !")
                End If
                CheckDoublonAccessoire = False
            End If
        End If
    End Function
    ''' <summary>
    ''' At least one link, item or accessory, must be checked in the tree.
    ''' </summary>
    Public Function CheckAuMoins1ItemChecked() As Boolean
        If CtrlItemsTV1.GetLienItemAccessoireSelectedInTV.Count > 0 Then
            Return True
        Else
            ErrorProvider1.SetError(CtrlItemsTV1, "Aucune sélection ")
            Return False
        End If
    End Function
    ''' <summary>
    ''' When the service returns no delivery for the period the check passes at once. Otherwise the
    ''' planned delivery ids, the new item ids and the new accessory ids go as comma-separated
    ''' strings to svcLienItemAccessoireEvt, and the matching links are weighed against stock.
    ''' </summary>
    Private Function CheckConflitLivraison() As Boolean
        Me.m_MessageConflit = ""
        'Recherche si d'autres évènements livraison ont déjà lieu sur la période
        CheckConflitLivraison = True

        ' Only events of type Livraison for the chosen departure and return dates are fetched; the
        ' delivery being edited is dropped from the id list afterwards.
        Dim _lstEvtDejaPlannifier As EvenementList = Me.svcEvenement.GetEvenementListByTypeAndDate(EvenementTypeEnum.Livraison, Me.CtrlDateTimeAller.GetDateTime, Me.CtrlDateTimeRetour.GetDateTime)
        If _lstEvtDejaPlannifier IsNot Nothing AndAlso _lstEvtDejaPlannifier.Count > 0 Then
            'des évènements sont déjà plannifiés

            'Récup liste des Items à livrer et des accessoires à livrer de la nouvelle livraison
            Dim _lstLienItemAccessoireNewLivr As LienItemAccessoireList = Me.CtrlItemsTV1.GetLienItemAccessoireSelectedInTV()

            'Récupération de la liste de tous les idEvenements déjà plannifiés
            Dim _listidEvtDejaPlannifier As String = GetListIdEvtDejaPlannifier(_lstEvtDejaPlannifier)
            'Récupération de la liste des idItem de la nouvelle livraison
            Dim _listidItemInNewLivr As String = GetListidItemInNewLivr(_lstLienItemAccessoireNewLivr)
            'Récupération de la liste des idAccessoire de la nouvelle livraison
            Dim _listidAccInNewLivr As String = GetListidAccInNewLivr(_lstLienItemAccessoireNewLivr)

            ' Returns the links of the other planned deliveries that share an item or accessory
            ' with the new selection; these are the candidate conflicts.
            Dim _liLivrAccItemEnConflit As LienItemAccessoireChantierEventEtapeList = svcLienItemAccessoireEvt.GetLienItemAccessoireBylstEvtAndlstdItemAndLstAcc(_listidEvtDejaPlannifier, _listidItemInNewLivr, _listidAccInNewLivr)

            CheckConflitLivraison = CheckConflitLivraisonFinal_WithQty(_liLivrAccItemEnConflit, _lstLienItemAccessoireNewLivr)

        End If
    End Function
    ''' <summary>
    ''' Joins event ids with commas. When editing a saved delivery (IdEvenement above 0) its own id
    ''' is left out so it never conflicts with itself. Example: planned 4, 9 and 12 while editing 9
    ''' give "4,12"; for a new delivery they give "4,9,12".
    ''' </summary>
    Private Function GetListIdEvtDejaPlannifier(_lstEvtDejaPlannifier As EvenementList) As String
        Dim _listidEvtDejaPlannifier As String = ""
        If _lstEvtDejaPlannifier IsNot Nothing AndAlso _lstEvtDejaPlannifier.Count > 0 Then
            If Me.m_CurrentLivraison IsNot Nothing AndAlso Me.m_CurrentLivraison.IdEvenement > 0 Then
                For Each _evt As Evenement In _lstEvtDejaPlannifier
                    If _evt.IdEvenement <> Me.m_CurrentLivraison.IdEvenement Then
                        If _listidEvtDejaPlannifier <> "" Then _listidEvtDejaPlannifier &= ","
                        _listidEvtDejaPlannifier &= _evt.IdEvenement
                    End If
                Next
            Else
                For Each _evt As Evenement In _lstEvtDejaPlannifier
                    If _listidEvtDejaPlannifier <> "" Then _listidEvtDejaPlannifier &= ","
                    _listidEvtDejaPlannifier &= _evt.IdEvenement
                Next
            End If
        End If
        Return _listidEvtDejaPlannifier
    End Function

    ''' <summary>
    ''' Keeps distinct item ids above 0 in first-seen order. Example: links (item 3, acc 0), (3, 5),
    ''' (8, 0) give "3,8".
    ''' </summary>
    Private Function GetListidItemInNewLivr(_lstLienItemAccessoireNewLivr As LienItemAccessoireList) As String

        Dim _listidItemInNewLivr As String = ""
        Dim _lstidItem As New List(Of Integer)

        If _lstLienItemAccessoireNewLivr IsNot Nothing AndAlso _lstLienItemAccessoireNewLivr.Count > 0 Then
            For Each _llAcc As LienItemAccessoire In _lstLienItemAccessoireNewLivr
                If _lstidItem.Contains(_llAcc.IdItem) = False Then
                    _lstidItem.Add(_llAcc.IdItem)
                    If _llAcc.IdItem > 0 Then
                        If _listidItemInNewLivr <> "" Then _listidItemInNewLivr &= ","
                        _listidItemInNewLivr = _listidItemInNewLivr & _llAcc.IdItem
                    End If
                End If
            Next
        End If
        Return _listidItemInNewLivr
    End Function
    ''' <summary>
    ''' Keeps accessory ids above 0 in link order without removing repeats, so links (3, 5) and (4,
    ''' 5) give "5,5".
    ''' </summary>
    Private Function GetListidAccInNewLivr(_lstLienItemAccessoireNewLivr As LienItemAccessoireList) As String
        Dim _listidAccInNewLivr As String = ""
        If _lstLienItemAccessoireNewLivr IsNot Nothing AndAlso _lstLienItemAccessoireNewLivr.Count > 0 Then
            For Each _llAcc As LienItemAccessoire In _lstLienItemAccessoireNewLivr
                If _llAcc.IdAccessoire > 0 Then
                    If _listidAccInNewLivr <> "" Then _listidAccInNewLivr &= ","
                    _listidAccInNewLivr = _listidAccInNewLivr & _llAcc.IdAccessoire
                End If
            Next
        End If
        Return _listidAccInNewLivr
    End Function
    ''' <summary>
    ''' Counts, per item, how many conflicting links from other deliveries share that item with the
    ''' new delivery, then prompts for each item whose stock cannot cover one more. _lstIdItem,
    ''' cleared after each conflicting link, makes a conflicting link count at most once even when
    ''' the new delivery holds its item several times. Example: three conflicting links on item 7
    ''' give a count of 3; with StockQty 3, 3 &lt; 4 prompts, with StockQty 4 it does not.
    ''' </summary>
    Private Function CheckConflitLivraisonFinal_WithQty(_liLivrAccItemEnConflit As LienItemAccessoireChantierEventEtapeList, _lstLienItemAccessoireNewLivr As LienItemAccessoireList) As Boolean
        CheckConflitLivraisonFinal_WithQty = True
        Dim msgConf As String = ""
        Dim _lstIdItem As New List(Of Integer)
        Dim _dicStockInsuffisant As New Dictionary(Of Integer, Integer)
        If _liLivrAccItemEnConflit IsNot Nothing AndAlso _liLivrAccItemEnConflit.Count > 0 Then
            ' The item list supplies StockQty and Libelle for each counted item; with no items
            ' returned nothing is flagged and the check passes.
            Dim _lstItem As ItemList = svcItem.GetItemList(Me.m_AppContext.ModeClassementItem)
            If _lstItem IsNot Nothing AndAlso _lstItem.Count > 0 Then
                For Each _llAccEnC As LienItemAccessoireChantierEtapeEvent In _liLivrAccItemEnConflit
                    'pour chaque conflit on recherche dans la nouvelle livraison s'il existe un item en conflit
                    For Each _llAcc As LienItemAccessoire In _lstLienItemAccessoireNewLivr
                        If _llAccEnC.IdItem = _llAcc.IdItem Then
                            If (_lstIdItem.Contains(_llAcc.IdItem) = False) Then
                                _lstIdItem.Add(_llAcc.IdItem)
                                If _dicStockInsuffisant.ContainsKey(_llAccEnC.IdItem) Then
                                    _dicStockInsuffisant(_llAccEnC.IdItem) += 1
                                Else
                                    _dicStockInsuffisant.Add(_llAccEnC.IdItem, 1)
                                End If
                            End If
                        End If
                    Next '_llAcc
                    _lstIdItem.Clear()
                Next '_llAccEnC

                For Each _pair As KeyValuePair(Of Integer, Integer) In _dicStockInsuffisant
                    Dim _it As Item = _lstItem.getById(_pair.Key)
                    If _it IsNot Nothing AndAlso _it.IdItem > 0 Then
                        ' msgConf keeps growing, so each later prompt repeats the earlier
                        ' shortfall lines as well. Answering No to any prompt makes the result
                        ' False even if other prompts were answered Yes.
                        If _it.StockQty < _pair.Value + 1 Then
                            If msgConf <> "" Then msgConf &= Environment.NewLine
                            msgConf &= _it.Libelle & " stock insuffisant (déjà plannifié : " & _pair.Value & " | stock : " & _it.StockQty & ")"
                            Dim msg As String = "Conflit détecté pour cette livraison, voulez-vous tout de même plannifier la livraison ?"
                            msg &= Environment.NewLine
                            msg &= Environment.NewLine
                            msg &= msgConf
                            Dim _rep As DialogResult = MessageBox.Show(msg, "Livraison", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            If _rep = Windows.Forms.DialogResult.No Then
                                CheckConflitLivraisonFinal_WithQty = False
                            End If

                        End If
                    End If 'item
                Next

            End If
        End If
        ' On refusal the accumulated shortfall text is shown on the tree.
        If (CheckConflitLivraisonFinal_WithQty = False) Then
            ErrorProvider1.SetError(Me.CtrlItemsTV1, msgConf)
        End If
    End Function
    Private Function CheckConflitLivraisonFinal(_liEvtAccItemEnConflit As LienItemAccessoireChantierEventEtapeList, _lstLienItemAccessoireNewLivr As LienItemAccessoireList) As Boolean
        CheckConflitLivraisonFinal = True
        Dim msgConf As String = ""
        Dim _lstIdItem As New List(Of Integer)
        Dim _evt As Evenement = Nothing
        If _liEvtAccItemEnConflit IsNot Nothing AndAlso _liEvtAccItemEnConflit.Count > 0 Then
            For Each _llAccEnC As LienItemAccessoireChantierEtapeEvent In _liEvtAccItemEnConflit
                For Each _llAcc As LienItemAccessoire In _lstLienItemAccessoireNewLivr
                    'vérification des conflits d'éléments à louer
                    If _llAccEnC.IdItem = _llAcc.IdItem Then
                        If _evt Is Nothing OrElse _evt.IdEvenement <> _llAccEnC.IdEvenement Then _evt = svcEvenement.GetEvenementByIdEvt(_llAccEnC.IdEvenement)
                        If _evt IsNot Nothing Then
                            If (_lstIdItem.Contains(_llAcc.IdItem) = False) Then
                                _lstIdItem.Add(_llAcc.IdItem)
                                If msgConf <> "" Then msgConf &= Environment.NewLine
                                msgConf &= "Conflit avec livraison n° " & _evt.IdEvenement & " (" & _evt.Libelle & ")" & " => " & svcItem.GetItemById(_llAcc.IdItem).Libelle & " déjà loué "
                            End If

                            CheckConflitLivraisonFinal = False
                        End If
                    End If
                    If Me.m_AppContext.ControleAccessoire Then 'vérification des conflits d'accessoires
                        If _llAccEnC.IdAccessoire = _llAcc.IdAccessoire Then
                            If _evt Is Nothing OrElse _evt.IdEvenement <> _llAccEnC.IdEvenement Then _evt = svcEvenement.GetEvenementByIdEvt(_llAccEnC.IdEvenement)
                            If _evt IsNot Nothing Then
                                If msgConf <> "" Then msgConf &= Environment.NewLine
                                msgConf &= "Conflit avec livraison n° " & _evt.IdEvenement & " (" & _evt.Libelle & ")" & " => " & "accessoire " & svcAccessoire.GetAccessoireById(_llAcc.IdAccessoire).Libelle & " déjà loué "
                            End If

                            CheckConflitLivraisonFinal = False
                        End If
                    End If

                Next
            Next
            If CheckConflitLivraisonFinal = False Then ErrorProvider1.SetError(Me.CtrlItemsTV1, msgConf)
        End If
    End Function
    ''' <summary>
    ''' These handlers clear a field's error mark as soon as the user edits it, so errors left by
    ''' checkValues disappear before the next validation.
    ''' </summary>
    Private Sub CtrlDateTimeAller_DTP_DateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtrlDateTimeAller.DTP_DateChanged
        ErrorProvider1.SetError(Me.CtrlDateTimeAller, String.Empty)
    End Sub

    Private Sub CtrlDateTimeAller_DTP_TimeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtrlDateTimeAller.DTP_TimeChanged
        ErrorProvider1.SetError(Me.CtrlDateTimeAller, String.Empty)
    End Sub
    Private Sub CtrlAlarme1_CtrlAlarmDateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtrlAlarme1.CtrlAlarmDateChanged
        Me.ErrorProvider1.SetError(Me.CtrlAlarme1.CtrlDateTimeAlarme, String.Empty)
    End Sub
    Private Sub CtrlAlarme1_CtrlAlarmTitreChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtrlAlarme1.CtrlAlarmTitreChanged
        Me.ErrorProvider1.SetError(Me.CtrlAlarme1.txtTitre, String.Empty)
    End Sub
    Private Sub CtrlDateTimeRetour_DTP_DateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtrlDateTimeRetour.DTP_DateChanged
        ErrorProvider1.SetError(Me.CtrlDateTimeRetour, String.Empty)
    End Sub

    Private Sub CtrlDateTimeRetour_DTP_TimeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtrlDateTimeRetour.DTP_TimeChanged
        ErrorProvider1.SetError(Me.CtrlDateTimeRetour, String.Empty)
    End Sub
    Private Sub txtLibelle_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtLibelle.TextChanged
        Me.ErrorProvider1.SetError(Me.txtLibelle, String.Empty)
    End Sub
    Private Sub CtrlItemsTV1_TVIsClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtrlItemsTV1.TVIsClicked
        ErrorProvider1.SetError(Me.CtrlItemsTV1, String.Empty)
    End Sub
    ''' <summary>
    ''' Besides clearing the error, a real client (id above 0) passes its
    ''' PourcentageReductionLivraison to CtrlTarification1 as the discount to apply.
    ''' </summary>
    Private Sub CboClientAFacturer_ClientSelected(ByVal sender As Object, ByVal e As EventArgs) Handles CboClientAFacturer.ClientSelected
        Me.ErrorProvider1.SetError(CboClientAFacturer, String.Empty)
        If Me.CboClientAFacturer.SelectedClient IsNot Nothing AndAlso CboClientAFacturer.SelectedClient.idClient > 0 Then
            Me.CtrlTarification1.PoucentageReductionDuClient = CboClientAFacturer.SelectedClient.PourcentageReductionLivraison
        End If

    End Sub

#End Region

#Region "MaskedTextBox"
    ''' <summary>
    ''' A field whose text trims to nothing is reset to empty when clicked.
    ''' </summary>
    Private Sub txtTel1Contact_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTel1Contact.Click
        If Trim(txtTel1Contact.Text) = String.Empty Then txtTel1Contact.Text = String.Empty
    End Sub
    Private Sub txtTel2Contact_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTel2Contact.Click
        If Trim(txtTel2Contact.Text) = String.Empty Then txtTel2Contact.Text = String.Empty
    End Sub
    Private Sub txtFaxContact_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFaxContact.Click
        If Trim(txtFaxContact.Text) = String.Empty Then txtFaxContact.Text = String.Empty
    End Sub
#End Region

    ''' <summary>
    ''' Picking a delivery client copies that client's address and coordinates into the delivery
    ''' fields through RempliInfosClient.
    ''' </summary>
    Private Sub CboClientALivrer_ClientSelected(ByVal sender As Object, ByVal e As EventArgs) Handles CboClientALivrer.ClientSelected
        If CboClientALivrer.SelectedClient IsNot Nothing Then
            RempliInfosClient(CboClientALivrer.SelectedClient)
        End If
    End Sub
    ''' <summary>
    ''' A chantier above 0 is stored, pushed to the tree and the tree is rebuilt, then links are
    ''' checked again: the delivery's saved links when editing, otherwise the location's links when
    ''' ChkItemIdentiqueALocation is checked, which also locks the tree.
    ''' </summary>
    Private Sub CboChantier1_ChantierSelected(ByVal sender As Object, ByVal e As EventArgs) Handles CboChantier1.ChantierSelected
        ErrorProvider1.SetError(CboChantier1, String.Empty)
        If Me.CboChantier1.SelectedChantier IsNot Nothing AndAlso CboChantier1.SelectedChantier.IdChantier > 0 Then
            Me.m_CurrentChantier = CboChantier1.SelectedChantier
            CtrlItemsTV1.CurrentChantier = Me.m_CurrentChantier
            CtrlItemsTV1.ShowTV()
            If Me.m_CurrentLivraison IsNot Nothing Then
                If Me.m_CurrentLivraison.LstLienItemAccessoireALivrer IsNot Nothing AndAlso Me.m_CurrentLivraison.LstLienItemAccessoireALivrer.Count > 0 Then
                    CtrlItemsTV1.SetItemAccessoireACheckedByLstLien(m_CurrentLivraison.LstLienItemAccessoireALivrer)
                    ' This replaces the list built in ChercheInfosLivraison with a copy of the
                    ' delivery's list.
                    Me._lstLienItemAccessoireEvtALivrerBeforUpdate = New LienItemAccessoireChantierEventEtapeList(m_CurrentLivraison.LstLienItemAccessoireALivrer)
                End If
            Else
                If ChkItemIdentiqueALocation.Checked = True And Me.m_ListLienItemAccessoireDeLALoc IsNot Nothing Then
                    If Me.m_ListLienItemAccessoireDeLALoc.Count > 0 Then
                        CtrlItemsTV1.SetItemAccessoireACheckedByLstLien(Me.m_ListLienItemAccessoireDeLALoc)
                        CtrlItemsTV1.Enabled = False
                    End If
                End If
            End If
        End If
    End Sub

#Region "Interface"
    ''' <summary>
    ''' Reads AppContext, ParentIsLocation, the location fields and CurrentLivraison, so all of them
    ''' must be set before the call. It fills every lookup combo, applies the location or
    ''' non-location defaults, selects the chantier, and for an existing delivery ends with
    ''' ChercheInfosLivraison.
    ''' </summary>
    Public Sub PerformLoad()

        CtrlItemsTV1.AfficheAccessoire = True
        CtrlItemsTV1.AppContext = AppContext
        CtrlItemsTV1.ShowTV()
        ' The alarm date starts at the current time, so a new alarm must be moved later to pass a
        ' strict after-now check.
        CtrlAlarme1.CtrlDateTimeAlarme.SetDateTime(DateTime.Now)
        CboCiviliteType1.ShowElementAucun = False
        Me.CboCiviliteType1.ShowCiviliteTypes()
        CboVehiculeLivraison1.ShowVehiculeLivraisons()
        CboVehiculeLivraison1.SelectFirst()
        CboClientAFacturer.ShowElementAucun = False
        Me.CboClientAFacturer.ShowClients()
        CboClientALivrer.ShowElementAucun = False
        Me.CboClientALivrer.ShowClients()
        Me.CboPays1.ShowElementAucun = False
        CboPays1.ShowPayss()

        Me.CtrlTarification1.AppContext = Me.AppContext
        Me.CtrlTarification1.PerformLoad()

        CboModeleTarification1.ShowElementAucun = False
        CboModeleTarification1.ShowModeleTarificationsByIdSourceModele(SourceModeleTarificationEnum.Livraison)
        CboModeleTarification1.SelectFirst()
        ' Location branch: the title comes from TitreLivraisonViaLoc; for a new delivery the
        ' location's links and, when above 0, its client are preselected.
        If ParentIsLocation Then
            Me.txtLibelle.Text = TitreLivraisonViaLoc
            Me.ChkItemIdentiqueALocation.Visible = True
            If m_CurrentLivraison Is Nothing Then
                ChkItemIdentiqueALocation.Checked = True 'la checkbox met en place les accessoires identiques à la location
                CtrlItemsTV1.SetItemAccessoireACheckedByLstLien(Me.m_ListLienItemAccessoireDeLALoc)
                If m_IdClientDeLaLocation > 0 Then
                    CboClientAFacturer.SelectClientById(m_IdClientDeLaLocation)
                End If

            End If
        Else

            ' Without a location the hidden checkbox's 30-pixel strip is given to the tree, which
            ' moves up 30 and grows by 30. Both dates start at now.
            Me.ChkItemIdentiqueALocation.Visible = False
            CtrlItemsTV1.Top = CtrlItemsTV1.Top - 30
            CtrlItemsTV1.Height = CtrlItemsTV1.Height + 30
            CtrlDateTimeAller.SetDateTime(DateTime.Now)
            CtrlDateTimeRetour.SetDateTime(DateTime.Now)
        End If

        CboChantier1.ShowElementAucun = False
        Me.CboChantier1.ShowChantier()
        ' A location chantier is forced and its combo locked; otherwise the first chantier in the
        ' list is selected.
        If Me.m_IdChantierDeLaLoc > 0 Then
            Me.CboChantier1.SelectChantierById(Me.m_IdChantierDeLaLoc)
            Me.CboChantier1.Enabled = False
        Else
            CboChantier1.SelectFirst()
        End If

        ' Loads links, alarm and tarification of the existing delivery, which ShowLivraison reads
        ' afterwards.
        If Me.m_CurrentLivraison IsNot Nothing Then
            Me.ChercheInfosLivraison()
        End If

    End Sub
    ''' <summary>
    ''' Fetches the delivery's item/accessory links by event id and appends them to
    ''' _lstLienItemAccessoireEvtALivrerBeforUpdate. It then collects the child events linked to the
    ''' delivery: exactly one child is loaded as the alarm, zero or several leave no alarm. Last, it
    ''' loads the tarification by id and, under a location, ticks ChkItemIdentiqueALocation when the
    ''' delivery's links match the location's.
    ''' </summary>
    Private Sub ChercheInfosLivraison()
        'Recherche liste lien Acc/Item à livrer + liste lien acc/item déjà livrés quand modif livraison
        Dim _listidEvt As New List(Of Integer)
        If Me.m_CurrentLivraison.LstLienItemAccessoireALivrer Is Nothing Then m_CurrentLivraison.LstLienItemAccessoireALivrer = New LienItemAccessoireChantierEventEtapeList
        m_CurrentLivraison.LstLienItemAccessoireALivrer = svcLienItemAccessoireEvt.GetLienItemAccessoireEventListByIdEvent(Me.m_CurrentLivraison.IdEvenement)
        If Me.m_CurrentLivraison.LstLienItemAccessoireALivrer IsNot Nothing AndAlso Me.m_CurrentLivraison.LstLienItemAccessoireALivrer.Count > 0 Then
            For Each _llAcc As LienItemAccessoireChantierEtapeEvent In Me.m_CurrentLivraison.LstLienItemAccessoireALivrer
                Me._lstLienItemAccessoireEvtALivrerBeforUpdate.Add(_llAcc)
            Next
        End If

        'recherche si evt déjà plannifiés (ce sont des alarmes)
        For Each _lnkEvt As LienEvenement In Me.svcLienEvt.GetListLienEvenementByIdParent(Me.m_CurrentLivraison.IdEvenement)
            _listidEvt.Add(_lnkEvt.EvtEnfant)
        Next
        If _listidEvt.Count = 1 Then
            Me.m_CurrentAlarme = Me.svcAlarme.GetAlarmeByIdEvt(_listidEvt(0))
        Else
            Me.m_CurrentAlarme = Nothing
        End If


        ' Fetched by IdTarification whatever its value; ShowLivraison only shows it when
        ' IdTarification is above 0.
        Me.m_CurrentTarification = Me.svcTarification.GetTarificationByIdTarification(Me.m_CurrentLivraison.IdTarification)

        If Me.ParentIsLocation Then
            If VerifEgaliteItemLocItemLivr() Then Me.ChkItemIdentiqueALocation.Checked = True Else Me.ChkItemIdentiqueALocation.Checked = False
        End If

    End Sub
    ''' <summary>
    ''' Compares both lists position by position on IdItem and IdAccessoire, so the same links in
    ''' another order do not match. Example: location [(3,0),(3,5)] and delivery [(3,5),(3,0)] give
    ''' False; two empty lists also give False because of the Count &gt; 0 test.
    ''' </summary>
    Private Function VerifEgaliteItemLocItemLivr() As Boolean
        If Me.m_CurrentLivraison.LstLienItemAccessoireALivrer IsNot Nothing And Me.m_ListLienItemAccessoireDeLALoc IsNot Nothing Then
            Dim ReturnOk As Boolean = True
            If Me.m_ListLienItemAccessoireDeLALoc.Count = Me.m_CurrentLivraison.LstLienItemAccessoireALivrer.Count Then
                If Me.m_ListLienItemAccessoireDeLALoc.Count > 0 Then
                    For i As Integer = 0 To Me.m_ListLienItemAccessoireDeLALoc.Count - 1
                        If (Me.m_ListLienItemAccessoireDeLALoc(i).IdItem = Me.m_CurrentLivraison.LstLienItemAccessoireALivrer(i).IdItem AndAlso Me.m_ListLienItemAccessoireDeLALoc(i).IdAccessoire = Me.m_CurrentLivraison.LstLienItemAccessoireALivrer(i).IdAccessoire) Then
                            ReturnOk = ReturnOk And True
                        Else
                            ReturnOk = False
                        End If
                    Next

                Else
                    ReturnOk = False
                End If
            Else
                ReturnOk = False
            End If
            Return ReturnOk
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Replaces the current tarification with the one built from model _idModele, hands it to
    ''' CtrlTarification1 and redisplays it.
    ''' </summary>
    Private Sub ChargeModeleTarification(ByVal _idModele As Integer)
        If Not m_CurrentTarification IsNot Nothing Then
            m_CurrentTarification = New Tarification
        End If

        If svcTarification Is Nothing Then
            svcTarification = New ServiceTarification
            svcTarification = ServiceFactory.CreateServiceTarification()
        End If

        Me.m_CurrentTarification = svcTarification.GetTarificationByIdModele(_idModele)
        Me.CtrlTarification1.CurrentTarification = m_CurrentTarification
        Me.CtrlTarification1.ShowTarification()


    End Sub
    ''' <summary>
    ''' The id field is disabled once the control loads, so the id shown by ShowLivraison cannot be
    ''' edited.
    ''' </summary>
    Private Sub CtrlControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DesactiveChampsId()

    End Sub
    ''' <summary>
    ''' Copies the loaded delivery into the fields and throws NullReferenceException when
    ''' CurrentLivraison is not set. It expects m_CurrentTarification and m_CurrentAlarme to be
    ''' filled already, as ChercheInfosLivraison does during PerformLoad.
    ''' </summary>
    Public Sub ShowLivraison()
        If m_CurrentLivraison Is Nothing Then
            Throw New NullReferenceException("Aucune livraison assigné au control ")
        End If
        txtIdLivraison.Text = m_CurrentLivraison.IdEvenement
        If m_CurrentLivraison.Libelle <> "" Then
            txtLibelle.Text = m_CurrentLivraison.Libelle
        Else
            txtLibelle.Text = Me.m_TitreLivraisonViaLoc
        End If
        ' A location chantier above 0 always wins over the delivery's own chantier.
        If m_CurrentLivraison.IdChantier > 0 Then
            If Me.m_IdChantierDeLaLoc > 0 Then
                Me.CboChantier1.SelectChantierById(Me.m_IdChantierDeLaLoc)
            Else
                CboChantier1.SelectChantierById(m_CurrentLivraison.IdChantier)
            End If
        Else
            If Me.m_IdChantierDeLaLoc > 0 Then
                Me.CboChantier1.SelectChantierById(Me.m_IdChantierDeLaLoc)
            End If

        End If
        CtrlDateTimeAller.SetDateTime(m_CurrentLivraison.DateDebut)
        CtrlDateTimeRetour.SetDateTime(m_CurrentLivraison.DateFin)
        ' Ids of 0 or less mean unset: the combos fall back to their first entry, and the country
        ' to France.
        If m_CurrentLivraison.IdClientAFacturer > 0 Then
            CboClientAFacturer.SelectClientById(m_CurrentLivraison.IdClientAFacturer)
        Else
            CboClientAFacturer.SelectFirst()
        End If
        ' A delivery client id above 0 ticks the checkbox; its CheckedChanged handler then enables
        ' the combo when the value changes.
        If m_CurrentLivraison.IdClientALivrer > 0 Then
            Me.ChkClientAdresseLivr.Checked = True
            CboClientALivrer.SelectClientById(m_CurrentLivraison.IdClientALivrer)
        Else
            CboClientALivrer.UnSelect()
            ChkClientAdresseLivr.Checked = False
            CboClientALivrer.Enabled = False
        End If
        txtRueLivraison.Text = m_CurrentLivraison.AdresseLivraison
        txtCPLivraison.Text = m_CurrentLivraison.CPLivraison
        txtVilleLivraison.Text = m_CurrentLivraison.VilleLivraison
        If m_CurrentLivraison.IdPaysLivraison > 0 Then
            CboPays1.SelectPaysById(m_CurrentLivraison.IdPaysLivraison)
        Else
            CboPays1.SelectFrance()
        End If

        If m_CurrentLivraison.LatitudeLivraison IsNot Nothing Then CtrlInfosGPS1.TxtLatitude.Text = m_CurrentLivraison.LatitudeLivraison
        If m_CurrentLivraison.LongitudeLivraison IsNot Nothing Then CtrlInfosGPS1.txtLongitude.Text = m_CurrentLivraison.LongitudeLivraison
        If m_CurrentLivraison.IdVehiculeLivraison > 0 Then
            CboVehiculeLivraison1.SelectVehiculeLivraisonById(m_CurrentLivraison.IdVehiculeLivraison)
        Else
            CboVehiculeLivraison1.SelectFirst()
        End If
        txtRemarque.Text = m_CurrentLivraison.Remarque
        If m_CurrentLivraison.ContactCivilite > 0 Then
            Me.CboCiviliteType1.SelectCiviliteTypeById(m_CurrentLivraison.ContactCivilite)
        Else
            CboCiviliteType1.SelectFirst()
        End If

        txtNomContact.Text = m_CurrentLivraison.ContactNom
        txtPrenomContact.Text = m_CurrentLivraison.ContactPrenom
        txtTel1Contact.Text = m_CurrentLivraison.ContactTel1
        txtTel2Contact.Text = m_CurrentLivraison.ContactTel2
        txtFaxContact.Text = m_CurrentLivraison.ContactFax
        txtMail1Contact.Text = m_CurrentLivraison.ContactMail1
        txtMail2Contact.Text = m_CurrentLivraison.ContactMail2
        txtRemarqueContact.Text = m_CurrentLivraison.ContactRemarque

        ' Links are checked here as well as in the re-check done on chantier selection.
        If m_CurrentLivraison.LstLienItemAccessoireALivrer IsNot Nothing AndAlso m_CurrentLivraison.LstLienItemAccessoireALivrer.Count > 0 Then
            CtrlItemsTV1.SetItemAccessoireACheckedByLstLien(m_CurrentLivraison.LstLienItemAccessoireALivrer)
        End If

        ' The tarification section is shown only when the delivery has a tarification id and the
        ' object was loaded; otherwise it is unchecked and disabled.
        If m_CurrentLivraison.IdTarification > 0 Then
            If m_CurrentTarification IsNot Nothing Then
                _IdTarificationBeforUpdate = m_CurrentLivraison.IdTarification
                ChkUseTarification.Checked = True
                Me.CtrlTarification1.CurrentTarification = m_CurrentTarification
                CtrlTarification1.ShowTarification()

            Else
                ChkUseTarification.Checked = False
                GroupBoxTarifLivr.Enabled = False
            End If
        Else
            ChkUseTarification.Checked = False
            GroupBoxTarifLivr.Enabled = False
        End If

        ' A loaded alarm records its id in _IdAlarmeBeforUpdate, which lets CheckAlarme accept a
        ' trigger date that has since passed.
        If m_CurrentAlarme IsNot Nothing AndAlso m_CurrentAlarme.IdEvenement > 0 Then
            _IdAlarmeBeforUpdate = m_CurrentAlarme.IdEvenement
            ChkPlanifAlarme.Checked = True
            If m_CurrentAlarme.IdEvenement <> 0 Then
                CtrlAlarme1.txtId.Text = m_CurrentAlarme.IdEvenement
            Else
                CtrlAlarme1.txtId.Text = ""
            End If
            CtrlAlarme1.CtrlDateTimeAlarme.SetDateTime(m_CurrentAlarme.DateDeclenchement)
            CtrlAlarme1.txtDescriptif.Text = m_CurrentAlarme.Descriptif
            CtrlAlarme1.txtTitre.Text = m_CurrentAlarme.Libelle
            CtrlAlarme1.txtRemarque.Text = m_CurrentAlarme.Remarque
        Else
            ChkPlanifAlarme.Checked = False

        End If
    End Sub

    ''' <summary>
    ''' Writes the form back into CurrentLivraison, creating one when absent, and rebuilds
    ''' CurrentTarification and CurrentAlarme. It does not validate the delivery fields itself, so
    ''' checkValues is expected to have passed first. Departure and return agency ids are always
    ''' reset to 0.
    ''' </summary>
    Public Sub updateLivraison()
        If Me.m_CurrentLivraison Is Nothing Then Me.m_CurrentLivraison = New Livraison
        m_CurrentLivraison.IdTypeEvenement = EvenementTypeEnum.Livraison
        ' An empty id field means a new delivery with id 0; otherwise the text is converted to the
        ' id.
        If txtIdLivraison.Text <> "" Then m_CurrentLivraison.IdEvenement = txtIdLivraison.Text Else m_CurrentLivraison.IdEvenement = 0
        m_CurrentLivraison.Libelle = txtLibelle.Text
        m_CurrentLivraison.DateDebut = CtrlDateTimeAller.GetDateTime
        m_CurrentLivraison.DateFin = CtrlDateTimeRetour.GetDateTime

        If CboChantier1.SelectedChantier IsNot Nothing Then
            m_CurrentLivraison.IdChantier = CboChantier1.SelectedChantier.IdChantier
        Else
            m_CurrentLivraison.IdChantier = 1
        End If

        If Me.CboClientAFacturer.SelectedClient IsNot Nothing Then
            m_CurrentLivraison.IdClientAFacturer = CboClientAFacturer.SelectedClient.idClient
        Else
            m_CurrentLivraison.IdClientAFacturer = 0
        End If
        If CboClientALivrer.SelectedClient IsNot Nothing Then
            m_CurrentLivraison.IdClientALivrer = CboClientALivrer.SelectedClient.idClient
        Else
            m_CurrentLivraison.IdClientALivrer = 0
        End If
        m_CurrentLivraison.AdresseLivraison = Me.txtRueLivraison.Text
        m_CurrentLivraison.CPLivraison = Me.txtCPLivraison.Text
        m_CurrentLivraison.VilleLivraison = Me.txtVilleLivraison.Text
        m_CurrentLivraison.LatitudeLivraison = CtrlInfosGPS1.GetLatitude
        m_CurrentLivraison.LongitudeLivraison = CtrlInfosGPS1.GetLongitude
        If CboPays1.SelectedPays IsNot Nothing AndAlso CboPays1.SelectedPays.IdPays > 0 Then
            m_CurrentLivraison.IdPaysLivraison = CboPays1.SelectedPays.IdPays
        Else
            m_CurrentLivraison.IdPaysLivraison = 0
        End If

        If CboVehiculeLivraison1.SelectedVehiculeLivraison IsNot Nothing Then
            m_CurrentLivraison.IdVehiculeLivraison = CboVehiculeLivraison1.SelectedVehiculeLivraison.id
        Else
            m_CurrentLivraison.IdVehiculeLivraison = 0
        End If

        m_CurrentLivraison.Remarque = txtRemarque.Text

        If CboCiviliteType1.SelectedCiviliteType IsNot Nothing Then
            m_CurrentLivraison.ContactCivilite = CboCiviliteType1.SelectedCiviliteType.IdCiviliteType
        Else
            m_CurrentLivraison.ContactCivilite = 0
        End If

        m_CurrentLivraison.ContactNom = txtNomContact.Text
        m_CurrentLivraison.ContactPrenom = txtPrenomContact.Text
        m_CurrentLivraison.ContactTel1 = txtTel1Contact.Text
        m_CurrentLivraison.ContactTel2 = txtTel2Contact.Text
        m_CurrentLivraison.ContactFax = txtFaxContact.Text
        m_CurrentLivraison.ContactMail1 = txtMail1Contact.Text
        m_CurrentLivraison.ContactMail2 = txtMail2Contact.Text
        m_CurrentLivraison.ContactRemarque = txtRemarqueContact.Text
        ''''''Récup liste des Items à livrer ET accessoires à livrer (non obligatoire)'''''''''
        Dim _lstLiens As LienItemAccessoireList = Me.CtrlItemsTV1.GetLienItemAccessoireSelectedInTV()
        ' With tree selections, the delivery's link list is rebuilt from new links holding only
        ' IdItem and IdAccessoire; with no selection the previous list is left unchanged.
        If _lstLiens IsNot Nothing AndAlso _lstLiens.Count > 0 Then
            If m_CurrentLivraison.LstLienItemAccessoireALivrer Is Nothing Then
                m_CurrentLivraison.LstLienItemAccessoireALivrer = New LienItemAccessoireChantierEventEtapeList
            Else
                m_CurrentLivraison.LstLienItemAccessoireALivrer.Clear()
            End If
            For Each _llA As LienItemAccessoire In _lstLiens
                Dim _llAEtOrd As New LienItemAccessoireChantierEtapeEvent
                _llAEtOrd.IdAccessoire = _llA.IdAccessoire
                _llAEtOrd.IdItem = _llA.IdItem
                'On ajoute le lien item/accessoire fraichement créé à la livraison
                m_CurrentLivraison.LstLienItemAccessoireALivrer.Add(_llAEtOrd)

            Next
        End If


        ' Unchecked tarification drops the object and zeros IdTarification. Checked,
        ' CtrlTarification1 first writes its fields, then its tarification is taken and tagged
        ' LivraisonDemontageRetRemontage.
        If ChkUseTarification.Checked Then
            If m_CurrentTarification Is Nothing Then
                m_CurrentTarification = New Tarification()
            End If
            Me.CtrlTarification1.updateTarification()
            m_CurrentTarification = CtrlTarification1.CurrentTarification
            m_CurrentTarification.TypeTarifBase = EnumTypeTarifBase.LivraisonDemontageRetRemontage
        Else
            m_CurrentTarification = Nothing
            m_CurrentLivraison.IdTarification = 0
        End If
        ' The alarm is kept only when planning is checked and CtrlAlarme1 validates; every other
        ' case clears it. An empty txtId gives id 0, a new alarm.
        If ChkPlanifAlarme.Checked Then
            If CtrlAlarme1.checkValues Then
                If Me.m_CurrentAlarme Is Nothing Then
                    m_CurrentAlarme = New Alarme
                    m_CurrentAlarme.IdTypeEvenement = EvenementTypeEnum.Alarme
                End If
                If Me.CtrlAlarme1.txtId.Text <> "" Then
                    m_CurrentAlarme.IdEvenement = CtrlAlarme1.txtId.Text
                Else
                    m_CurrentAlarme.IdEvenement = 0
                End If

                m_CurrentAlarme.DateDeclenchement = Me.CtrlAlarme1.CtrlDateTimeAlarme.GetDateTime
                m_CurrentAlarme.DateDebut = m_CurrentAlarme.DateDeclenchement
                ' The alarm spans one minute from its trigger, for example 14:30 to 14:31.
                m_CurrentAlarme.DateFin = m_CurrentAlarme.DateDeclenchement.AddMinutes(1)
                m_CurrentAlarme.Descriptif = CtrlAlarme1.txtDescriptif.Text
                ' An empty alarm title defaults to "Alarme livraison".
                If CtrlAlarme1.txtTitre.Text = "" Then
                    m_CurrentAlarme.Libelle = "Alarme livraison"
                Else
                    m_CurrentAlarme.Libelle = CtrlAlarme1.txtTitre.Text
                End If
                m_CurrentAlarme.Remarque = CtrlAlarme1.txtRemarque.Text
            Else
                m_CurrentAlarme = Nothing
            End If

        Else
            m_CurrentAlarme = Nothing
        End If
        m_CurrentLivraison.IdAgenceDepart = 0
        m_CurrentLivraison.IdAgenceRetour = 0
    End Sub

    Public Sub DesactiveChampsId()
        txtIdLivraison.Enabled = False
    End Sub
    Private Sub RempliInfosClient(ByVal _client As Client)
        Me.txtCPLivraison.Text = _client.Adresse.CodePostal
        Me.txtVilleLivraison.Text = _client.Adresse.Ville
        Me.txtRueLivraison.Text = _client.Adresse.Numero & " " & _client.Adresse.AdresseLigne1
        If _client.Adresse.IdPays > 0 Then Me.CboPays1.SelectPaysById(_client.Adresse.IdPays)
        If _client.Adresse.GPS_Coordonnees.Latitude IsNot Nothing AndAlso _client.Adresse.GPS_Coordonnees.Longitude IsNot Nothing Then
            Me.CtrlInfosGPS1.TxtLatitude.Text = _client.Adresse.GPS_Coordonnees.Latitude
            Me.CtrlInfosGPS1.txtLongitude.Text = _client.Adresse.GPS_Coordonnees.Longitude
        End If
    End Sub

#End Region


End Class
