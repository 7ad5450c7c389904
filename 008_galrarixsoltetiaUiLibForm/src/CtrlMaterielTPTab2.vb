''' <summary>
''' Lets a user view and edit the technical characteristics (dimensions, capacities, components,
''' finish) of a CoreStd.MaterielTP object through one text box per characteristic. The owner
''' assigns CurrentMaterielTP, and may also assign AppContext and EstCreationDupliquer. It then
''' calls ShowTabControlData to fill the boxes from the object and UpdateTabControlData to write the
''' boxes back into that same object. Both transfer methods read m_CurrentMaterielTP directly, so it
''' must be set first. CheckValue answers True whatever the boxes hold, and calling performLoad or
''' AppliqueRestrictionPro changes nothing.
''' </summary>
Public Class CtrlMaterielTPTab2


#Region "Propriétés"

    ''' <summary>
    ''' Matériel Tp sélectionné
    ''' </summary>
    ''' <remarks></remarks>
    Private m_CurrentMaterielTP As CoreStd.MaterielTP

    ''' <summary>
    ''' Setting this only replaces the reference in m_CurrentMaterielTP; the text boxes keep their
    ''' previous content until ShowTabControlData runs, and edits typed into them reach the object
    ''' only when UpdateTabControlData runs.
    ''' </summary>
    Public Property CurrentMaterielTP() As CoreStd.MaterielTP
        Get
            Return Me.m_CurrentMaterielTP
        End Get
        Set(ByVal value As CoreStd.MaterielTP)
            ' Stored as given with no check, yet ShowTabControlData and UpdateTabControlData both
            ' dereference the field without testing for Nothing, so a Nothing here makes either
            ' method throw on its first line.
            Me.m_CurrentMaterielTP = value
        End Set
    End Property



    ''' <summary>
    ''' Contexte de l'application
    ''' </summary>
    ''' <remarks></remarks>
    Private m_AppContext As CoreStd.ParametrageGeneral

    Public Property AppContext() As CoreStd.ParametrageGeneral
        Get
            Return Me.m_AppContext
        End Get
        Set(ByVal value As CoreStd.ParametrageGeneral)
            ' Kept as the caller passes it; the setter does no validation or conversion.
            Me.m_AppContext = value
        End Set
    End Property

    ''' <summary>
    ''' Determine si la fiche en cours est en création ou duplication
    ''' </summary>
    Public Property EstCreationDupliquer As Boolean = False
#End Region

#Region "Méthodes"

    ''' <summary>
    ''' Effectu le chargea partir des propriétés
    ''' </summary>
    Public Sub performLoad()
    End Sub

    ''' <summary>
    ''' The argument is accepted but the body is empty, so a call leaves every control's state as it
    ''' was.
    ''' </summary>
    Public Sub AppliqueRestrictionPro(_bAutorise As Boolean)

    End Sub

    ''' <summary>
    ''' Affiche les données du matériel tp dans l'interface utilisateur.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowTabControlData()
        ' Copies each property into its own text box, one line per characteristic; every line
        ' targets a distinct control, so the order of the lines does not affect the result, and an
        ' exception on one line leaves the later boxes with their old text.
        Me.txtLarg.Text = m_CurrentMaterielTP.Largeur
        Me.txtLong.Text = m_CurrentMaterielTP.Longueur
        Me.txtHaut.Text = m_CurrentMaterielTP.Hauteur
        Me.txtDiametre.Text = m_CurrentMaterielTP.Diametre
        Me.txtProfondeur.Text = m_CurrentMaterielTP.Profondeur
        Me.txtDimension.Text = m_CurrentMaterielTP.Dimension
        Me.txtSurface.Text = m_CurrentMaterielTP.Surface
        Me.txtPoids.Text = m_CurrentMaterielTP.Poids
        Me.txtCapacite.Text = m_CurrentMaterielTP.Capacite
        Me.txtVolume.Text = m_CurrentMaterielTP.Volume
        Me.txtTaille.Text = m_CurrentMaterielTP.Taille
        Me.txtAge.Text = m_CurrentMaterielTP.Age
        Me.txtContenance.Text = m_CurrentMaterielTP.Contenance
        Me.txtEnvergure.Text = m_CurrentMaterielTP.Envergure
        Me.txtCoffre.Text = m_CurrentMaterielTP.Coffre
        Me.txtEmpattement.Text = m_CurrentMaterielTP.Empattement
        Me.txtGardeSol.Text = m_CurrentMaterielTP.GardeAuSol
        Me.txtRayonFouille.Text = m_CurrentMaterielTP.RayonFouille
        Me.txtLargeurTravail.Text = m_CurrentMaterielTP.LargeurTravail
        Me.txtHauteurTravail.Text = m_CurrentMaterielTP.HauteurTravail
        Me.txtDiametreTravail.Text = m_CurrentMaterielTP.DiametreTravail
        Me.txtProfondeurCoupe.Text = m_CurrentMaterielTP.ProfondeurCoupe
        Me.txtRayonAction.Text = m_CurrentMaterielTP.RayonAction
        Me.txtHauteurLevage.Text = m_CurrentMaterielTP.HauteurLevage
        Me.txtHauteurDeversement.Text = m_CurrentMaterielTP.HauteurDeversement
        ' Here the control and property names differ: txtProfondeurFouille is paired with
        ' Prof_Fouille, which is a separate property from RayonFouille filled two lines above.
        Me.txtProfondeurFouille.Text = m_CurrentMaterielTP.Prof_Fouille
        Me.txtRayonBraquage.Text = m_CurrentMaterielTP.RayonBraquage
        Me.txtSortieTelescopique.Text = m_CurrentMaterielTP.SortieTelescopique
        Me.txtDimensionBenne.Text = m_CurrentMaterielTP.DimensionBenne
        Me.txtCapaciteBenne.Text = m_CurrentMaterielTP.CapaciteBenne
        Me.txtDimensionPlateau.Text = m_CurrentMaterielTP.DimensionPlateau
        Me.txtTirantEau.Text = m_CurrentMaterielTP.TirantEau
        Me.TxtDentCouteaux.Text = m_CurrentMaterielTP.DentCouteaux
        Me.txtPrecision.Text = m_CurrentMaterielTP.Precision
        Me.txtNacelle.Text = m_CurrentMaterielTP.Nacelle
        Me.txtDimensionCabine.Text = m_CurrentMaterielTP.DimensionCabine
        Me.txtDimensionChenille.Text = m_CurrentMaterielTP.DimensionChenille
        Me.txtAttelage.Text = m_CurrentMaterielTP.Attelage
        Me.txtFourche.Text = m_CurrentMaterielTP.Fourche
        Me.txtDeport.Text = m_CurrentMaterielTP.Deport
        Me.txtChassis.Text = m_CurrentMaterielTP.Chassis
        Me.txtEssieu.Text = m_CurrentMaterielTP.Essieu
        Me.txtPorte.Text = m_CurrentMaterielTP.Porte
        ' Two more name mismatches follow: txtStructure shows StructureItem and, a few lines
        ' below, txtFrein shows Freins; UpdateTabControlData must keep exactly these pairings.
        Me.txtStructure.Text = m_CurrentMaterielTP.StructureItem
        Me.txtSuspension.Text = m_CurrentMaterielTP.Suspension
        Me.txtPalier.Text = m_CurrentMaterielTP.Palier
        Me.txtFrein.Text = m_CurrentMaterielTP.Freins
        Me.TxtTransmission.Text = m_CurrentMaterielTP.Transmission
        Me.txtPosition.Text = m_CurrentMaterielTP.Position
        Me.txtBennage.Text = m_CurrentMaterielTP.Bennage
        Me.txtInclinaison.Text = m_CurrentMaterielTP.Inclinaison
        Me.txtMatiere.Text = m_CurrentMaterielTP.Matiere
        Me.txtCouleur.Text = m_CurrentMaterielTP.Couleur
        Me.txtFinition.Text = m_CurrentMaterielTP.Finition



    End Sub

    ''' <summary>
    ''' Mets à jour les données contenu dans l'objet matériel tp à partir de l'interface utilisateur.
    ''' </summary>
    ''' <remarks>
    ''' Permet d'avoir la même source
    ''' </remarks>
    Public Sub UpdateTabControlData()
        ' Mirror of ShowTabControlData: each box writes back into the property it was filled from,
        ' so a Show followed by an Update with no user edits hands each property back the text it
        ' was shown with. The object is changed in place, so any other holder of the same
        ' MaterielTP reference sees the new values at once. Adding a characteristic needs a line
        ' here and one in ShowTabControlData.
        m_CurrentMaterielTP.Largeur = Me.txtLarg.Text
        m_CurrentMaterielTP.Longueur = Me.txtLong.Text
        m_CurrentMaterielTP.Hauteur = Me.txtHaut.Text
        m_CurrentMaterielTP.Diametre = Me.txtDiametre.Text
        m_CurrentMaterielTP.Profondeur = Me.txtProfondeur.Text
        m_CurrentMaterielTP.Dimension = Me.txtDimension.Text
        m_CurrentMaterielTP.Surface = Me.txtSurface.Text
        m_CurrentMaterielTP.Poids = Me.txtPoids.Text
        m_CurrentMaterielTP.Capacite = Me.txtCapacite.Text
        m_CurrentMaterielTP.Volume = Me.txtVolume.Text
        m_CurrentMaterielTP.Taille = Me.txtTaille.Text
        m_CurrentMaterielTP.Age = Me.txtAge.Text
        m_CurrentMaterielTP.Contenance = Me.txtContenance.Text
        m_CurrentMaterielTP.Contenance = Me.txtContenance.Text
        m_CurrentMaterielTP.Envergure = Me.txtEnvergure.Text
        m_CurrentMaterielTP.Coffre = Me.txtCoffre.Text
        m_CurrentMaterielTP.Empattement = Me.txtEmpattement.Text
        m_CurrentMaterielTP.GardeAuSol = Me.txtGardeSol.Text
        m_CurrentMaterielTP.RayonFouille = Me.txtRayonFouille.Text
        m_CurrentMaterielTP.LargeurTravail = Me.txtLargeurTravail.Text
        m_CurrentMaterielTP.HauteurTravail = Me.txtHauteurTravail.Text
        m_CurrentMaterielTP.DiametreTravail = Me.txtDiametreTravail.Text
        m_CurrentMaterielTP.ProfondeurCoupe = Me.txtProfondeurCoupe.Text
        m_CurrentMaterielTP.RayonAction = Me.txtRayonAction.Text
        m_CurrentMaterielTP.HauteurLevage = Me.txtHauteurLevage.Text
        m_CurrentMaterielTP.HauteurDeversement = Me.txtHauteurDeversement.Text
        ' Same mismatched pairing as in ShowTabControlData: txtProfondeurFouille feeds
        ' Prof_Fouille, not a property named after the control.
        m_CurrentMaterielTP.Prof_Fouille = Me.txtProfondeurFouille.Text
        m_CurrentMaterielTP.RayonBraquage = Me.txtRayonBraquage.Text
        m_CurrentMaterielTP.SortieTelescopique = Me.txtSortieTelescopique.Text
        m_CurrentMaterielTP.DimensionBenne = Me.txtDimensionBenne.Text
        m_CurrentMaterielTP.CapaciteBenne = Me.txtCapaciteBenne.Text
        m_CurrentMaterielTP.DimensionPlateau = Me.txtDimensionPlateau.Text
        m_CurrentMaterielTP.TirantEau = Me.txtTirantEau.Text
        m_CurrentMaterielTP.DentCouteaux = Me.TxtDentCouteaux.Text
        m_CurrentMaterielTP.Precision = Me.txtPrecision.Text
        m_CurrentMaterielTP.Nacelle = Me.txtNacelle.Text
        m_CurrentMaterielTP.DimensionCabine = Me.txtDimensionCabine.Text
        m_CurrentMaterielTP.DimensionChenille = Me.txtDimensionChenille.Text
        m_CurrentMaterielTP.Attelage = Me.txtAttelage.Text
        m_CurrentMaterielTP.Fourche = Me.txtFourche.Text
        m_CurrentMaterielTP.Deport = Me.txtDeport.Text
        m_CurrentMaterielTP.Chassis = Me.txtChassis.Text
        m_CurrentMaterielTP.Essieu = Me.txtEssieu.Text
        m_CurrentMaterielTP.Porte = Me.txtPorte.Text
        ' txtStructure feeds StructureItem and txtFrein feeds Freins below, matching the reads in
        ' ShowTabControlData.
        m_CurrentMaterielTP.StructureItem = Me.txtStructure.Text
        m_CurrentMaterielTP.Suspension = Me.txtSuspension.Text
        m_CurrentMaterielTP.Palier = Me.txtPalier.Text
        m_CurrentMaterielTP.Freins = Me.txtFrein.Text
        m_CurrentMaterielTP.Transmission = Me.TxtTransmission.Text
        m_CurrentMaterielTP.Position = Me.txtPosition.Text
        m_CurrentMaterielTP.Bennage = Me.txtBennage.Text
        m_CurrentMaterielTP.Inclinaison = Me.txtInclinaison.Text
        m_CurrentMaterielTP.Matiere = Me.txtMatiere.Text
        m_CurrentMaterielTP.Couleur = Me.txtCouleur.Text
        ' Finition closes the list in both transfer methods, so the boxes are read in the same
        ' order they were filled.
        m_CurrentMaterielTP.Finition = Me.txtFinition.Text

    End Sub

    ''' <summary>
    ''' On teste les valeur
    ''' </summary>
    ''' <returns></returns>
    Public Function CheckValue() As Boolean
        ' Returns True in every case without reading any control, so a caller that waits on this
        ' result before calling UpdateTabControlData or saving always goes ahead.
        Return True
    End Function

#End Region

End Class
