' Loads one property record into a tab of input controls and writes the user's edits back into it.
' The record's fields map to three text boxes, seven number combo boxes, and checkboxes that each
' hold one boolean of the record. The host assigns CurrentBienImmo and calls performLoad to fill
' the combo lists. It then calls ShowTabControlData to copy the record into the controls, and
' later UpdateTabControlData to copy the controls back into the same held record. Assigning a
' record does not refresh the controls; only ShowTabControlData does.
Partial Public Class CtrlBienImmoTab2
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The record both copy methods work on. It stays Nothing until the host assigns it, and only
    ''' ShowTabControlData checks for that case.
    ''' </summary>
    Private m_CurrentBienImmo As galrarix.soltetia.CoreStd.BienImmobilier
    Private m_AppContext As galrarix.soltetia.CoreStd.ParametrageGeneral
    Private m_EstCreationDupliquer As Boolean = False
    ''' <summary>
    ''' Fills and preselects the number combos and does nothing else. It does not read the record,
    ''' so it can run before or after CurrentBienImmo is assigned, but it should run before the
    ''' combos are given values.
    ''' </summary>
    Public Sub performLoad()
        ChargeAllCboSimpleInteger()
    End Sub
    ''' <summary>
    ''' A plain getter and setter with no side effect. The controls keep showing the previous record
    ''' until ShowTabControlData is called again.
    ''' </summary>
    Public Property CurrentBienImmo() As galrarix.soltetia.CoreStd.BienImmobilier
        Get
            Return m_CurrentBienImmo
        End Get
        Set(value As galrarix.soltetia.CoreStd.BienImmobilier)
            m_CurrentBienImmo = value
        End Set
    End Property
    Public Property AppContext() As galrarix.soltetia.CoreStd.ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As galrarix.soltetia.CoreStd.ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property
    Public Property EstCreationDupliquer() As Boolean
        Get
            Return m_EstCreationDupliquer
        End Get
        Set(value As Boolean)
            m_EstCreationDupliquer = value
        End Set
    End Property
    ''' <summary>
    ''' Builds list filters with start 0, step 1 and end bounds of 10, 20 and 50, then gives each
    ''' combo one of them. A filter object is shared by several combos, so changing one filter's
    ''' bounds changes every combo it is passed to.
    ''' </summary>
    Private Sub ChargeAllCboSimpleInteger()
        Dim oCboFiltreNombre As galrarix.soltetia.CoreStd.CboListIntegerFiltre
        oCboFiltreNombre = New galrarix.soltetia.CoreStd.CboListIntegerFiltre
        oCboFiltreNombre.IntDebutPas1 = 0
        oCboFiltreNombre.IntFinPas1 = 10
        oCboFiltreNombre.Pas1 = 1

        Dim oCboFiltreNombre10 As New galrarix.soltetia.CoreStd.CboListIntegerFiltre
        oCboFiltreNombre10.IntDebutPas1 = 0
        oCboFiltreNombre10.IntFinPas1 = 20
        oCboFiltreNombre10.Pas1 = 1

        Dim oCboFiltreNombre50 As New galrarix.soltetia.CoreStd.CboListIntegerFiltre
        oCboFiltreNombre50.IntDebutPas1 = 0
        oCboFiltreNombre50.IntFinPas1 = 50
        oCboFiltreNombre50.Pas1 = 1

        ' Rooms, bedrooms and the three bed counts get the 0–50 filter. Kitchens and bathrooms get
        ' the 0–10 filter.
        CboNbPiece.ShowListeNombres(oCboFiltreNombre50)
        CboNbCuisine.ShowListeNombres(oCboFiltreNombre)
        CboNbChambre.ShowListeNombres(oCboFiltreNombre50)
        CboNbSalleBain.ShowListeNombres(oCboFiltreNombre)
        CboNbLit1P.ShowListeNombres(oCboFiltreNombre50)
        CboNbLit2P.ShowListeNombres(oCboFiltreNombre50)
        CboNbLitBebe.ShowListeNombres(oCboFiltreNombre50)
        ' Selection runs only after every list is filled, so each combo starts with an entry
        ' chosen. That entry holds until ShowTabControlData sets the record's value.
        CboNbPiece.SelectFirst()
        CboNbCuisine.SelectFirst()
        CboNbChambre.SelectFirst()
        CboNbSalleBain.SelectFirst()
        CboNbLit1P.SelectFirst()
        CboNbLit2P.SelectFirst()
        CboNbLitBebe.SelectFirst()
    End Sub
    ''' <summary>
    ''' Either value of _bAutorise leaves every control unchanged, so callers can pass any flag.
    ''' </summary>
    Public Sub AppliqueRestrictionPro(_bAutorise As Boolean)
        'A la réflexion je ne vois pas quelles restrictions faire ici
        'Toutes les infos ici sont nécessaires pour les clients
    End Sub
    ''' <summary>
    ''' Copies every shown field of the record into its control: text boxes first, then combos, then
    ''' checkboxes. None of these steps depends on another, so their order is free.
    ''' </summary>
    Public Sub ShowTabControlData()
        ' Failing early with a message means a host that forgot to assign a record gets a clear
        ' error instead of one raised by the first property read.
        If m_CurrentBienImmo Is Nothing Then
            Throw New NullReferenceException("Aucun bien assigné au control")
        End If

        txtEmplacement.Text = m_CurrentBienImmo.Emplacement
        ' Surface and CapaciteMax go into Text through Visual Basic's implicit conversion to
        ' String if they are not strings already.
        txtsurface.Text = m_CurrentBienImmo.Surface
        txtNbPersonneMax.Text = m_CurrentBienImmo.CapaciteMax

        ' Each combo is handed the stored integer to select. The six counts share the same
        ' pattern, so a new count field needs a combo, a filter in ChargeAllCboSimpleInteger, and
        ' a line here and in UpdateTabControlData.
        CboNbPiece.setValeurComboInteger(m_CurrentBienImmo.NbPiece)
        CboNbCuisine.setValeurComboInteger(m_CurrentBienImmo.NbCuisine)
        CboNbChambre.setValeurComboInteger(m_CurrentBienImmo.NbChambre)
        CboNbSalleBain.setValeurComboInteger(m_CurrentBienImmo.NbSalleBain)

        CboNbLit1P.setValeurComboInteger(m_CurrentBienImmo.NbLit1P)
        CboNbLit2P.setValeurComboInteger(m_CurrentBienImmo.NbLit2P)
        CboNbLitBebe.setValeurComboInteger(m_CurrentBienImmo.NbLitBebe)

        ' Each checkbox mirrors exactly one boolean property. The pairing here must match
        ' UpdateTabControlData line for line; otherwise a flag loaded from one property would be
        ' saved into another. Some names differ between control and property, for example
        ' ChkEquipJacuzzy with SaunaJacuzziOK, ChkEquipRefrigirateur with FrigoOK, and
        ' ChkEquipMenage with FemmeMenageOK.
        ChkEquipCave.Checked = m_CurrentBienImmo.CaveOK
        ChkEquipBalcon.Checked = m_CurrentBienImmo.BalconOK
        ChkEquipAscenseur.Checked = m_CurrentBienImmo.AscenseurOK
        ChkEquipeInterphone.Checked = m_CurrentBienImmo.InterphoneOK
        ChkJardin.Checked = m_CurrentBienImmo.JardinOK
        ChkEquipParking.Checked = m_CurrentBienImmo.ParkingOK
        ChkEquipTerrasse.Checked = m_CurrentBienImmo.TerrasseOK
        ChkEquipCheminee.Checked = m_CurrentBienImmo.ChemineeOK
        ChkEquipAccesHandicap.Checked = m_CurrentBienImmo.AccesHandicapOK
        ChkEquipAnimauxAccepter.Checked = m_CurrentBienImmo.AnimauxAccepterOK
        ChkEquipementBebe.Checked = m_CurrentBienImmo.EquipementBebeOK

        ChkEquipMeubler.Checked = m_CurrentBienImmo.BienMeublerOK
        ChkEquipJardinClos.Checked = m_CurrentBienImmo.JardinClosOK
        ChkEquipParkingFermer.Checked = m_CurrentBienImmo.ParkingFermerOK
        ChkEquipSalleManger.Checked = m_CurrentBienImmo.SalleAMangerOK
        ChkEquipCuisineEquipee.Checked = m_CurrentBienImmo.CuisineEquipeeOK
        ChkEquipGardien.Checked = m_CurrentBienImmo.GardienOK
        ChkEquipMaitreNageur.Checked = m_CurrentBienImmo.MaitreNageurOK
        ChkEquipMenage.Checked = m_CurrentBienImmo.FemmeMenageOK
        ChkEquipNettoyage.Checked = m_CurrentBienImmo.AgenceNettoyageOK
        ChkEquipDrap.Checked = m_CurrentBienImmo.FournitureDrapOK
        ChkEquipLinge.Checked = m_CurrentBienImmo.FournitureLingeOK
        ChkEquipVaisselle.Checked = m_CurrentBienImmo.FournitureVaisselleOK
        ChkEquipEauPotable.Checked = m_CurrentBienImmo.EauPotableOK
        ChkEquipElectricite.Checked = m_CurrentBienImmo.ElectriciteOK
        ChkEquipChauffage.Checked = m_CurrentBienImmo.ChauffageOK
        ChkEquipClimatisation.Checked = m_CurrentBienImmo.ClimatisationOK
        ChkEquipWifi.Checked = m_CurrentBienImmo.WifiOK
        ChkEquipInternet.Checked = m_CurrentBienImmo.InternetOK
        ChkEquipSanitaire.Checked = m_CurrentBienImmo.SanitaireOK
        ChkEquipDouche.Checked = m_CurrentBienImmo.DoucheOK
        ChkEquipBaignoire.Checked = m_CurrentBienImmo.BaignoireOK
        ChkEquipWC.Checked = m_CurrentBienImmo.WcOK
        ChkEquipWcSeparer.Checked = m_CurrentBienImmo.WcSeparerOK
        ChkEquipPiscine.Checked = m_CurrentBienImmo.PiscineOK
        ChkEquipPiscineChauffee.Checked = m_CurrentBienImmo.PiscineChauffeeOK
        ChkEquipPiscineCouverte.Checked = m_CurrentBienImmo.PiscineCouverteOK
        ChkEquipTobogganAqua.Checked = m_CurrentBienImmo.TobogganAquatiqueOK
        ChkEquipJacuzzy.Checked = m_CurrentBienImmo.SaunaJacuzziOK
        ChkEquipJeuAdulte.Checked = m_CurrentBienImmo.JeuAdulteOK
        ChkEquipJeuEnfant.Checked = m_CurrentBienImmo.JeuEnfantOK
        ChkEquipMiniGolf.Checked = m_CurrentBienImmo.MiniGolfOK
        ChkEquipRefrigirateur.Checked = m_CurrentBienImmo.FrigoOK
        ChkEquipLaveVaisselle.Checked = m_CurrentBienImmo.LaveVaisselleOK
        ChkEquipLaveLinge.Checked = m_CurrentBienImmo.LaveLingeOK
        ChkEquipMicroOnde.Checked = m_CurrentBienImmo.MicroOndeOK
        ChkEquipSalonJardin.Checked = m_CurrentBienImmo.SalonJardinOK
        ChkEquipBarbecue.Checked = m_CurrentBienImmo.BarbecueOK
        ChkEquipOrdinateur.Checked = m_CurrentBienImmo.OrdinateurOK
    End Sub
    ''' <summary>
    ''' The reverse of ShowTabControlData: it overwrites every listed field of the held record from
    ''' the controls. There is no Nothing check, so calling it with no record assigned fails on the
    ''' first assignment with the runtime's own NullReferenceException.
    ''' </summary>
    Public Sub UpdateTabControlData()
        m_CurrentBienImmo.Emplacement = txtEmplacement.Text
        ' If Surface or CapaciteMax is numeric, Visual Basic converts the typed text at run time.
        ' Input such as "abc" then throws InvalidCastException, and the fields after it in this
        ' method are not written.
        m_CurrentBienImmo.Surface = txtsurface.Text
        m_CurrentBienImmo.CapaciteMax = txtNbPersonneMax.Text

        ' Each count is read back from the combo's current number. After ShowTabControlData with
        ' no user change, each count equals what was loaded, as long as the loaded value was in
        ' the combo's list.
        m_CurrentBienImmo.NbPiece = CboNbPiece.SelectedNombre
        m_CurrentBienImmo.NbCuisine = CboNbCuisine.SelectedNombre
        m_CurrentBienImmo.NbChambre = CboNbChambre.SelectedNombre
        m_CurrentBienImmo.NbSalleBain = CboNbSalleBain.SelectedNombre
        m_CurrentBienImmo.NbLit1P = CboNbLit1P.SelectedNombre
        m_CurrentBienImmo.NbLit2P = CboNbLit2P.SelectedNombre
        m_CurrentBienImmo.NbLitBebe = CboNbLitBebe.SelectedNombre

        ' These pairs match those in ShowTabControlData one for one, including the differently
        ' named controls. A load followed by a save with no edits therefore writes every boolean
        ' back to the property it came from.
        m_CurrentBienImmo.CaveOK = ChkEquipCave.Checked
        m_CurrentBienImmo.BalconOK = ChkEquipBalcon.Checked
        m_CurrentBienImmo.AscenseurOK = ChkEquipAscenseur.Checked
        m_CurrentBienImmo.InterphoneOK = ChkEquipeInterphone.Checked
        m_CurrentBienImmo.JardinOK = ChkJardin.Checked
        m_CurrentBienImmo.ParkingOK = ChkEquipParking.Checked
        m_CurrentBienImmo.TerrasseOK = ChkEquipTerrasse.Checked
        m_CurrentBienImmo.ChemineeOK = ChkEquipCheminee.Checked
        m_CurrentBienImmo.AccesHandicapOK = ChkEquipAccesHandicap.Checked
        m_CurrentBienImmo.AnimauxAccepterOK = ChkEquipAnimauxAccepter.Checked
        m_CurrentBienImmo.EquipementBebeOK = ChkEquipementBebe.Checked

        m_CurrentBienImmo.BienMeublerOK = ChkEquipMeubler.Checked
        m_CurrentBienImmo.JardinClosOK = ChkEquipJardinClos.Checked
        m_CurrentBienImmo.ParkingFermerOK = ChkEquipParkingFermer.Checked
        m_CurrentBienImmo.SalleAMangerOK = ChkEquipSalleManger.Checked
        m_CurrentBienImmo.CuisineEquipeeOK = ChkEquipCuisineEquipee.Checked
        m_CurrentBienImmo.GardienOK = ChkEquipGardien.Checked
        m_CurrentBienImmo.MaitreNageurOK = ChkEquipMaitreNageur.Checked
        m_CurrentBienImmo.FemmeMenageOK = ChkEquipMenage.Checked
        m_CurrentBienImmo.AgenceNettoyageOK = ChkEquipNettoyage.Checked
        m_CurrentBienImmo.FournitureDrapOK = ChkEquipDrap.Checked
        m_CurrentBienImmo.FournitureLingeOK = ChkEquipLinge.Checked
        m_CurrentBienImmo.FournitureVaisselleOK = ChkEquipVaisselle.Checked
        m_CurrentBienImmo.EauPotableOK = ChkEquipEauPotable.Checked
        m_CurrentBienImmo.ElectriciteOK = ChkEquipElectricite.Checked
        m_CurrentBienImmo.ChauffageOK = ChkEquipChauffage.Checked
        m_CurrentBienImmo.ClimatisationOK = ChkEquipClimatisation.Checked
        m_CurrentBienImmo.WifiOK = ChkEquipWifi.Checked
        m_CurrentBienImmo.InternetOK = ChkEquipInternet.Checked
        m_CurrentBienImmo.SanitaireOK = ChkEquipSanitaire.Checked
        m_CurrentBienImmo.DoucheOK = ChkEquipDouche.Checked
        m_CurrentBienImmo.BaignoireOK = ChkEquipBaignoire.Checked
        m_CurrentBienImmo.WcOK = ChkEquipWC.Checked
        m_CurrentBienImmo.WcSeparerOK = ChkEquipWcSeparer.Checked
        m_CurrentBienImmo.PiscineOK = ChkEquipPiscine.Checked
        m_CurrentBienImmo.PiscineChauffeeOK = ChkEquipPiscineChauffee.Checked
        m_CurrentBienImmo.PiscineCouverteOK = ChkEquipPiscineCouverte.Checked
        m_CurrentBienImmo.TobogganAquatiqueOK = ChkEquipTobogganAqua.Checked
        m_CurrentBienImmo.SaunaJacuzziOK = ChkEquipJacuzzy.Checked
        m_CurrentBienImmo.JeuAdulteOK = ChkEquipJeuAdulte.Checked
        m_CurrentBienImmo.JeuEnfantOK = ChkEquipJeuEnfant.Checked
        m_CurrentBienImmo.MiniGolfOK = ChkEquipMiniGolf.Checked
        m_CurrentBienImmo.FrigoOK = ChkEquipRefrigirateur.Checked
        m_CurrentBienImmo.LaveVaisselleOK = ChkEquipLaveVaisselle.Checked
        m_CurrentBienImmo.LaveLingeOK = ChkEquipLaveLinge.Checked
        m_CurrentBienImmo.MicroOndeOK = ChkEquipMicroOnde.Checked
        m_CurrentBienImmo.SalonJardinOK = ChkEquipSalonJardin.Checked
        m_CurrentBienImmo.BarbecueOK = ChkEquipBarbecue.Checked
        m_CurrentBienImmo.OrdinateurOK = ChkEquipOrdinateur.Checked
    End Sub

End Class
