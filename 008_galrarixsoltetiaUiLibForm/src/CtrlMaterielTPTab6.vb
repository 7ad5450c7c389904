' A user control that mirrors one MaterielTP object's yes/no equipment flags and four free-text
' fields onto check boxes and text boxes, and copies them back. The caller assigns
' CurrentMaterielTP, then calls ShowTabControlData to fill the controls from it. Later it calls
' UpdateTabControlData to write the controls' state into that same object. The two methods are
' mirror images, so a flag added to one needs a matching line in the other. performLoad and
' AppliqueRestrictionPro have empty bodies, and CheckValue returns True in every case.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

Public Class CtrlMaterielTPTab6
    Inherits System.Windows.Forms.UserControl


#Region "Members"

    ''' <summary>
    ''' The object that both ShowTabControlData and UpdateTabControlData read and write directly,
    ''' with no copy taken. It must be assigned before either method runs, because each one
    ''' dereferences it on its first statement and would throw NullReferenceException on Nothing.
    ''' </summary>
    Private m_CurrentMaterielTP As MaterielTP
    ''' <summary>
    ''' Only stored and returned through AppContext; no method in this class reads it.
    ''' </summary>
    Private m_AppContext As ParametrageGeneral

    ''' <summary>
    ''' Starts as False and is only exposed through EstCreationDupliquer; nothing in this class
    ''' branches on it.
    ''' </summary>
    Private m_EstCreationDupliquer As Boolean = False

#End Region

#Region "Properties"

    ''' <summary>
    ''' Assigning a new object only swaps the reference; the controls keep showing the previous
    ''' object's values until ShowTabControlData is called again.
    ''' </summary>
    Public Property CurrentMaterielTP() As MaterielTP
        Get
            Return m_CurrentMaterielTP
        End Get
        Set(ByVal Value As MaterielTP)
            m_CurrentMaterielTP = Value
        End Set
    End Property

    Public Property AppContext() As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal Value As ParametrageGeneral)
            m_AppContext = Value
        End Set
    End Property

    Public Property EstCreationDupliquer() As Boolean
        Get
            Return (m_EstCreationDupliquer)
        End Get
        Set(ByVal Value As Boolean)
            m_EstCreationDupliquer = Value
        End Set
    End Property

    ''' <summary>
    ''' Has an empty body, so calling it at any point changes nothing on this tab.
    ''' </summary>
    Public Sub performLoad()

    End Sub
    ''' <summary>
    ''' The _bAutorise argument is ignored; no control is enabled or disabled here.
    ''' </summary>
    Public Sub AppliqueRestrictionPro(_bAutorise As Boolean)
    End Sub

    ''' <summary>
    ''' Overwrites every check box and text box from the current object, so edits not yet saved with
    ''' UpdateTabControlData are lost. Each assignment is independent of the others, so their order
    ''' has no effect on the result.
    ''' </summary>
    Public Sub ShowTabControlData()

        ' Control names and property names do not always match. For example, ChkIncendie maps to
        ' EquipementIncendie, chkTracté to Tracter, ChkDemareur to Demarreur and ChkRangement to
        ' EquiperDeRangement. Follow each line's pairing rather than the names when adding or
        ' renaming a flag.
        ChkPossibiliteChauffeur.Checked = Me.m_CurrentMaterielTP.PossibiliteChauffeur
        ChkSanitaire.Checked = Me.m_CurrentMaterielTP.Sanitaire
        ChkDouche.Checked = Me.m_CurrentMaterielTP.Douche
        chkDouchePont.Checked = Me.m_CurrentMaterielTP.DouchedePont
        chkClimatisation.Checked = Me.m_CurrentMaterielTP.Climatisation
        ChkPriseForceAvant.Checked = Me.m_CurrentMaterielTP.PriseForceAvant
        chkChenille.Checked = Me.m_CurrentMaterielTP.Chenille
        chkRoue.Checked = Me.m_CurrentMaterielTP.Roue
        ChkBlindage.Checked = Me.m_CurrentMaterielTP.Blindage
        chkEauChaude.Checked = Me.m_CurrentMaterielTP.EauChaude
        chkEauFroide.Checked = Me.m_CurrentMaterielTP.EauFroide
        chkSalleEau.Checked = Me.m_CurrentMaterielTP.SalleEau
        ChkChauffage.Checked = Me.m_CurrentMaterielTP.Chauffage
        ChkPriseForceArriere.Checked = Me.m_CurrentMaterielTP.PriseForceArriere
        ChkMarcheAvant.Checked = Me.m_CurrentMaterielTP.MarcheAvant
        chkMarcheArriere.Checked = Me.m_CurrentMaterielTP.MarcheArriere
        ChkAlimentaire.Checked = Me.m_CurrentMaterielTP.Alimentaire
        ChkIncendie.Checked = Me.m_CurrentMaterielTP.EquipementIncendie
        ChkBainSoleilAvant.Checked = Me.m_CurrentMaterielTP.BainSoleilAvant
        chkBainSoleilArriere.Checked = Me.m_CurrentMaterielTP.BainSoleilArriere
        ChkCabine.Checked = Me.m_CurrentMaterielTP.Cabine
        ChkAssistanceElectrique.Checked = Me.m_CurrentMaterielTP.AssistanceElectrique
        chkLumieres.Checked = Me.m_CurrentMaterielTP.Lumiere
        chkAutoporter.Checked = Me.m_CurrentMaterielTP.Autoporter
        chkTracté.Checked = Me.m_CurrentMaterielTP.Tracter
        ChkSecours.Checked = Me.m_CurrentMaterielTP.EquipementDeSecours
        chkSondeur.Checked = Me.m_CurrentMaterielTP.Sondeur
        chkEchelle.Checked = Me.m_CurrentMaterielTP.EchelleBain
        ChkPiloteAutomatique.Checked = Me.m_CurrentMaterielTP.PiloteAutomatique
        chkArceauSecurite.Checked = Me.m_CurrentMaterielTP.ArceauSecurite
        ChkAvertisseurSonor.Checked = Me.m_CurrentMaterielTP.AvertisseurSonor
        chkEtanche.Checked = Me.m_CurrentMaterielTP.Etanche
        ChkFrigorifique.Checked = Me.m_CurrentMaterielTP.Frigorifique
        ChkRangement.Checked = Me.m_CurrentMaterielTP.EquiperDeRangement
        ChkTaudSoleil.Checked = Me.m_CurrentMaterielTP.TaudDeSoleil
        chkTreuil.Checked = Me.m_CurrentMaterielTP.Treuil
        ChkTelecommande.Checked = Me.m_CurrentMaterielTP.Telecommande
        ChkRadio.Checked = Me.m_CurrentMaterielTP.Radio
        ChkCamera.Checked = Me.m_CurrentMaterielTP.Camera
        ChkDecapotable.Checked = Me.m_CurrentMaterielTP.Decapotable
        ChkHomologuer.Checked = Me.m_CurrentMaterielTP.Homologuer
        ChkDemareur.Checked = Me.m_CurrentMaterielTP.Demarreur
        chkVHF.Checked = Me.m_CurrentMaterielTP.VHF
        ChkPrise220V.Checked = Me.m_CurrentMaterielTP.Prise220V
        ChkTraceurGPS.Checked = Me.m_CurrentMaterielTP.TraceurGPS
        ChkPuceRFID.Checked = Me.m_CurrentMaterielTP.PuceRFID
        ChkLaser.Checked = Me.m_CurrentMaterielTP.Laser
        chkIsolation.Checked = Me.m_CurrentMaterielTP.Isolation
        ChkIsotherme.Checked = Me.m_CurrentMaterielTP.Isotherme

        ' The four free-text fields are handled separately from the flags; they are listed here in
        ' a different order than in UpdateTabControlData.
        Me.txtCompositionPack.Text = m_CurrentMaterielTP.CompositionPack
        Me.txtConnectique.Text = m_CurrentMaterielTP.ConnectiqueProtocole
        Me.txtEquipementComplementaire.Text = m_CurrentMaterielTP.EquipementComplement
        Me.TxtMaterielCompatible.Text = m_CurrentMaterielTP.MaterielCompatible

    End Sub
    ''' <summary>
    ''' Writes every flag and text field back into the object held in m_CurrentMaterielTP, whether
    ''' or not the user changed it. Because that is the caller's own instance, the caller sees the
    ''' new values at once. The previous values are not kept anywhere, so they cannot be restored.
    ''' </summary>
    Public Sub UpdateTabControlData()

        ' Each line here must pair the same control and property as the matching line in
        ' ShowTabControlData. Otherwise a value shown in one box would be saved into a different
        ' property.
        Me.m_CurrentMaterielTP.PossibiliteChauffeur = ChkPossibiliteChauffeur.Checked
        Me.m_CurrentMaterielTP.Sanitaire = ChkSanitaire.Checked
        Me.m_CurrentMaterielTP.Douche = ChkDouche.Checked
        Me.m_CurrentMaterielTP.DouchedePont = chkDouchePont.Checked
        Me.m_CurrentMaterielTP.Climatisation = chkClimatisation.Checked
        Me.m_CurrentMaterielTP.PriseForceAvant = ChkPriseForceAvant.Checked
        Me.m_CurrentMaterielTP.Chenille = chkChenille.Checked
        Me.m_CurrentMaterielTP.Roue = chkRoue.Checked
        Me.m_CurrentMaterielTP.Blindage = ChkBlindage.Checked
        Me.m_CurrentMaterielTP.EauChaude = chkEauChaude.Checked
        Me.m_CurrentMaterielTP.EauFroide = chkEauFroide.Checked
        Me.m_CurrentMaterielTP.SalleEau = chkSalleEau.Checked
        Me.m_CurrentMaterielTP.Chauffage = ChkChauffage.Checked
        Me.m_CurrentMaterielTP.PriseForceArriere = ChkPriseForceArriere.Checked
        Me.m_CurrentMaterielTP.MarcheAvant = ChkMarcheAvant.Checked
        Me.m_CurrentMaterielTP.MarcheArriere = chkMarcheArriere.Checked
        Me.m_CurrentMaterielTP.Alimentaire = ChkAlimentaire.Checked
        Me.m_CurrentMaterielTP.EquipementIncendie = ChkIncendie.Checked
        Me.m_CurrentMaterielTP.BainSoleilAvant = ChkBainSoleilAvant.Checked
        Me.m_CurrentMaterielTP.BainSoleilArriere = chkBainSoleilArriere.Checked
        Me.m_CurrentMaterielTP.Cabine = ChkCabine.Checked
        Me.m_CurrentMaterielTP.AssistanceElectrique = ChkAssistanceElectrique.Checked
        Me.m_CurrentMaterielTP.Lumiere = chkLumieres.Checked
        Me.m_CurrentMaterielTP.Autoporter = chkAutoporter.Checked
        Me.m_CurrentMaterielTP.Tracter = chkTracté.Checked
        Me.m_CurrentMaterielTP.EquipementDeSecours = ChkSecours.Checked
        Me.m_CurrentMaterielTP.Sondeur = chkSondeur.Checked
        Me.m_CurrentMaterielTP.EchelleBain = chkEchelle.Checked
        Me.m_CurrentMaterielTP.PiloteAutomatique = ChkPiloteAutomatique.Checked
        Me.m_CurrentMaterielTP.ArceauSecurite = chkArceauSecurite.Checked
        Me.m_CurrentMaterielTP.AvertisseurSonor = ChkAvertisseurSonor.Checked
        Me.m_CurrentMaterielTP.Etanche = chkEtanche.Checked
        Me.m_CurrentMaterielTP.Frigorifique = ChkFrigorifique.Checked
        Me.m_CurrentMaterielTP.EquiperDeRangement = ChkRangement.Checked
        Me.m_CurrentMaterielTP.TaudDeSoleil = ChkTaudSoleil.Checked
        Me.m_CurrentMaterielTP.Treuil = chkTreuil.Checked
        Me.m_CurrentMaterielTP.Telecommande = ChkTelecommande.Checked
        Me.m_CurrentMaterielTP.Radio = ChkRadio.Checked
        Me.m_CurrentMaterielTP.Camera = ChkCamera.Checked
        Me.m_CurrentMaterielTP.Decapotable = ChkDecapotable.Checked
        Me.m_CurrentMaterielTP.Homologuer = ChkHomologuer.Checked
        Me.m_CurrentMaterielTP.Demarreur = ChkDemareur.Checked
        Me.m_CurrentMaterielTP.VHF = chkVHF.Checked
        Me.m_CurrentMaterielTP.Prise220V = ChkPrise220V.Checked
        Me.m_CurrentMaterielTP.TraceurGPS = ChkTraceurGPS.Checked
        Me.m_CurrentMaterielTP.PuceRFID = ChkPuceRFID.Checked
        Me.m_CurrentMaterielTP.Laser = ChkLaser.Checked
        Me.m_CurrentMaterielTP.Isolation = chkIsolation.Checked
        Me.m_CurrentMaterielTP.Isotherme = ChkIsotherme.Checked

        ' These assignments are independent, so the order, which differs from ShowTabControlData,
        ' does not change the result.
        Me.m_CurrentMaterielTP.MaterielCompatible = TxtMaterielCompatible.Text
        Me.m_CurrentMaterielTP.CompositionPack = txtCompositionPack.Text
        Me.m_CurrentMaterielTP.ConnectiqueProtocole = txtConnectique.Text
        ' This line writes the same field as the lines above even without the Me. prefix.
        m_CurrentMaterielTP.EquipementComplement = txtEquipementComplementaire.Text

    End Sub

    ''' <summary>
    ''' bRet is never changed, so this always returns True. Any caller that checks it before saving
    ''' is never stopped by this tab. To add a check, set bRet to False when a field is rejected,
    ''' before the Return.
    ''' </summary>
    Public Function CheckValue() As Boolean
        Dim bRet As Boolean = True

        Return (bRet)
    End Function

#End Region

End Class
