Imports galrarix.soltetia.CoreStd


''' <summary>
''' Third tab of the property editor: one checkbox per nearby place or activity, each paired with a
''' km combo and two labels, plus two free-text boxes. performLoad fills the combos,
''' ShowTabControlData copies CurrentBienImmo into the controls, and UpdateTabControlData copies
''' them back.
''' </summary>
Public Class CtrlBienImmoTab3
#Region " Déclaration "
    ''' <summary>
    ''' A single filter instance is shared by every km combo, so all of them are built from the same
    ''' ranges and steps. Changing the values in ChargeAllCboKm changes every list at once.
    ''' </summary>
    Private m_filtreCbo As New CboListIntegerFiltre
    ''' <summary>
    ''' Backing field for CurrentBienImmo. ShowTabControlData reads from it and UpdateTabControlData
    ''' writes through it. The class never creates or replaces this object itself, so the only
    ''' object edited is the one the caller assigned. It stays Nothing until the property is set.
    ''' </summary>
    Private m_CurrentBienImmo As BienImmobilier
    ''' <summary>
    ''' Backing field for AppContext. It is set only through the property and starts as Nothing.
    ''' performLoad, ShowTabControlData and UpdateTabControlData all run without reading it, so they
    ''' do not need it to be set first.
    ''' </summary>
    Private m_AppContext As ParametrageGeneral
    Public Property EstCreationDupliquer As Boolean = False

#End Region

#Region " Propriétés "

    ''' <summary>
    ''' Obtient ou définit le bien immobilier courant
    ''' </summary>
    Public Property CurrentBienImmo() As BienImmobilier
        Get
            ' Returns whatever the setter last stored, or Nothing before the first assignment. No
            ' check is made here; the Nothing case is handled only by the guard at the top of
            ' ShowTabControlData.
            Return m_CurrentBienImmo
        End Get
        Set(ByVal value As BienImmobilier)
            ' Assigning a property does not refresh the controls; ShowTabControlData must be
            ' called to display it. UpdateTabControlData writes into whatever object is held here
            ' at that time.
            m_CurrentBienImmo = value
        End Set
    End Property

    ''' <summary>
    ''' Obtient ou définit le context de l'application
    ''' </summary>
    Public Property AppContext() As ParametrageGeneral
        Get
            ' Returns the value last assigned, or Nothing if the property was never set.
            Return m_AppContext
        End Get
        Set(ByVal value As ParametrageGeneral)
            ' Stored as given, with no validation and no effect on any control of this tab.
            m_AppContext = value
        End Set
    End Property

#End Region

#Region " Méthodes Réservé au developpeur "
    ''' <summary>
    ''' Permet de chargement auto des données contenues ds le context de l'application
    ''' </summary>
    Public Sub performLoad()
        ' Call this before ShowTabControlData. ChargeAllCboKm runs SelectFirst on every combo,
        ' which would otherwise run after the stored distances have been set.
        ChargeAllCboKm()
    End Sub

    ''' <summary>
    ''' Permet d'activé ou de désactivé tous les controls de saisie ds le mode pro
    ''' </summary>
    Public Sub AppliqueRestrictionPro(_bAutorise As Boolean)

    End Sub
#End Region

#Region " Gestion des loisirs à proximité "
    ''' <summary>
    ''' Only performLoad calls this method. Each call below reads only the shared filter and touches
    ''' only the combo its name refers to. The order of the calls therefore does not change what any
    ''' combo ends up holding.
    ''' </summary>
    Private Sub ChargeAllCboKm()
        ' The filter fields must be set before the first ChargeCbo call, because every ChargeCbo
        ' method reads m_filtreCbo when it runs.
        m_filtreCbo.IntDebutPas1 = 1
        ' The first band ends at 9, one below the second band's start of 10. As set here, the two
        ' bands meet without overlapping, so no number belongs to both.
        m_filtreCbo.IntFinPas1 = 9
        ' Pas1 and Pas2 are fixed constants, not read from AppContext or the property. Every run
        ' of ChargeAllCboKm assigns the same numbers, so calling performLoad again rebuilds
        ' identical lists. It also reselects the first entry in each list.
        m_filtreCbo.Pas1 = 2

        ' The second band starts right after the first, at 10. Any change to these bounds applies
        ' to every km combo on the tab, because all of them read this one filter.
        m_filtreCbo.IntDebutPas2 = 10
        m_filtreCbo.IntFinPas2 = 50
        ' Pas2 is ten times Pas1, so the lists are finer at short distances and coarser further
        ' out. Changing either step changes which values SelectedNombre can return to
        ' UpdateTabControlData.
        m_filtreCbo.Pas2 = 20

        ' The combos are filled one after another on the calling thread, so every km combo has been
        ' filled by the time ChargeAllCboKm returns.
        ChargeCboCboKmMer()
        ' The rows below come in largely the same order as the checkbox assignments in
        ' ShowTabControlData. Keeping that order makes it easier to check that a row appears in
        ' all three places.
        ChargeCboCboKmMontagne()
        ChargeCboCboKmLac()
        ChargeCboCboKmRiviere()
        ChargeCboCboKmCampagne()
        ChargeCboKmForetParc()

        ' A combo left out of this list keeps whatever items the designer gave it, and SelectFirst
        ' is never run on it. A new row therefore needs its Charge method called here, as well as
        ' its lines in ShowTabControlData and UpdateTabControlData.
        ChargeCboCboKmEquitation()
        ChargeCboCboKmVelo()
        ChargeCboCboKmRandonnee()
        ChargeCboCboKmTennis()
        ChargeCboCboKmBaignade()
        ChargeCboCboKmPlongee()

        ' Filling happens per combo: each combo gets its own ShowListeNombres call with the shared
        ' filter. A combo not named in one of these calls is not filled by the calls made for the
        ' others.
        ChargeCboCboKmSportAerien()
        ChargeCboCboKmSportNautique()
        ChargeCboCboKmSkiFond()
        ChargeCboCboKmSkiPiste()
        ChargeCboCboKmEscalade()
        ChargeCboCboKmPeche()

        ChargeCboCboKmCommerce()
        ChargeCboCboKmGare()
        ChargeCboCboKmAeroport()
        ChargeCboCboKmSkiPiste()
        ChargeCboCboKmMetro()
        ChargeCboCboKmDiscotheque()

        ChargeCboCboKmPiscine()
        ChargeCboCboKmRestaurant()
        ChargeCboCboKmThalasso()
        ChargeCboCboKmCboKmDiscotheque()
        ChargeCboCboKmCasino()
        ChargeCboCboKmFerme()
    End Sub

    ''' <summary>
    ''' Fills one combo from the shared filter and selects its first entry. A box ticked by the user
    ''' without picking a distance is saved with that first entry. For ticked rows,
    ''' ShowTabControlData later replaces it with the stored distance.
    ''' </summary>
    Private Sub ChargeCboCboKmMer()
        Me.CboKmMer.ShowListeNombres(m_filtreCbo)
        Me.CboKmMer.SelectFirst()
    End Sub

    ''' <summary>
    ''' Same two steps as ChargeCboCboKmMer. The list is built before SelectFirst, so the selected
    ''' entry comes from the list just loaded and not from any earlier content.
    ''' </summary>
    Private Sub ChargeCboCboKmMontagne()
        Me.CboKmMontagne.ShowListeNombres(m_filtreCbo)
        Me.CboKmMontagne.SelectFirst()
    End Sub

    Private Sub ChargeCboCboKmLac()
        Me.CboKmLac.ShowListeNombres(m_filtreCbo)
        Me.CboKmLac.SelectFirst()
    End Sub

    Private Sub ChargeCboCboKmRiviere()
        Me.CboKmRiviere.ShowListeNombres(m_filtreCbo)
        Me.CboKmRiviere.SelectFirst()
    End Sub

    Private Sub ChargeCboCboKmCampagne()
        Me.CboKmCampagne.ShowListeNombres(m_filtreCbo)
        Me.CboKmCampagne.SelectFirst()
    End Sub

    ''' <summary>
    ''' This method's name has a single "Cbo" after "Charge", unlike its neighbours. A search for
    ''' the ChargeCboCboKm prefix misses it, although it fills CboKmForetParc in the same way.
    ''' </summary>
    Private Sub ChargeCboKmForetParc()
        Me.CboKmForetParc.ShowListeNombres(m_filtreCbo)
        Me.CboKmForetParc.SelectFirst()
    End Sub

    Private Sub ChargeCboCboKmEquitation()
        Me.CboKmEquitation.ShowListeNombres(m_filtreCbo)
        Me.CboKmEquitation.SelectFirst()
    End Sub

    Private Sub ChargeCboCboKmVelo()
        Me.CboKmVelo.ShowListeNombres(m_filtreCbo)
        Me.CboKmVelo.SelectFirst()
    End Sub

    Private Sub ChargeCboCboKmRandonnee()
        Me.CboKmRandonnee.ShowListeNombres(m_filtreCbo)
        Me.CboKmRandonnee.SelectFirst()
    End Sub

    ''' <summary>
    ''' The steps are the same as for every other combo. Only the target control changes, so the
    ''' list for this row matches every other row exactly.
    ''' </summary>
    Private Sub ChargeCboCboKmTennis()
        Me.CboKmTennis.ShowListeNombres(m_filtreCbo)
        Me.CboKmTennis.SelectFirst()
    End Sub

    Private Sub ChargeCboCboKmBaignade()
        Me.CboKmBaignade.ShowListeNombres(m_filtreCbo)
        Me.CboKmBaignade.SelectFirst()
    End Sub

    Private Sub ChargeCboCboKmPlongee()
        Me.CboKmPlongee.ShowListeNombres(m_filtreCbo)
        Me.CboKmPlongee.SelectFirst()
    End Sub

    Private Sub ChargeCboCboKmSportAerien()
        Me.CboKmSportAerien.ShowListeNombres(m_filtreCbo)
        Me.CboKmSportAerien.SelectFirst()
    End Sub

    Private Sub ChargeCboCboKmSportNautique()
        Me.CboKmSportNautique.ShowListeNombres(m_filtreCbo)
        Me.CboKmSportNautique.SelectFirst()
    End Sub

    Private Sub ChargeCboCboKmSkiFond()
        Me.CboKmSkiFond.ShowListeNombres(m_filtreCbo)
        Me.CboKmSkiFond.SelectFirst()
    End Sub

    Private Sub ChargeCboCboKmSkiPiste()
        Me.CboKmSkiPiste.ShowListeNombres(m_filtreCbo)
        Me.CboKmSkiPiste.SelectFirst()
    End Sub

    Private Sub ChargeCboCboKmEscalade()
        Me.CboKmEscalade.ShowListeNombres(m_filtreCbo)
        Me.CboKmEscalade.SelectFirst()
    End Sub

    Private Sub ChargeCboCboKmPeche()
        Me.CboKmPeche.ShowListeNombres(m_filtreCbo)
        Me.CboKmPeche.SelectFirst()
    End Sub

    Private Sub ChargeCboCboKmCommerce()
        Me.CboKmCommerce.ShowListeNombres(m_filtreCbo)
        Me.CboKmCommerce.SelectFirst()
    End Sub

    Private Sub ChargeCboCboKmGare()
        Me.CboKmGare.ShowListeNombres(m_filtreCbo)
        Me.CboKmGare.SelectFirst()
    End Sub

    Private Sub ChargeCboCboKmAeroport()
        Me.CboKmAeroport.ShowListeNombres(m_filtreCbo)
        Me.CboKmAeroport.SelectFirst()
    End Sub

    Private Sub ChargeCboCboKmMetro()
        Me.CboKmMetro.ShowListeNombres(m_filtreCbo)
        Me.CboKmMetro.SelectFirst()
    End Sub

    Private Sub ChargeCboCboKmDiscotheque()
        Me.CboKmDiscotheque.ShowListeNombres(m_filtreCbo)
        Me.CboKmDiscotheque.SelectFirst()
    End Sub

    Private Sub ChargeCboCboKmPiscine()
        Me.CboKmPiscine.ShowListeNombres(m_filtreCbo)
        Me.CboKmPiscine.SelectFirst()
    End Sub

    Private Sub ChargeCboCboKmRestaurant()
        Me.CboKmRestaurant.ShowListeNombres(m_filtreCbo)
        Me.CboKmRestaurant.SelectFirst()
    End Sub

    Private Sub ChargeCboCboKmThalasso()
        Me.CboKmThalasso.ShowListeNombres(m_filtreCbo)
        Me.CboKmThalasso.SelectFirst()
    End Sub

    Private Sub ChargeCboCboKmCboKmDiscotheque()
        Me.CboKmDiscotheque.ShowListeNombres(m_filtreCbo)
        Me.CboKmDiscotheque.SelectFirst()
    End Sub

    Private Sub ChargeCboCboKmCasino()
        Me.CboKmCasino.ShowListeNombres(m_filtreCbo)
        Me.CboKmCasino.SelectFirst()
    End Sub

    ''' <summary>
    ''' Like every fill method, this one is private and reached only through ChargeAllCboKm.
    ''' performLoad is therefore the only public way to refill the km combos.
    ''' </summary>
    Private Sub ChargeCboCboKmFerme()
        Me.CboKmFerme.ShowListeNombres(m_filtreCbo)
        Me.CboKmFerme.SelectFirst()
    End Sub

    ''' <summary>
    ''' Each row's combo and its two labels ("à - de" before, "km" after) follow the checkbox. The
    ''' designer starts them disabled and hidden, and the handler switches Enabled and Visible
    ''' together. Hiding leaves the combo's selection as it was; UpdateTabControlData ignores it for
    ''' an unticked row.
    ''' </summary>
    Private Sub ChkProximiteMer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProximiteMer.CheckedChanged
        ' Checked is read from the checkbox itself, not from sender. The handler gives the same
        ' result whether the user clicked the box or ShowTabControlData assigned Checked.
        If Me.ChkProximiteMer.Checked Then
            Me.CboKmMer.Enabled = True
            Me.CboKmMer.Visible = True

            ' Both labels follow the combo's state, so the text around a row's distance never
            ' stays on screen while the combo itself is hidden.
            Me.LabelMer1.Enabled = True
            Me.LabelMer2.Enabled = True
            Me.LabelMer1.Visible = True
            Me.LabelMer2.Visible = True
        Else
            ' The Else branch mirrors the Then branch control by control. A control added to this
            ' row must be set in both branches, or it stays visible or enabled after the box is
            ' unticked.
            Me.CboKmMer.Enabled = False
            Me.CboKmMer.Visible = False

            Me.LabelMer1.Enabled = False
            Me.LabelMer2.Enabled = False
            Me.LabelMer1.Visible = False
            Me.LabelMer2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Handlers are bound through the Handles clause, not by their method names, which do not
    ''' always match the checkbox they serve. Renaming a checkbox means updating the clause.
    ''' </summary>
    Private Sub chkLoisirMontagne_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProximiteMontagne.CheckedChanged
        ' The checkbox is declared with a lower-case prefix, chkProximiteMontagne. VB identifiers
        ' are case-insensitive, so this spelling refers to the same control and binds normally.
        If Me.chkProximiteMontagne.Checked Then
            Me.CboKmMontagne.Enabled = True
            Me.CboKmMontagne.Visible = True

            Me.LabelMontagne1.Enabled = True
            Me.LabelMontagne2.Enabled = True
            Me.LabelMontagne1.Visible = True
            Me.LabelMontagne2.Visible = True
        Else
            Me.CboKmMontagne.Enabled = False
            Me.CboKmMontagne.Visible = False

            Me.LabelMontagne1.Enabled = False
            Me.LabelMontagne2.Enabled = False
            Me.LabelMontagne1.Visible = False
            Me.LabelMontagne2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Handler named ChkLoisirLac serves ChkProximiteLac. Apart from the names, its body follows
    ''' the Mer handler exactly: combo first, then both labels, in both branches.
    ''' </summary>
    Private Sub ChkLoisirLac_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProximiteLac.CheckedChanged
        If Me.ChkProximiteLac.Checked Then
            Me.CboKmLac.Enabled = True
            Me.CboKmLac.Visible = True

            Me.LabelLac1.Enabled = True
            Me.LabelLac2.Enabled = True
            Me.LabelLac1.Visible = True
            Me.LabelLac2.Visible = True
        Else
            Me.CboKmLac.Enabled = False
            Me.CboKmLac.Visible = False

            Me.LabelLac1.Enabled = False
            Me.LabelLac2.Enabled = False
            Me.LabelLac1.Visible = False
            Me.LabelLac2.Visible = False
        End If
    End Sub

    Private Sub ChkLoisirRiviere_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProximiteRiviere.CheckedChanged
        If Me.ChkProximiteRiviere.Checked Then
            Me.CboKmRiviere.Enabled = True
            Me.CboKmRiviere.Visible = True

            Me.LabelRiviere1.Enabled = True
            Me.LabelRiviere2.Enabled = True
            Me.LabelRiviere1.Visible = True
            Me.LabelRiviere2.Visible = True
        Else
            Me.CboKmRiviere.Enabled = False
            Me.CboKmRiviere.Visible = False

            Me.LabelRiviere1.Enabled = False
            Me.LabelRiviere2.Enabled = False
            Me.LabelRiviere1.Visible = False
            Me.LabelRiviere2.Visible = False
        End If
    End Sub

    Private Sub ChkCampagne_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProximiteCampagne.CheckedChanged
        If Me.ChkProximiteCampagne.Checked Then
            Me.CboKmCampagne.Enabled = True
            Me.CboKmCampagne.Visible = True

            Me.LabelCampagne1.Enabled = True
            Me.LabelCampagne2.Enabled = True
            Me.LabelCampagne1.Visible = True
            Me.LabelCampagne2.Visible = True
        Else
            Me.CboKmCampagne.Enabled = False
            Me.CboKmCampagne.Visible = False

            Me.LabelCampagne1.Enabled = False
            Me.LabelCampagne2.Enabled = False
            Me.LabelCampagne1.Visible = False
            Me.LabelCampagne2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' This row's controls use ForetParc, while the matching BienImmobilier members are
    ''' ProximiteForet and KmProximiteForet. That mapping is made only in ShowTabControlData and
    ''' UpdateTabControlData.
    ''' </summary>
    Private Sub ChkForetParc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProximiteForetParc.CheckedChanged
        If Me.ChkProximiteForetParc.Checked Then
            Me.CboKmForetParc.Enabled = True
            Me.CboKmForetParc.Visible = True

            Me.LabelForetParc1.Enabled = True
            Me.LabelForetParc2.Enabled = True
            Me.LabelForetParc1.Visible = True
            Me.LabelForetParc2.Visible = True
        Else
            Me.CboKmForetParc.Enabled = False
            Me.CboKmForetParc.Visible = False

            Me.LabelForetParc1.Enabled = False
            Me.LabelForetParc2.Enabled = False
            Me.LabelForetParc1.Visible = False
            Me.LabelForetParc2.Visible = False
        End If
    End Sub

    Private Sub ChkEquitation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProximiteEquitation.CheckedChanged
        If Me.ChkProximiteEquitation.Checked Then
            Me.CboKmEquitation.Enabled = True
            Me.CboKmEquitation.Visible = True

            Me.LabelEquitation1.Enabled = True
            Me.LabelEquitation2.Enabled = True
            Me.LabelEquitation1.Visible = True
            Me.LabelEquitation2.Visible = True
        Else
            Me.CboKmEquitation.Enabled = False
            Me.CboKmEquitation.Visible = False

            Me.LabelEquitation1.Enabled = False
            Me.LabelEquitation2.Enabled = False
            Me.LabelEquitation1.Visible = False
            Me.LabelEquitation2.Visible = False
        End If
    End Sub

    Private Sub ChkVelo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProximiteVelo.CheckedChanged
        If Me.ChkProximiteVelo.Checked Then
            Me.CboKmVelo.Enabled = True
            Me.CboKmVelo.Visible = True

            Me.LabelVelo1.Enabled = True
            Me.LabelVelo2.Enabled = True
            Me.LabelVelo1.Visible = True
            Me.LabelVelo2.Visible = True
        Else
            Me.CboKmVelo.Enabled = False
            Me.CboKmVelo.Visible = False

            Me.LabelVelo1.Enabled = False
            Me.LabelVelo2.Enabled = False
            Me.LabelVelo1.Visible = False
            Me.LabelVelo2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' This row's labels are LabelRando1 and LabelRando2, shorter than the checkbox and combo
    ''' names. A search on Randonnee finds the checkbox and combo but not the labels.
    ''' </summary>
    Private Sub ChkRandonnee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProximiteRandonnee.CheckedChanged
        If Me.ChkProximiteRandonnee.Checked Then
            Me.CboKmRandonnee.Enabled = True
            Me.CboKmRandonnee.Visible = True

            Me.LabelRando1.Enabled = True
            Me.LabelRando2.Enabled = True
            Me.LabelRando1.Visible = True
            Me.LabelRando2.Visible = True
        Else
            Me.CboKmRandonnee.Enabled = False
            Me.CboKmRandonnee.Visible = False

            Me.LabelRando1.Enabled = False
            Me.LabelRando2.Enabled = False
            Me.LabelRando1.Visible = False
            Me.LabelRando2.Visible = False
        End If
    End Sub

    Private Sub ChkTennis_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProximiteTennis.CheckedChanged
        If Me.ChkProximiteTennis.Checked Then
            Me.CboKmTennis.Enabled = True
            Me.CboKmTennis.Visible = True

            Me.LabelTennis1.Enabled = True
            Me.LabelTennis2.Enabled = True
            Me.LabelTennis1.Visible = True
            Me.LabelTennis2.Visible = True
        Else
            Me.CboKmTennis.Enabled = False
            Me.CboKmTennis.Visible = False

            Me.LabelTennis1.Enabled = False
            Me.LabelTennis2.Enabled = False
            Me.LabelTennis1.Visible = False
            Me.LabelTennis2.Visible = False
        End If
    End Sub

    Private Sub ChkBaignade_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProximiteBaignade.CheckedChanged
        If Me.ChkProximiteBaignade.Checked Then
            Me.CboKmBaignade.Enabled = True
            Me.CboKmBaignade.Visible = True

            Me.LabelBaignade1.Enabled = True
            Me.LabelBaignade2.Enabled = True
            Me.LabelBaignade1.Visible = True
            Me.LabelBaignade2.Visible = True
        Else
            Me.CboKmBaignade.Enabled = False
            Me.CboKmBaignade.Visible = False

            Me.LabelBaignade1.Enabled = False
            Me.LabelBaignade2.Enabled = False
            Me.LabelBaignade1.Visible = False
            Me.LabelBaignade2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Each handler is bound to one checkbox and sets only its own row's controls. Ticking or
    ''' unticking one place never shows, hides or resets another row.
    ''' </summary>
    Private Sub ChkPlongee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProximitePlongee.CheckedChanged
        If Me.ChkProximitePlongee.Checked Then
            Me.CboKmPlongee.Enabled = True
            Me.CboKmPlongee.Visible = True

            Me.LabelPlongee1.Enabled = True
            Me.LabelPlongee2.Enabled = True
            Me.LabelPlongee1.Visible = True
            Me.LabelPlongee2.Visible = True
        Else
            Me.CboKmPlongee.Enabled = False
            Me.CboKmPlongee.Visible = False

            Me.LabelPlongee1.Enabled = False
            Me.LabelPlongee2.Enabled = False
            Me.LabelPlongee1.Visible = False
            Me.LabelPlongee2.Visible = False
        End If
    End Sub

    Private Sub ChkSportAerien_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProximiteSportAerien.CheckedChanged
        If Me.ChkProximiteSportAerien.Checked Then
            Me.CboKmSportAerien.Enabled = True
            Me.CboKmSportAerien.Visible = True

            Me.LabelSportAerien1.Enabled = True
            Me.LabelSportAerien2.Enabled = True
            Me.LabelSportAerien1.Visible = True
            Me.LabelSportAerien2.Visible = True
        Else
            Me.CboKmSportAerien.Enabled = False
            Me.CboKmSportAerien.Visible = False

            Me.LabelSportAerien1.Enabled = False
            Me.LabelSportAerien2.Enabled = False
            Me.LabelSportAerien1.Visible = False
            Me.LabelSportAerien2.Visible = False
        End If
    End Sub

    Private Sub ChkSportNautique_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProximiteSportNautique.CheckedChanged
        If Me.ChkProximiteSportNautique.Checked Then
            Me.CboKmSportNautique.Enabled = True
            Me.CboKmSportNautique.Visible = True

            Me.LabelSportNautique1.Enabled = True
            Me.LabelSportNautique2.Enabled = True
            Me.LabelSportNautique1.Visible = True
            Me.LabelSportNautique2.Visible = True
        Else
            Me.CboKmSportNautique.Enabled = False
            Me.CboKmSportNautique.Visible = False

            Me.LabelSportNautique1.Enabled = False
            Me.LabelSportNautique2.Enabled = False
            Me.LabelSportNautique1.Visible = False
            Me.LabelSportNautique2.Visible = False
        End If
    End Sub

    Private Sub ChkSkiFond_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProximiteSkiFond.CheckedChanged
        If Me.ChkProximiteSkiFond.Checked Then
            Me.CboKmSkiFond.Enabled = True
            Me.CboKmSkiFond.Visible = True

            Me.LabelSkiFond1.Enabled = True
            Me.LabelSkiFond2.Enabled = True
            Me.LabelSkiFond1.Visible = True
            Me.LabelSkiFond2.Visible = True
        Else
            Me.CboKmSkiFond.Enabled = False
            Me.CboKmSkiFond.Visible = False

            Me.LabelSkiFond1.Enabled = False
            Me.LabelSkiFond2.Enabled = False
            Me.LabelSkiFond1.Visible = False
            Me.LabelSkiFond2.Visible = False
        End If
    End Sub

    Private Sub ChkSkiPiste_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProximiteSkiPiste.CheckedChanged
        If Me.ChkProximiteSkiPiste.Checked Then
            Me.CboKmSkiPiste.Enabled = True
            Me.CboKmSkiPiste.Visible = True

            Me.LabelSkiPiste1.Enabled = True
            Me.LabelSkiPiste2.Enabled = True
            Me.LabelSkiPiste1.Visible = True
            Me.LabelSkiPiste2.Visible = True
        Else
            Me.CboKmSkiPiste.Enabled = False
            Me.CboKmSkiPiste.Visible = False

            Me.LabelSkiPiste1.Enabled = False
            Me.LabelSkiPiste2.Enabled = False
            Me.LabelSkiPiste1.Visible = False
            Me.LabelSkiPiste2.Visible = False
        End If
    End Sub

    Private Sub ChkEscalade_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProximiteEscalade.CheckedChanged
        If Me.ChkProximiteEscalade.Checked Then
            Me.CboKmEscalade.Enabled = True
            Me.CboKmEscalade.Visible = True

            Me.LabelEscalade1.Enabled = True
            Me.LabelEscalade2.Enabled = True
            Me.LabelEscalade1.Visible = True
            Me.LabelEscalade2.Visible = True
        Else
            Me.CboKmEscalade.Enabled = False
            Me.CboKmEscalade.Visible = False

            Me.LabelEscalade1.Enabled = False
            Me.LabelEscalade2.Enabled = False
            Me.LabelEscalade1.Visible = False
            Me.LabelEscalade2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for this row: visibility and enabled state change together, and the combo's
    ''' list is left as ChargeAllCboKm built it.
    ''' </summary>
    Private Sub ChkPeche_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProximitePeche.CheckedChanged
        If Me.ChkProximitePeche.Checked Then
            Me.CboKmPeche.Enabled = True
            Me.CboKmPeche.Visible = True

            Me.LabelPeche1.Enabled = True
            Me.LabelPeche2.Enabled = True
            Me.LabelPeche1.Visible = True
            Me.LabelPeche2.Visible = True
        Else
            Me.CboKmPeche.Enabled = False
            Me.CboKmPeche.Visible = False

            Me.LabelPeche1.Enabled = False
            Me.LabelPeche2.Enabled = False
            Me.LabelPeche1.Visible = False
            Me.LabelPeche2.Visible = False
        End If
    End Sub


    Private Sub ChkCommerce_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProximiteCommerce.CheckedChanged
        If Me.ChkProximiteCommerce.Checked Then
            Me.CboKmCommerce.Enabled = True
            Me.CboKmCommerce.Visible = True

            Me.LabelCommerce1.Enabled = True
            Me.LabelCommerce2.Enabled = True
            Me.LabelCommerce1.Visible = True
            Me.LabelCommerce2.Visible = True
        Else
            Me.CboKmCommerce.Enabled = False
            Me.CboKmCommerce.Visible = False

            Me.LabelCommerce1.Enabled = False
            Me.LabelCommerce2.Enabled = False
            Me.LabelCommerce1.Visible = False
            Me.LabelCommerce2.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Nothing in these handlers writes to CurrentBienImmo. Ticking or unticking changes only what
    ''' is on screen; the property's flags and distances change only when UpdateTabControlData runs.
    ''' </summary>
    Private Sub ChkGare_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProximiteGare.CheckedChanged
        If Me.ChkProximiteGare.Checked Then
            Me.CboKmGare.Enabled = True
            Me.CboKmGare.Visible = True

            Me.LabelGare1.Enabled = True
            Me.LabelGare2.Enabled = True
            Me.LabelGare1.Visible = True
            Me.LabelGare2.Visible = True
        Else
            Me.CboKmGare.Enabled = False
            Me.CboKmGare.Visible = False

            Me.LabelGare1.Enabled = False
            Me.LabelGare2.Enabled = False
            Me.LabelGare1.Visible = False
            Me.LabelGare2.Visible = False
        End If
    End Sub

    Private Sub ChkAeroport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProximiteAeroport.CheckedChanged
        If Me.ChkProximiteAeroport.Checked Then
            Me.CboKmAeroport.Enabled = True
            Me.CboKmAeroport.Visible = True

            Me.LabelAeroport1.Enabled = True
            Me.LabelAeroport2.Enabled = True
            Me.LabelAeroport1.Visible = True
            Me.LabelAeroport2.Visible = True
        Else
            Me.CboKmAeroport.Enabled = False
            Me.CboKmAeroport.Visible = False

            Me.LabelAeroport1.Enabled = False
            Me.LabelAeroport2.Enabled = False
            Me.LabelAeroport1.Visible = False
            Me.LabelAeroport2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The Else branch has an extra blank line here, as in the handlers that follow; the statements
    ''' themselves match the earlier rows.
    ''' </summary>
    Private Sub ChkMetro_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProximiteMetro.CheckedChanged
        If Me.ChkProximiteMetro.Checked Then
            Me.CboKmMetro.Enabled = True
            Me.CboKmMetro.Visible = True

            Me.LabelMetro1.Enabled = True
            Me.LabelMetro2.Enabled = True
            Me.LabelMetro1.Visible = True
            Me.LabelMetro2.Visible = True
        Else
            Me.CboKmMetro.Enabled = False
            Me.CboKmMetro.Visible = False


            Me.LabelMetro1.Enabled = False
            Me.LabelMetro2.Enabled = False
            Me.LabelMetro1.Visible = False
            Me.LabelMetro2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The combo is hidden without being reset. If the box is ticked again before saving,
    ''' UpdateTabControlData reads whatever entry the combo held when it was hidden.
    ''' </summary>
    Private Sub ChkDiscotheque_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProximiteDiscotheque.CheckedChanged
        If Me.ChkProximiteDiscotheque.Checked Then
            Me.CboKmDiscotheque.Enabled = True
            Me.CboKmDiscotheque.Visible = True

            Me.LabelDiscotheque1.Enabled = True
            Me.LabelDiscotheque2.Enabled = True
            Me.LabelDiscotheque1.Visible = True
            Me.LabelDiscotheque2.Visible = True
        Else
            Me.CboKmDiscotheque.Enabled = False
            Me.CboKmDiscotheque.Visible = False


            Me.LabelDiscotheque1.Enabled = False
            Me.LabelDiscotheque2.Enabled = False
            Me.LabelDiscotheque1.Visible = False
            Me.LabelDiscotheque2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' This row's labels are named LabelLoisirPiscine1 and LabelLoisirPiscine2, not LabelPiscine.
    ''' Keep that spelling when editing the row, or the labels no longer follow the checkbox.
    ''' </summary>
    Private Sub ChkPiscineLoisir_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProximitePiscine.CheckedChanged
        If Me.ChkProximitePiscine.Checked Then
            Me.CboKmPiscine.Enabled = True
            Me.CboKmPiscine.Visible = True

            Me.LabelLoisirPiscine1.Enabled = True
            Me.LabelLoisirPiscine2.Enabled = True
            Me.LabelLoisirPiscine1.Visible = True
            Me.LabelLoisirPiscine2.Visible = True
        Else
            Me.CboKmPiscine.Enabled = False
            Me.CboKmPiscine.Visible = False


            Me.LabelLoisirPiscine1.Enabled = False
            Me.LabelLoisirPiscine2.Enabled = False
            Me.LabelLoisirPiscine1.Visible = False
            Me.LabelLoisirPiscine2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The handler is spelled ChRestaurant, but the Handles clause ties it to
    ''' ChkProximiteRestaurant. Its body changes only the restaurant row's combo and labels.
    ''' </summary>
    Private Sub ChRestaurant_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProximiteRestaurant.CheckedChanged
        If Me.ChkProximiteRestaurant.Checked Then
            Me.CboKmRestaurant.Enabled = True
            Me.CboKmRestaurant.Visible = True

            Me.LabelRestaurant1.Enabled = True
            Me.LabelRestaurant2.Enabled = True
            Me.LabelRestaurant1.Visible = True
            Me.LabelRestaurant2.Visible = True
        Else
            Me.CboKmRestaurant.Enabled = False
            Me.CboKmRestaurant.Visible = False


            Me.LabelRestaurant1.Enabled = False
            Me.LabelRestaurant2.Enabled = False
            Me.LabelRestaurant1.Visible = False
            Me.LabelRestaurant2.Visible = False
        End If
    End Sub

    Private Sub Chkthalasso_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProximiteThalasso.CheckedChanged
        If Me.ChkProximiteThalasso.Checked Then
            Me.CboKmThalasso.Enabled = True
            Me.CboKmThalasso.Visible = True

            Me.LabelThalasso1.Enabled = True
            Me.LabelThalasso2.Enabled = True
            Me.LabelThalasso1.Visible = True
            Me.LabelThalasso2.Visible = True
        Else
            Me.CboKmThalasso.Enabled = False
            Me.CboKmThalasso.Visible = False


            Me.LabelThalasso1.Enabled = False
            Me.LabelThalasso2.Enabled = False
            Me.LabelThalasso1.Visible = False
            Me.LabelThalasso2.Visible = False
        End If
    End Sub

    Private Sub ChkCasino_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProximiteCasino.CheckedChanged
        If Me.ChkProximiteCasino.Checked Then
            Me.CboKmCasino.Enabled = True
            Me.CboKmCasino.Visible = True

            Me.LabelCasino1.Enabled = True
            Me.LabelCasino2.Enabled = True
            Me.LabelCasino1.Visible = True
            Me.LabelCasino2.Visible = True
        Else
            Me.CboKmCasino.Enabled = False
            Me.CboKmCasino.Visible = False


            Me.LabelCasino1.Enabled = False
            Me.LabelCasino2.Enabled = False
            Me.LabelCasino1.Visible = False
            Me.LabelCasino2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as every row above. When adding a row, copy this handler and rename all five
    ''' controls it touches: the checkbox, the combo and both labels.
    ''' </summary>
    Private Sub ChkFerme_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProximiteFerme.CheckedChanged
        If Me.ChkProximiteFerme.Checked Then
            Me.CboKmFerme.Enabled = True
            Me.CboKmFerme.Visible = True

            Me.LabelFerme1.Enabled = True
            Me.LabelFerme2.Enabled = True
            Me.LabelFerme1.Visible = True
            Me.LabelFerme2.Visible = True
        Else
            Me.CboKmFerme.Enabled = False
            Me.CboKmFerme.Visible = False


            Me.LabelFerme1.Enabled = False
            Me.LabelFerme2.Enabled = False
            Me.LabelFerme1.Visible = False
            Me.LabelFerme2.Visible = False
        End If
    End Sub
#End Region

#Region " Gestion des données courantes"
    ''' <summary>
    ''' Copies the current property into the controls. CurrentBienImmo must be set first; otherwise
    ''' the exception is thrown before any control is touched.
    ''' </summary>
    Public Sub ShowTabControlData()
        ' The exception is raised explicitly with its own message instead of waiting for the first
        ' member access. A caller that catches NullReferenceException gets this text.
        If m_CurrentBienImmo Is Nothing Then
            Throw New System.NullReferenceException("Aucun bien assigné au control")
        End If


        ' Checkboxes are set before any distance. Changing Checked raises CheckedChanged, which
        ' shows or hides the matching combo and labels, and the km blocks below read Checked to
        ' decide what to load. The event fires only when the value actually changes, so a row
        ' already in that state keeps the visibility it got from its last change.
        Me.ChkProximiteMer.Checked = m_CurrentBienImmo.ProximiteMer
        ' Same lower-case checkbox name as in its handler; VB resolves it to the declared control
        ' regardless of case.
        Me.chkProximiteMontagne.Checked = m_CurrentBienImmo.ProximiteMontagne
        Me.ChkProximiteLac.Checked = m_CurrentBienImmo.ProximiteLac
        Me.ChkProximiteRiviere.Checked = m_CurrentBienImmo.ProximiteRiviere

        Me.ChkProximiteCampagne.Checked = m_CurrentBienImmo.ProximiteCampagne
        ' The ForetParc checkbox takes its value from ProximiteForet. The control and property
        ' names differ, so renaming either side means updating this line and its counterpart in
        ' UpdateTabControlData.
        Me.ChkProximiteForetParc.Checked = m_CurrentBienImmo.ProximiteForet

        Me.ChkProximiteEquitation.Checked = m_CurrentBienImmo.ProximiteEquitation
        Me.ChkProximiteVelo.Checked = m_CurrentBienImmo.ProximiteVelo
        Me.ChkProximiteRandonnee.Checked = m_CurrentBienImmo.ProximiteRandonnee
        Me.ChkProximiteTennis.Checked = m_CurrentBienImmo.ProximiteTennis
        Me.ChkProximiteBaignade.Checked = m_CurrentBienImmo.ProximiteBaignade
        Me.ChkProximitePlongee.Checked = m_CurrentBienImmo.ProximitePlongee

        Me.ChkProximiteSportAerien.Checked = m_CurrentBienImmo.ProximiteSportAerien
        Me.ChkProximiteSportNautique.Checked = m_CurrentBienImmo.ProximiteSportNautique
        Me.ChkProximiteSkiFond.Checked = m_CurrentBienImmo.ProximiteSkiFond
        Me.ChkProximiteSkiPiste.Checked = m_CurrentBienImmo.ProximiteSkiPiste
        Me.ChkProximiteEscalade.Checked = m_CurrentBienImmo.ProximiteEscalade
        Me.ChkProximitePeche.Checked = m_CurrentBienImmo.ProximitePeche

        Me.ChkProximiteSportAerien.Checked = m_CurrentBienImmo.ProximiteSportAerien
        Me.ChkProximiteCommerce.Checked = m_CurrentBienImmo.ProximiteCommerce
        Me.ChkProximiteGare.Checked = m_CurrentBienImmo.ProximiteGare
        Me.ChkProximiteAeroport.Checked = m_CurrentBienImmo.ProximiteAeroport
        Me.ChkProximiteMetro.Checked = m_CurrentBienImmo.ProximiteMetro
        Me.ChkProximiteDiscotheque.Checked = m_CurrentBienImmo.ProximiteDiscotheque

        Me.ChkProximitePiscine.Checked = m_CurrentBienImmo.ProximitePiscine
        Me.ChkProximiteRestaurant.Checked = m_CurrentBienImmo.ProximiteRestaurant

        Me.ChkProximiteThalasso.Checked = m_CurrentBienImmo.ProximiteThalasso
        Me.ChkProximiteCasino.Checked = m_CurrentBienImmo.ProximiteCasino
        Me.ChkProximiteFerme.Checked = m_CurrentBienImmo.ProximiteFerme


        ' A ticked row shows its stored distance. An unticked row's combo is set to 0 whatever
        ' distance the property holds, so a stored distance behind an unticked box is not
        ' displayed.
        If Me.ChkProximiteMer.Checked Then
            ' Example: ProximiteMer is True and KmProximiteMer is 5. The Checked assignment above
            ' made the combo visible, and this call asks it to show 5. UpdateTabControlData later
            ' reads the same value back through SelectedNombre.
            Me.CboKmMer.setValeurComboInteger(m_CurrentBienImmo.KmProximiteMer)
        Else
            ' Example: ProximiteMer is False and KmProximiteMer is 5. The combo is asked for 0,
            ' and a later UpdateTabControlData writes 0 because the box is unticked. The stored 5
            ' is therefore replaced on the next save.
            Me.CboKmMer.setValeurComboInteger(0)
        End If

        If Me.chkProximiteMontagne.Checked Then
            Me.CboKmMontagne.setValeurComboInteger(m_CurrentBienImmo.KmProximiteMontagne)
        Else
            Me.CboKmMontagne.setValeurComboInteger(0)
        End If

        If Me.ChkProximiteLac.Checked Then
            Me.CboKmLac.setValeurComboInteger(m_CurrentBienImmo.KmProximiteLac)
        Else
            Me.CboKmLac.setValeurComboInteger(0)
        End If

        If Me.ChkProximiteRiviere.Checked Then
            Me.CboKmRiviere.setValeurComboInteger(m_CurrentBienImmo.KmProximiteRiviere)
        Else
            Me.CboKmRiviere.setValeurComboInteger(0)
        End If

        If Me.ChkProximiteCampagne.Checked Then
            Me.CboKmCampagne.setValeurComboInteger(m_CurrentBienImmo.KmProximiteCampagne)
        Else
            Me.CboKmCampagne.setValeurComboInteger(0)
        End If

        If Me.ChkProximiteForetParc.Checked Then
            ' KmProximiteForet feeds the ForetParc combo, the same name mapping as for the
            ' checkbox above.
            Me.CboKmForetParc.setValeurComboInteger(m_CurrentBienImmo.KmProximiteForet)
        Else
            Me.CboKmForetParc.setValeurComboInteger(0)
        End If

        If Me.ChkProximiteEquitation.Checked Then
            Me.CboKmEquitation.setValeurComboInteger(m_CurrentBienImmo.KmProximiteEquitation)
        Else
            Me.CboKmEquitation.setValeurComboInteger(0)
        End If

        If Me.ChkProximiteVelo.Checked Then
            Me.CboKmVelo.setValeurComboInteger(m_CurrentBienImmo.KmProximiteVelo)
        Else
            Me.CboKmVelo.setValeurComboInteger(0)
        End If

        If Me.ChkProximiteRandonnee.Checked Then
            ' Same rule as the other rows: the distance is sent only when the property's flag, now
            ' copied into Checked, is True.
            Me.CboKmRandonnee.setValeurComboInteger(m_CurrentBienImmo.KmProximiteRandonnee)
        Else
            Me.CboKmRandonnee.setValeurComboInteger(0)
        End If

        If Me.ChkProximiteTennis.Checked Then
            Me.CboKmTennis.setValeurComboInteger(m_CurrentBienImmo.KmProximiteTennis)
        Else
            Me.CboKmTennis.setValeurComboInteger(0)
        End If

        If Me.ChkProximiteBaignade.Checked Then
            Me.CboKmBaignade.setValeurComboInteger(m_CurrentBienImmo.KmProximiteBaignade)
        Else
            Me.CboKmBaignade.setValeurComboInteger(0)
        End If

        If Me.ChkProximitePlongee.Checked Then
            Me.CboKmPlongee.setValeurComboInteger(m_CurrentBienImmo.KmProximitePlongee)
        Else
            Me.CboKmPlongee.setValeurComboInteger(0)
        End If

        If Me.ChkProximiteSportAerien.Checked Then
            Me.CboKmSportAerien.setValeurComboInteger(m_CurrentBienImmo.KmProximiteSportAerien)
        Else
            Me.CboKmSportAerien.setValeurComboInteger(0)
        End If

        If Me.ChkProximiteSportNautique.Checked Then
            Me.CboKmSportNautique.setValeurComboInteger(m_CurrentBienImmo.KmProximiteSportNautique)
        Else
            Me.CboKmSportNautique.setValeurComboInteger(0)
        End If

        If Me.ChkProximiteSkiFond.Checked Then
            Me.CboKmSkiFond.setValeurComboInteger(m_CurrentBienImmo.KmProximiteSkiFond)
        Else
            Me.CboKmSkiFond.setValeurComboInteger(0)
        End If

        If Me.ChkProximiteSkiPiste.Checked Then
            Me.CboKmSkiPiste.setValeurComboInteger(m_CurrentBienImmo.KmProximiteSkiPiste)
        Else
            Me.CboKmSkiPiste.setValeurComboInteger(0)
        End If

        If Me.ChkProximiteEscalade.Checked Then
            Me.CboKmEscalade.setValeurComboInteger(m_CurrentBienImmo.KmProximiteEscalade)
        Else
            Me.CboKmEscalade.setValeurComboInteger(0)
        End If

        If Me.ChkProximitePeche.Checked Then
            Me.CboKmPeche.setValeurComboInteger(m_CurrentBienImmo.KmProximitePeche)
        Else
            Me.CboKmPeche.setValeurComboInteger(0)
        End If

        If Me.ChkProximiteCommerce.Checked Then
            Me.CboKmCommerce.setValeurComboInteger(m_CurrentBienImmo.KmProximiteCommerce)
        Else
            Me.CboKmCommerce.setValeurComboInteger(0)
        End If

        If Me.ChkProximiteGare.Checked Then
            Me.CboKmGare.setValeurComboInteger(m_CurrentBienImmo.KmProximiteGare)
        Else
            Me.CboKmGare.setValeurComboInteger(0)
        End If

        If Me.ChkProximiteAeroport.Checked Then
            Me.CboKmAeroport.setValeurComboInteger(m_CurrentBienImmo.KmProximiteAeroport)
        Else
            Me.CboKmAeroport.setValeurComboInteger(0)
        End If

        If Me.ChkProximiteMetro.Checked Then
            Me.CboKmMetro.setValeurComboInteger(m_CurrentBienImmo.KmProximiteMetro)
        Else
            Me.CboKmMetro.setValeurComboInteger(0)
        End If

        If Me.ChkProximiteDiscotheque.Checked Then
            ' Checked is read back from the control assigned in the first half of this method. The
            ' branch therefore follows the property's own flag and not any earlier user click.
            Me.CboKmDiscotheque.setValeurComboInteger(m_CurrentBienImmo.KmProximiteDiscotheque)
        Else
            Me.CboKmDiscotheque.setValeurComboInteger(0)
        End If

        If Me.ChkProximitePiscine.Checked Then
            Me.CboKmPiscine.setValeurComboInteger(m_CurrentBienImmo.KmProximitePiscine)
        Else
            Me.CboKmPiscine.setValeurComboInteger(0)
        End If

        If Me.ChkProximiteRestaurant.Checked Then
            Me.CboKmRestaurant.setValeurComboInteger(m_CurrentBienImmo.KmProximiteRestaurant)
        Else
            Me.CboKmRestaurant.setValeurComboInteger(0)
        End If

        If Me.ChkProximiteThalasso.Checked Then
            Me.CboKmThalasso.setValeurComboInteger(m_CurrentBienImmo.KmProximiteThalasso)
        Else
            Me.CboKmThalasso.setValeurComboInteger(0)
        End If

        If Me.ChkProximiteCasino.Checked Then
            Me.CboKmCasino.setValeurComboInteger(m_CurrentBienImmo.KmProximiteCasino)
        Else
            Me.CboKmCasino.setValeurComboInteger(0)
        End If

        If Me.ChkProximiteFerme.Checked Then
            ' After this block, each km combo has received a setValeurComboInteger call, either
            ' with the stored distance or with 0. For these rows, that call decides what is shown
            ' instead of the SelectFirst done in performLoad.
            Me.CboKmFerme.setValeurComboInteger(m_CurrentBienImmo.KmProximiteFerme)
        Else
            Me.CboKmFerme.setValeurComboInteger(0)
        End If


        ' Assigning Nothing to TextBox.Text leaves an empty box. A property with no text therefore
        ' comes back from UpdateTabControlData as an empty string rather than Nothing.
        Me.txtComplementProximitr.Text = m_CurrentBienImmo.ProximiteComplement
        ' Both text boxes are independent of every checkbox, so they are filled whatever the rows
        ' hold.
        Me.TxtEvtConnus.Text = m_CurrentBienImmo.ProximiteEventConnu
    End Sub

    ''' <summary>
    ''' Copies the controls back into CurrentBienImmo. Nothing else is written here. There is no
    ''' Nothing check of its own, so CurrentBienImmo must be set, or the first assignment raises
    ''' NullReferenceException.
    ''' </summary>
    Public Sub UpdateTabControlData()
        ' Unlike ShowTabControlData, there is no explicit guard here. All checkbox flags are
        ' written before any km conversion, so an exception in a later CShort still leaves every
        ' flag updated.
        Me.m_CurrentBienImmo.ProximiteMer = Me.ChkProximiteMer.Checked
        Me.m_CurrentBienImmo.ProximiteMontagne = Me.chkProximiteMontagne.Checked
        Me.m_CurrentBienImmo.ProximiteLac = Me.ChkProximiteLac.Checked
        Me.m_CurrentBienImmo.ProximiteRiviere = Me.ChkProximiteRiviere.Checked

        Me.m_CurrentBienImmo.ProximiteCampagne = Me.ChkProximiteCampagne.Checked
        ' The ForetParc checkbox is written to ProximiteForet, matching the mapping used when the
        ' tab was shown.
        Me.m_CurrentBienImmo.ProximiteForet = Me.ChkProximiteForetParc.Checked

        Me.m_CurrentBienImmo.ProximiteEquitation = Me.ChkProximiteEquitation.Checked
        Me.m_CurrentBienImmo.ProximiteVelo = Me.ChkProximiteVelo.Checked
        Me.m_CurrentBienImmo.ProximiteRandonnee = Me.ChkProximiteRandonnee.Checked
        Me.m_CurrentBienImmo.ProximiteTennis = Me.ChkProximiteTennis.Checked
        Me.m_CurrentBienImmo.ProximiteBaignade = Me.ChkProximiteBaignade.Checked
        Me.m_CurrentBienImmo.ProximitePlongee = Me.ChkProximitePlongee.Checked

        Me.m_CurrentBienImmo.ProximiteSportAerien = Me.ChkProximiteSportAerien.Checked
        Me.m_CurrentBienImmo.ProximiteSportNautique = Me.ChkProximiteSportNautique.Checked
        Me.m_CurrentBienImmo.ProximiteSkiFond = Me.ChkProximiteSkiFond.Checked
        Me.m_CurrentBienImmo.ProximiteSkiPiste = Me.ChkProximiteSkiPiste.Checked
        Me.m_CurrentBienImmo.ProximiteEscalade = Me.ChkProximiteEscalade.Checked
        Me.m_CurrentBienImmo.ProximiteSportAerien = Me.ChkProximiteSportAerien.Checked

        Me.m_CurrentBienImmo.ProximitePeche = Me.ChkProximitePeche.Checked
        Me.m_CurrentBienImmo.ProximiteCommerce = Me.ChkProximiteCommerce.Checked
        Me.m_CurrentBienImmo.ProximiteGare = Me.ChkProximiteGare.Checked
        Me.m_CurrentBienImmo.ProximiteAeroport = Me.ChkProximiteAeroport.Checked
        Me.m_CurrentBienImmo.ProximiteMetro = Me.ChkProximiteMetro.Checked
        Me.m_CurrentBienImmo.ProximiteDiscotheque = Me.ChkProximiteDiscotheque.Checked

        Me.m_CurrentBienImmo.ProximitePiscine = Me.ChkProximitePiscine.Checked
        Me.m_CurrentBienImmo.ProximiteRestaurant = Me.ChkProximiteRestaurant.Checked

        Me.m_CurrentBienImmo.ProximiteThalasso = Me.ChkProximiteThalasso.Checked
        Me.m_CurrentBienImmo.ProximiteCasino = Me.ChkProximiteCasino.Checked
        Me.m_CurrentBienImmo.ProximiteFerme = Me.ChkProximiteFerme.Checked

        ' The same rule holds for every km field: the distance is kept only when its box is
        ' ticked, otherwise 0 is written. An unticked row is saved as 0 whatever its hidden combo
        ' still shows.
        If Me.ChkProximiteMer.Checked Then
            ' CShort narrows the combo value to Short. Under VB's default overflow checking, a
            ' value outside -32768..32767 raises OverflowException. The fields assigned before
            ' that point stay written and the ones after are not.
            Me.m_CurrentBienImmo.KmProximiteMer = CShort(Me.CboKmMer.SelectedNombre)
        Else
            ' 0 is written for each unticked row. It is the same number ShowTabControlData sends
            ' to the combo of an unticked row, so an unticked row comes back as 0 on every save.
            Me.m_CurrentBienImmo.KmProximiteMer = 0
        End If

        If Me.chkProximiteMontagne.Checked Then
            ' Example: Montagne is ticked and its combo shows 10, so SelectedNombre gives 10 and
            ' CShort stores 10. If the box is unticked, the field becomes 0 even though the hidden
            ' combo still shows 10.
            Me.m_CurrentBienImmo.KmProximiteMontagne = CShort(Me.CboKmMontagne.SelectedNombre)
        Else
            Me.m_CurrentBienImmo.KmProximiteMontagne = 0
        End If

        If Me.ChkProximiteLac.Checked Then
            Me.m_CurrentBienImmo.KmProximiteLac = CShort(Me.CboKmLac.SelectedNombre)
        Else
            Me.m_CurrentBienImmo.KmProximiteLac = 0
        End If

        If Me.ChkProximiteRiviere.Checked Then
            Me.m_CurrentBienImmo.KmProximiteRiviere = CShort(Me.CboKmRiviere.SelectedNombre)
        Else
            Me.m_CurrentBienImmo.KmProximiteRiviere = 0
        End If

        If Me.ChkProximiteCampagne.Checked Then
            Me.m_CurrentBienImmo.KmProximiteCampagne = CShort(Me.CboKmCampagne.SelectedNombre)
        Else
            Me.m_CurrentBienImmo.KmProximiteCampagne = 0
        End If

        If Me.ChkProximiteForetParc.Checked Then
            ' KmProximiteForet takes the ForetParc combo's value, again following the
            ' Foret/ForetParc name mapping.
            Me.m_CurrentBienImmo.KmProximiteForet = CShort(Me.CboKmForetParc.SelectedNombre)
        Else
            Me.m_CurrentBienImmo.KmProximiteForet = 0
        End If

        If Me.ChkProximiteEquitation.Checked Then
            Me.m_CurrentBienImmo.KmProximiteEquitation = CShort(Me.CboKmEquitation.SelectedNombre)
        Else
            Me.m_CurrentBienImmo.KmProximiteEquitation = 0
        End If

        If Me.ChkProximiteVelo.Checked Then
            Me.m_CurrentBienImmo.KmProximiteVelo = CShort(Me.CboKmVelo.SelectedNombre)
        Else
            Me.m_CurrentBienImmo.KmProximiteVelo = 0
        End If

        If Me.ChkProximiteRandonnee.Checked Then
            Me.m_CurrentBienImmo.KmProximiteRandonnee = CShort(Me.CboKmRandonnee.SelectedNombre)
        Else
            Me.m_CurrentBienImmo.KmProximiteRandonnee = 0
        End If

        If Me.ChkProximiteTennis.Checked Then
            Me.m_CurrentBienImmo.KmProximiteTennis = CShort(Me.CboKmTennis.SelectedNombre)
        Else
            Me.m_CurrentBienImmo.KmProximiteTennis = 0
        End If

        If Me.ChkProximiteBaignade.Checked Then
            Me.m_CurrentBienImmo.KmProximiteBaignade = CShort(Me.CboKmBaignade.SelectedNombre)
        Else
            Me.m_CurrentBienImmo.KmProximiteBaignade = 0
        End If

        If Me.ChkProximitePlongee.Checked Then
            Me.m_CurrentBienImmo.KmProximitePlongee = CShort(Me.CboKmPlongee.SelectedNombre)
        Else
            Me.m_CurrentBienImmo.KmProximitePlongee = 0
        End If

        If Me.ChkProximiteSportAerien.Checked Then
            Me.m_CurrentBienImmo.KmProximiteSportAerien = CShort(Me.CboKmSportAerien.SelectedNombre)
        Else
            Me.m_CurrentBienImmo.KmProximiteSportAerien = 0
        End If

        If Me.ChkProximiteSportNautique.Checked Then
            Me.m_CurrentBienImmo.KmProximiteSportNautique = CShort(Me.CboKmSportNautique.SelectedNombre)
        Else
            Me.m_CurrentBienImmo.KmProximiteSportNautique = 0
        End If

        If Me.ChkProximiteSkiFond.Checked Then
            Me.m_CurrentBienImmo.KmProximiteSkiFond = CShort(Me.CboKmSkiFond.SelectedNombre)
        Else
            Me.m_CurrentBienImmo.KmProximiteSkiFond = 0
        End If

        If Me.ChkProximiteSkiPiste.Checked Then
            Me.m_CurrentBienImmo.KmProximiteSkiPiste = CShort(Me.CboKmSkiPiste.SelectedNombre)
        Else
            Me.m_CurrentBienImmo.KmProximiteSkiPiste = 0
        End If

        If Me.ChkProximiteEscalade.Checked Then
            Me.m_CurrentBienImmo.KmProximiteEscalade = CShort(Me.CboKmEscalade.SelectedNombre)
        Else
            Me.m_CurrentBienImmo.KmProximiteEscalade = 0
        End If

        If Me.ChkProximitePeche.Checked Then
            Me.m_CurrentBienImmo.KmProximitePeche = CShort(Me.CboKmPeche.SelectedNombre)
        Else
            Me.m_CurrentBienImmo.KmProximitePeche = 0
        End If

        If Me.ChkProximiteCommerce.Checked Then
            Me.m_CurrentBienImmo.KmProximiteCommerce = CShort(Me.CboKmCommerce.SelectedNombre)
        Else
            Me.m_CurrentBienImmo.KmProximiteCommerce = 0
        End If

        ' Each block reads only its own checkbox and combo. A row can be added or removed on its
        ' own, as long as the matching lines in ChargeAllCboKm and ShowTabControlData change with
        ' it.
        If Me.ChkProximiteGare.Checked Then
            Me.m_CurrentBienImmo.KmProximiteGare = CShort(Me.CboKmGare.SelectedNombre)
        Else
            Me.m_CurrentBienImmo.KmProximiteGare = 0
        End If

        If Me.ChkProximiteAeroport.Checked Then
            Me.m_CurrentBienImmo.KmProximiteAeroport = CShort(Me.CboKmAeroport.SelectedNombre)
        Else
            Me.m_CurrentBienImmo.KmProximiteAeroport = 0
        End If

        If Me.ChkProximiteMetro.Checked Then
            Me.m_CurrentBienImmo.KmProximiteMetro = CShort(Me.CboKmMetro.SelectedNombre)
        Else
            Me.m_CurrentBienImmo.KmProximiteMetro = 0
        End If

        If Me.ChkProximiteDiscotheque.Checked Then
            Me.m_CurrentBienImmo.KmProximiteDiscotheque = CShort(Me.CboKmDiscotheque.SelectedNombre)
        Else
            Me.m_CurrentBienImmo.KmProximiteDiscotheque = 0
        End If

        If Me.ChkProximitePiscine.Checked Then
            Me.m_CurrentBienImmo.KmProximitePiscine = CShort(Me.CboKmPiscine.SelectedNombre)
        Else
            Me.m_CurrentBienImmo.KmProximitePiscine = 0
        End If

        If Me.ChkProximiteRestaurant.Checked Then
            Me.m_CurrentBienImmo.KmProximiteRestaurant = CShort(Me.CboKmRestaurant.SelectedNombre)
        Else
            Me.m_CurrentBienImmo.KmProximiteRestaurant = 0
        End If

        If Me.ChkProximiteThalasso.Checked Then
            Me.m_CurrentBienImmo.KmProximiteThalasso = CShort(Me.CboKmThalasso.SelectedNombre)
        Else
            Me.m_CurrentBienImmo.KmProximiteThalasso = 0
        End If

        If Me.ChkProximiteCasino.Checked Then
            Me.m_CurrentBienImmo.KmProximiteCasino = CShort(Me.CboKmCasino.SelectedNombre)
        Else
            Me.m_CurrentBienImmo.KmProximiteCasino = 0
        End If

        If Me.ChkProximiteFerme.Checked Then
            ' This is the last km conversion. Once it passes, no further CShort runs, and only the
            ' two text copies remain.
            Me.m_CurrentBienImmo.KmProximiteFerme = CShort(Me.CboKmFerme.SelectedNombre)
        Else
            Me.m_CurrentBienImmo.KmProximiteFerme = 0
        End If

        ' Both free-text boxes are copied as typed, with no trimming or length limit applied here.
        Me.m_CurrentBienImmo.ProximiteComplement = Me.txtComplementProximitr.Text
        ' The event text is written last. Reaching this line means every CShort conversion above
        ' succeeded, and every flag and distance is already in CurrentBienImmo.
        Me.m_CurrentBienImmo.ProximiteEventConnu = Me.TxtEvtConnus.Text

    End Sub
#End Region
End Class
