' Binds one MaterielTP record to the text boxes of an editing tab. ShowTabControlData copies each
' record property into its text box, and UpdateTabControlData copies the text boxes back into the
' same record. Both methods work on whatever m_CurrentMaterielTP holds when they are called. The
' expected order is: set CurrentMaterielTP, call ShowTabControlData, let the user edit, then call
' UpdateTabControlData before the record is persisted elsewhere. CheckValue is the hook a caller
' can query between editing and updating.
#Region "Imports"

Imports System.Math
Imports galrarix.soltetia.CoreStd

#End Region

Public Class CtrlMaterielTPTab5

    ''' <summary>
    ''' Holds the record that both copy methods read from and write to. Neither method checks it
    ''' first, so it must be assigned through CurrentMaterielTP before either one is called.
    ''' </summary>
    Private m_CurrentMaterielTP As MaterielTP
    ''' <summary>
    ''' Setting this only swaps the record reference; the text boxes keep showing the previous
    ''' values until ShowTabControlData runs again.
    ''' </summary>
    Public Property CurrentMaterielTP() As MaterielTP
        Get
            Return m_CurrentMaterielTP
        End Get
        Set(ByVal value As MaterielTP)
            m_CurrentMaterielTP = value
        End Set
    End Property

    Private m_AppContext As ParametrageGeneral
    Public Property AppContext() As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal value As ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as False until a caller sets it; the copy methods behave the same whichever value it
    ''' holds.
    ''' </summary>
    Private m_EstCreationDupliquer As Boolean = False
    Public Property EstCreationDupliquer() As Boolean
        Get
            Return m_EstCreationDupliquer
        End Get
        Set(ByVal value As Boolean)
            m_EstCreationDupliquer = value
        End Set
    End Property

    Public Sub performLoad()

    End Sub

    ''' <summary>
    ''' Ignores its argument, so no control's enabled or read-only state changes when it is called.
    ''' </summary>
    Public Sub AppliqueRestrictionPro(_bAutorise As Boolean)
    End Sub
    ''' <summary>
    ''' Pushes the record into the tab, one assignment per field and grouped as on the screen.
    ''' Values are assigned straight to Text with no formatting or validation. A field added here
    ''' also needs a matching line in UpdateTabControlData; otherwise its value is shown but edits
    ''' to it are never written back.
    ''' </summary>
    Public Sub ShowTabControlData()
        Me.txtCarburant.Text = m_CurrentMaterielTP.Carburant
        Me.txtReservoir.Text = m_CurrentMaterielTP.CapaciteReservoir
        Me.TxtConso.Text = m_CurrentMaterielTP.Consommation
        Me.txtAutonomie.Text = m_CurrentMaterielTP.Autonomie

        Me.txtVoltage.Text = m_CurrentMaterielTP.Voltage
        Me.txtAmperage.Text = m_CurrentMaterielTP.Amperage

        Me.txtChargeUtile.Text = m_CurrentMaterielTP.ChargeUtile
        Me.txtChargeMaxi.Text = m_CurrentMaterielTP.ChargeMaxi
        Me.txtPression.Text = m_CurrentMaterielTP.Pression
        Me.txtEffet.Text = m_CurrentMaterielTP.Effets
        Me.txtAlimentation.Text = m_CurrentMaterielTP.Alimentation
        Me.txtPuissance.Text = m_CurrentMaterielTP.Puissance
        Me.txtPuissanceRequise.Text = m_CurrentMaterielTP.PuissanceRequise
        Me.txtPuissanceFournie.Text = m_CurrentMaterielTP.PuissanceFournie
        Me.txtForceFrappe.Text = m_CurrentMaterielTP.ForceDeFrappe
        Me.txtForceCentrifuge.Text = m_CurrentMaterielTP.ForceCentrifuge
        Me.txtClassementFeu.Text = m_CurrentMaterielTP.ClassementFeu
        Me.txtPortee.Text = m_CurrentMaterielTP.Portee
        Me.txtPorteeAPlat.Text = m_CurrentMaterielTP.PorteeAPlat
        Me.txtForceArrachement.Text = m_CurrentMaterielTP.ForceArrachement
        Me.txtVitesseRotation.Text = m_CurrentMaterielTP.VitesseRotation
        Me.txtFrequenceVibration.Text = m_CurrentMaterielTP.FrequenceVibration
        ' The two lifting capacities go to separate boxes, and UpdateTabControlData reads them
        ' back in the same pairing. Swapping one side without the other would exchange the values
        ' on save.
        Me.TxtCapLevage1.Text = m_CurrentMaterielTP.CapaciteLevage1
        Me.TxtCapLevage2.Text = m_CurrentMaterielTP.CapaciteLevage2
        Me.txtTemperature.Text = m_CurrentMaterielTP.Temperature

        Me.TxtEffortRelevage.Text = m_CurrentMaterielTP.EffortRelevage
        Me.txtDebit.Text = m_CurrentMaterielTP.Debit

        Me.txtCadence.Text = m_CurrentMaterielTP.Cadence
        Me.txtAmplification.Text = m_CurrentMaterielTP.Amplification
        Me.txtBatterie.Text = m_CurrentMaterielTP.Batterie

        Me.txtMoteur.Text = m_CurrentMaterielTP.Moteur
        Me.txtMarqueMoteur.Text = m_CurrentMaterielTP.MarqueMoteur
        Me.txtCylindree.Text = m_CurrentMaterielTP.Cylindree
        Me.txtBoiteVitesse.Text = m_CurrentMaterielTP.BoiteVitesse
        Me.txtNbVitesse.Text = m_CurrentMaterielTP.NombreVitesse
        Me.txtVitesseMax.Text = m_CurrentMaterielTP.VitesseMaxi
        Me.txtRegimeMoteur.Text = m_CurrentMaterielTP.RegimeMoteur
        Me.txtRendement.Text = m_CurrentMaterielTP.Rendement
        Me.txtPuissanceMoteur.Text = m_CurrentMaterielTP.PuissanceMoteurCV
        Me.txtCouple.Text = m_CurrentMaterielTP.Couple
        Me.txtBruit.Text = m_CurrentMaterielTP.Bruit
        Me.txt0a100kmh.Text = m_CurrentMaterielTP.Temps0a100kmh
        Me.txt1000mDA.Text = m_CurrentMaterielTP.Temps1000mDA
        Me.txtTurbo.Text = m_CurrentMaterielTP.Turbo

        ' Driving and steering wheels are bound to the boxes whose names start with an uppercase
        ' Txt, so a search for lowercase txt misses them.
        Me.TxtRoueMotrice.Text = m_CurrentMaterielTP.RoueMotrice
        Me.TxtRoueDirectrices.Text = m_CurrentMaterielTP.RoueDirectrice
        Me.txtPneuAvant.Text = m_CurrentMaterielTP.PneuAvant
        Me.txtPneuArriere.Text = m_CurrentMaterielTP.PneuArriere

        Me.txtPalamares.Text = m_CurrentMaterielTP.Palmares

    End Sub

    ''' <summary>
    ''' Pulls the edited text back into the record and overwrites each listed property with whatever
    ''' the box holds at that moment, including empty text. Nothing is compared against the earlier
    ''' values, so every field is rewritten even when unchanged. Together with ShowTabControlData it
    ''' forms a round trip: show, edit, update.
    ''' </summary>
    Public Sub UpdateTabControlData()
        m_CurrentMaterielTP.Carburant = Me.txtCarburant.Text
        m_CurrentMaterielTP.CapaciteReservoir = Me.txtReservoir.Text
        m_CurrentMaterielTP.Consommation = Me.TxtConso.Text
        m_CurrentMaterielTP.Autonomie = Me.txtAutonomie.Text

        m_CurrentMaterielTP.Voltage = Me.txtVoltage.Text
        m_CurrentMaterielTP.Amperage = Me.txtAmperage.Text

        m_CurrentMaterielTP.ChargeUtile = Me.txtChargeUtile.Text
        m_CurrentMaterielTP.ChargeMaxi = Me.txtChargeMaxi.Text
        m_CurrentMaterielTP.Pression = Me.txtPression.Text
        m_CurrentMaterielTP.Effets = Me.txtEffet.Text
        m_CurrentMaterielTP.Alimentation = Me.txtAlimentation.Text
        m_CurrentMaterielTP.Puissance = Me.txtPuissance.Text
        m_CurrentMaterielTP.PuissanceRequise = Me.txtPuissanceRequise.Text
        m_CurrentMaterielTP.PuissanceFournie = Me.txtPuissanceFournie.Text

        m_CurrentMaterielTP.EffortRelevage = Me.TxtEffortRelevage.Text
        m_CurrentMaterielTP.ForceDeFrappe = Me.txtForceFrappe.Text
        m_CurrentMaterielTP.ForceCentrifuge = Me.txtForceCentrifuge.Text
        m_CurrentMaterielTP.ClassementFeu = Me.txtClassementFeu.Text
        m_CurrentMaterielTP.Portee = Me.txtPortee.Text
        m_CurrentMaterielTP.PorteeAPlat = Me.txtPorteeAPlat.Text
        m_CurrentMaterielTP.ForceArrachement = Me.txtForceArrachement.Text
        m_CurrentMaterielTP.VitesseRotation = Me.txtVitesseRotation.Text
        m_CurrentMaterielTP.FrequenceVibration = Me.txtFrequenceVibration.Text
        m_CurrentMaterielTP.CapaciteLevage1 = Me.TxtCapLevage1.Text
        m_CurrentMaterielTP.CapaciteLevage2 = Me.TxtCapLevage2.Text
        m_CurrentMaterielTP.Temperature = Me.txtTemperature.Text

        m_CurrentMaterielTP.EffortRelevage = Me.TxtEffortRelevage.Text
        m_CurrentMaterielTP.Debit = Me.txtDebit.Text

        m_CurrentMaterielTP.Cadence = Me.txtCadence.Text
        m_CurrentMaterielTP.Amplification = Me.txtAmplification.Text
        m_CurrentMaterielTP.Batterie = Me.txtBatterie.Text

        ' Engine and transmission fields are copied back in the same grouping as they were
        ' displayed, which keeps the two methods easy to compare line by line.
        m_CurrentMaterielTP.Moteur = Me.txtMoteur.Text
        m_CurrentMaterielTP.MarqueMoteur = Me.txtMarqueMoteur.Text
        m_CurrentMaterielTP.Cylindree = Me.txtCylindree.Text
        m_CurrentMaterielTP.BoiteVitesse = Me.txtBoiteVitesse.Text
        m_CurrentMaterielTP.NombreVitesse = Me.txtNbVitesse.Text
        m_CurrentMaterielTP.VitesseMaxi = Me.txtVitesseMax.Text
        m_CurrentMaterielTP.RegimeMoteur = Me.txtRegimeMoteur.Text
        m_CurrentMaterielTP.Rendement = Me.txtRendement.Text
        m_CurrentMaterielTP.PuissanceMoteurCV = Me.txtPuissanceMoteur.Text
        m_CurrentMaterielTP.Couple = Me.txtCouple.Text
        m_CurrentMaterielTP.Bruit = Me.txtBruit.Text
        m_CurrentMaterielTP.Temps0a100kmh = Me.txt0a100kmh.Text
        m_CurrentMaterielTP.Temps1000mDA = Me.txt1000mDA.Text
        m_CurrentMaterielTP.Turbo = Me.txtTurbo.Text

        m_CurrentMaterielTP.RoueMotrice = Me.TxtRoueMotrice.Text
        m_CurrentMaterielTP.RoueDirectrice = Me.TxtRoueDirectrices.Text
        m_CurrentMaterielTP.PneuAvant = Me.txtPneuAvant.Text
        m_CurrentMaterielTP.PneuArriere = Me.txtPneuArriere.Text

        m_CurrentMaterielTP.Palmares = Me.txtPalamares.Text

    End Sub

    ''' <summary>
    ''' Returns True whatever the text boxes contain, so a caller that gates saving on this result
    ''' always proceeds to UpdateTabControlData.
    ''' </summary>
    Public Function CheckValue() As Boolean
        Return True
    End Function

End Class
