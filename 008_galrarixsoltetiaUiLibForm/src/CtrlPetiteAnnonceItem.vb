' Provides an editing panel for the classified ad that goes with an Item2018 record, built from
' text boxes, WinForms combos and two WPF combos hosted in ElementHost1 and ElementHost2. The
' caller sets AppContext and CurrentItem2018, then calls performLoad to fill the lists and apply
' the logged-in user's defaults, and ShowPetiteAnnonce to copy the item's ad into the controls.
' PerformOK runs CheckValue, which marks each invalid control through ErrorProvider1, and
' UpdatePetiteAnnonce writes the controls back into CurrentItem2018 and its PetiteAnnonce. Event
' handlers chain the lists together: the country drives the departement and postal code, and the
' postal code drives the city list. The bloqueFiredEventCboVille flag lets ShowPetiteAnnonce set
' the postal code without that chain reloading the cities.
Imports galrarix.soltetia.CoreStd
Public Class CtrlPetiteAnnonceItem
    Implements IContainable
    ''' <summary>
    ''' When True, txtCodePostalLieuObjet_TextChanged takes its else path: the city list is disabled
    ''' and emptied instead of being reloaded and set to its first entry. ShowPetiteAnnonce sets the
    ''' flag around writing the stored postal code, then enables and loads the list and selects the
    ''' stored city itself.
    ''' </summary>
    Private bloqueFiredEventCboVille As Boolean = False
    ''' <summary>
    ''' Wires the SelectionChanged events of the inner WPF combo boxes by hand with AddHandler,
    ''' because those combos live inside ElementHost containers and a Handles clause cannot reach
    ''' them; without this the category would never refresh the subcategory list and the error
    ''' markers would never clear.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        ' Permet de lever un évènement en cas de sélection d'un éléments dans le composant contenu dans Annonce element host
        AddHandler Me.CboCategorieAnnonceWpf1.Cbo.SelectionChanged, New System.Windows.Controls.SelectionChangedEventHandler(AddressOf CboCategorieAnnonceWpf1_SelectionChange)
        AddHandler Me.CboSousCategorieAnnonceWpf1.Cbo.SelectionChanged, New System.Windows.Controls.SelectionChangedEventHandler(AddressOf CboSousCategorieAnnonceWpf1_SelectionChange)
    End Sub
    ''' <summary>
    ''' Item whose ad is shown and updated; ShowPetiteAnnonce and UpdatePetiteAnnonce dereference it
    ''' without a check, so it must be set before either is called.
    ''' </summary>
    Private m_CurrentItem2018 As Item2018
    Public Property CurrentItem2018() As Item2018
        Get
            Return m_CurrentItem2018
        End Get
        Set(ByVal value As Item2018)
            m_CurrentItem2018 = value
        End Set
    End Property

    ''' <summary>
    ''' Application settings read by performLoad, ShowPetiteAnnonce and UpdatePetiteAnnonce (user
    ''' defaults, currency); performLoad reads m_AppContext.ClientUserLogiciel directly, so this
    ''' must be set first.
    ''' </summary>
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
    ''' Propriété indiquant que la petite annonce est éditée dans le cadre d'une création, car un dupliquer, 
    ''' ce qui force la création de l'objet  PetiteAnnonce, sinon c'est qu'il s'agit d'une modification avec l'existence de PetiteAnnonce obligatoire
    ''' </summary>
    ''' <remarks></remarks>
    Public Property EstCreationDupliquer() As Boolean
        Get
            Return m_EstCreationDupliquer
        End Get
        Set(ByVal value As Boolean)
            m_EstCreationDupliquer = value
        End Set
    End Property
    ''' <summary>
    ''' Read only by UpdatePetiteAnnonce: when True, a new PetiteAnnonce with IdAnnonce 0 replaces
    ''' any existing one before the fields are copied, so the duplicate never writes into the source
    ''' ad.
    ''' </summary>
    Private m_EstCreationDupliquer As Boolean = False

#Region " Initialisations "
    ''' <summary>
    ''' Prepares the empty form: the dependent controls start disabled, the lists are filled, and
    ''' then the user's saved profile fills the pseudo, location and default price; it must run
    ''' before ShowPetiteAnnonce, which only selects items in lists loaded here.
    ''' </summary>
    Public Sub performLoad()
        ' City, postal code, subcategory, departement and link start disabled; the country, postal
        ' code and category handlers enable them again once a parent value is chosen.
        Me.CboVille1.Enabled = False
        Me.txtCodePostalLieuObjet.Enabled = False
        Me.lblSousCat.Enabled = False
        Me.CboSousCategorieAnnonceWpf1.IsEnabled = False
        Me.CboDepartement1.Enabled = False
        Me.LienAnnonce.Enabled = False

        'Partie Catégorie petite annonce
        Me.CboVille1.ShowElementAucun = False
        Me.CboCategorieAnnonceWpf1.ShowElementAucun = False
        Me.CboCategorieAnnonceWpf1.ShowCategorieAnnonce()
        ' The category is forced to MaterielPro and the subcategory list is loaded for that same
        ' category, so the first subcategory is selected even before any SelectionChanged handler
        ' runs.
        Me.CboCategorieAnnonceWpf1.SelectCategorieAnnonceById(CategorieAnnonceEnum.MaterielPro) 'Etant donné que ce controle est mort dans un association annonce sous categorie petite annonce, 
        'il semble normal qu'il n'y est plus d'options autres que Location
        Me.CboSousCategorieAnnonceWpf1.ShowElementAucun = False
        Me.CboSousCategorieAnnonceWpf1.ShowSousCategorieAnnonceByIdCat(CategorieAnnonceEnum.MaterielPro)
        Me.CboSousCategorieAnnonceWpf1.SelectFirst()

        'Lieu ou se trouve le matériel
        Me.CboDepartement1.ShowElementAucun = False
        ' Departements and countries are loaded before any SelectDepartementById or SelectPaysById
        ' below, since a selection can only match an item already in its list.
        Me.CboDepartement1.ShowDepartements()
        Me.CboPays1.ShowElementAucun = False
        Me.CboPays1.ShowPayss()
        Me.CboPays1.SelectFrance()
        ' The currency label gets the context before its own PerformLoad, which is the order its
        ' loading needs.
        Me.CtrlLabelUniteMonnaie1.AppContext = m_AppContext
        Me.CtrlLabelUniteMonnaie1.PerformLoad()

       
        Me.CtrlWYSiWYG1.PerformLoad()
        ' User defaults apply only when a logged-in client is present; with no client the pseudo,
        ' location and price boxes keep their designer values.
        If m_AppContext.ClientUserLogiciel Is Nothing = False Then

            If (m_AppContext.ClientUserLogiciel.Libelle <> "") Then
                ' Spaces are stripped so the pseudo is a single word, for example "Ab Cd" becomes
                ' "AbCd".
                Me.txtPseudo.Text = m_AppContext.ClientUserLogiciel.Libelle.Replace(" ", "")
            Else
                Me.txtPseudo.Text = ""
            End If
            ' A departement or country id of 0 or less means none is stored, so the list keeps its
            ' current choice; for the country that means France.
            If m_AppContext.ClientUserLogiciel.Adresse.IdDepartement > 0 Then
                Me.CboDepartement1.SelectDepartementById(m_AppContext.ClientUserLogiciel.Adresse.IdDepartement)
            End If

            If m_AppContext.ClientUserLogiciel.Adresse.IdPays > 0 Then
                Me.CboPays1.SelectPaysById(m_AppContext.ClientUserLogiciel.Adresse.IdPays)
            Else
                Me.CboPays1.SelectFrance()
            End If

            If (m_AppContext.ClientUserLogiciel.Adresse.CodePostal <> "") Then
                ' Setting the text raises txtCodePostalLieuObjet_TextChanged, which already loads
                ' the cities when the code has more than 4 characters; the explicit load and
                ' SelectFirst below still run for shorter codes.
                Me.txtCodePostalLieuObjet.Text = m_AppContext.ClientUserLogiciel.Adresse.CodePostal

                Me.CboVille1.ShowVillesByCP(m_AppContext.ClientUserLogiciel.Adresse.CodePostal)

                'si aucune ville n'est trouvée par cette méthode alors sélection de la première ville relevée par le CP
                Me.CboVille1.SelectFirst()
            Else
                ' Without a postal code the stored city name goes into the free-text box, since
                ' the city list can only be filled from a postal code.
                If (m_AppContext.ClientUserLogiciel.Adresse.Ville <> "") Then
                    Me.txtVille.Text = m_AppContext.ClientUserLogiciel.Adresse.Ville
                End If

            End If
            ' "0" is only a starting value; CheckPrixPrincipal rejects it, so the user must
            ' replace it before publishing.
            Me.txtPrixAnnonce.Text = "0"
        
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Locks or unlocks the ad editing for the pro restriction; when refused, publishing is
    ''' unchecked first, so CheckValue skips all checks and UpdatePetiteAnnonce leaves the ad
    ''' untouched.
    ''' </summary>
    Public Sub AppliqueRestrictionPro(ByVal _bAutorise As Boolean)
        If _bAutorise = False Then Me.ChkPublierInternet.Checked = False
        Me.lblvpro2.Visible = Not _bAutorise
        Me.ChkPublierInternet.Enabled = _bAutorise
        Me.GroupBoxDetails.Enabled = _bAutorise
        Me.GroupBoxLocalisation.Enabled = _bAutorise
        Me.txtTitreAnnonce.Enabled = _bAutorise
        Me.lblTitreAnnonce.Enabled = _bAutorise
    End Sub

#Region " Affichage "
    ''' <summary>
    ''' Affiche les détails d'une petite annonce d'un article
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowPetiteAnnonce()

        ' Publish flag and description are copied from the item in every case, whether or not an
        ' ad exists.
        Me.ChkPublierInternet.Checked = Me.m_CurrentItem2018.PublierSurInternet
        ' The editor may not have a content object yet; one is created so ContentRTF can be
        ' assigned before ShowRichTextBoxContent renders it.
        If CtrlWYSiWYG1.CurrentRichTextBoxContent Is Nothing Then CtrlWYSiWYG1.CurrentRichTextBoxContent = New RichTextBoxContent
        CtrlWYSiWYG1.CurrentRichTextBoxContent.ContentRTF = m_CurrentItem2018.DescriptifEnTextRtf
        CtrlWYSiWYG1.ShowRichTextBoxContent()

        Dim l As LinkLabel.Link
        ' An ad counts as existing only when the object is present and its IdAnnonce is positive;
        ' otherwise the else branch fills the form from the item label and the user's profile.
        If m_CurrentItem2018.PetiteAnnonce Is Nothing = False AndAlso m_CurrentItem2018.PetiteAnnonce.IdAnnonce > 0 Then
            Me.txtTitreAnnonce.Text = m_CurrentItem2018.PetiteAnnonce.Titre
            Me.LienAnnonce.Enabled = True

            ' The ad URL is attached as the link data that LienAnnonce_LinkClicked opens.
            l = New LinkLabel.Link()
            l.LinkData = m_CurrentItem2018.PetiteAnnonce.UrlAnnonce
            Me.LienAnnonce.Links.Add(l)
            ' Ids of 0 or less leave the category and subcategory chosen by performLoad in place.
            If m_CurrentItem2018.PetiteAnnonce.IdCategorie > 0 Then Me.CboCategorieAnnonceWpf1.SelectCategorieAnnonceById(m_CurrentItem2018.PetiteAnnonce.IdCategorie)
            If m_CurrentItem2018.PetiteAnnonce.IdSousCategorie > 0 Then
                Me.lblSousCat.Enabled = True
                Me.CboSousCategorieAnnonceWpf1.SelectSousCategorieAnnonceById(m_CurrentItem2018.PetiteAnnonce.IdSousCategorie)
            End If

            Me.txtPseudo.Text = Me.m_CurrentItem2018.PetiteAnnonce.Pseudo
            'Lieu de la location
            If m_CurrentItem2018.PetiteAnnonce.IdPays > 0 Then
                Me.CboPays1.SelectPaysById(m_CurrentItem2018.PetiteAnnonce.IdPays)
            Else
                Me.CboPays1.SelectFrance()
            End If
           
            If m_CurrentItem2018.PetiteAnnonce.IdDepartement > 0 Then Me.CboDepartement1.SelectDepartementById(m_CurrentItem2018.PetiteAnnonce.IdDepartement)

            ' The flag makes the TextChanged raised by the next line disable and empty the city
            ' list instead of loading it and selecting the first city, which would not be the
            ' stored one.
            bloqueFiredEventCboVille = True

            Me.txtCodePostalLieuObjet.Text = m_CurrentItem2018.PetiteAnnonce.CodePostal
            bloqueFiredEventCboVille = False

            ' With a stored city id the list is enabled, loaded for the stored code and set to
            ' that city; with id 0 the list stays disabled and empty, and the saved free-text name
            ' is shown instead.
            If m_CurrentItem2018.PetiteAnnonce.IdVille > 0 Then
                Me.CboVille1.Enabled = True
                Me.CboVille1.ShowVillesByCP(m_CurrentItem2018.PetiteAnnonce.CodePostal)
                Me.CboVille1.SelectVilleById(m_CurrentItem2018.PetiteAnnonce.IdVille)
            Else
                Me.txtVille.Text = m_CurrentItem2018.PetiteAnnonce.NomVille
            End If
            ' Each price of 0 or less is shown as an empty box, so an unset price and a zero price
            ' look the same; for example, a monthly high-season price of 0 leaves txtPrix_Mois_HS
            ' empty.
            If m_CurrentItem2018.PetiteAnnonce.PrixPrincipal > 0 Then
                Me.txtPrixAnnonce.Text = m_CurrentItem2018.PetiteAnnonce.PrixPrincipal.ToString()
            Else
                Me.txtPrixAnnonce.Text = ""
            End If

            If m_CurrentItem2018.PetiteAnnonce.Prix_Heure_BasseSaison > 0 Then
                Me.txtPrix_Heure_BS.Text = m_CurrentItem2018.PetiteAnnonce.Prix_Heure_BasseSaison.ToString()
            Else
                Me.txtPrix_Heure_BS.Text = ""
            End If
            If m_CurrentItem2018.PetiteAnnonce.Prix_Heure_MoyenneSaison > 0 Then
                Me.txtPrix_Heure_MS.Text = m_CurrentItem2018.PetiteAnnonce.Prix_Heure_MoyenneSaison.ToString()
            Else
                Me.txtPrix_Heure_MS.Text = ""
            End If
            If m_CurrentItem2018.PetiteAnnonce.Prix_Heure_HauteSaison > 0 Then
                Me.txtPrix_Heure_HS.Text = m_CurrentItem2018.PetiteAnnonce.Prix_Heure_HauteSaison.ToString()
            Else
                Me.txtPrix_Heure_HS.Text = ""
            End If
            If m_CurrentItem2018.PetiteAnnonce.Prix_Jour_BasseSaison > 0 Then
                Me.txtPrix_Jour_BS.Text = m_CurrentItem2018.PetiteAnnonce.Prix_Jour_BasseSaison.ToString()
            Else
                Me.txtPrix_Jour_BS.Text = ""
            End If
            If m_CurrentItem2018.PetiteAnnonce.Prix_Jour_MoyenneSaison > 0 Then
                Me.txtPrix_Jour_MS.Text = m_CurrentItem2018.PetiteAnnonce.Prix_Jour_MoyenneSaison.ToString()
            Else
                Me.txtPrix_Jour_MS.Text = ""
            End If
            If m_CurrentItem2018.PetiteAnnonce.Prix_Jour_HauteSaison > 0 Then
                Me.txtPrix_Jour_HS.Text = m_CurrentItem2018.PetiteAnnonce.Prix_Jour_HauteSaison.ToString()
            Else
                Me.txtPrix_Jour_HS.Text = ""
            End If
            If m_CurrentItem2018.PetiteAnnonce.Prix_Weekend_BasseSaison > 0 Then
                Me.txtPrix_Weekend_BS.Text = m_CurrentItem2018.PetiteAnnonce.Prix_Weekend_BasseSaison.ToString()
            Else
                Me.txtPrix_Weekend_BS.Text = ""
            End If
            If m_CurrentItem2018.PetiteAnnonce.Prix_Weekend_MoyenneSaison > 0 Then
                Me.txtPrix_Weekend_MS.Text = m_CurrentItem2018.PetiteAnnonce.Prix_Weekend_MoyenneSaison.ToString()
            Else
                Me.txtPrix_Weekend_MS.Text = ""
            End If
            If m_CurrentItem2018.PetiteAnnonce.Prix_Weekend_HauteSaison > 0 Then
                Me.txtPrix_Weekend_HS.Text = m_CurrentItem2018.PetiteAnnonce.Prix_Weekend_HauteSaison.ToString()
            Else
                Me.txtPrix_Weekend_HS.Text = ""
            End If
            If m_CurrentItem2018.PetiteAnnonce.Prix_Semaine_BasseSaison > 0 Then
                Me.txtPrix_Semaine_BS.Text = m_CurrentItem2018.PetiteAnnonce.Prix_Semaine_BasseSaison.ToString()
            Else
                Me.txtPrix_Semaine_BS.Text = ""
            End If
            If m_CurrentItem2018.PetiteAnnonce.Prix_Semaine_MoyenneSaison > 0 Then
                Me.txtPrix_Semaine_MS.Text = m_CurrentItem2018.PetiteAnnonce.Prix_Semaine_MoyenneSaison.ToString()
            Else
                Me.txtPrix_Semaine_MS.Text = ""
            End If
            If m_CurrentItem2018.PetiteAnnonce.Prix_Semaine_HauteSaison > 0 Then
                Me.txtPrix_Semaine_HS.Text = m_CurrentItem2018.PetiteAnnonce.Prix_Semaine_HauteSaison.ToString()
            Else
                Me.txtPrix_Semaine_HS.Text = ""
            End If
            If m_CurrentItem2018.PetiteAnnonce.Prix_Mois_BasseSaison > 0 Then
                Me.txtPrix_Mois_BS.Text = m_CurrentItem2018.PetiteAnnonce.Prix_Mois_BasseSaison.ToString()
            Else
                Me.txtPrix_Mois_BS.Text = ""
            End If
            If m_CurrentItem2018.PetiteAnnonce.Prix_Mois_MoyenneSaison > 0 Then
                Me.txtPrix_Mois_MS.Text = m_CurrentItem2018.PetiteAnnonce.Prix_Mois_MoyenneSaison.ToString()
            Else
                Me.txtPrix_Mois_MS.Text = ""
            End If
            If m_CurrentItem2018.PetiteAnnonce.Prix_Mois_HauteSaison > 0 Then
                Me.txtPrix_Mois_HS.Text = m_CurrentItem2018.PetiteAnnonce.Prix_Mois_HauteSaison.ToString()
            Else
                Me.txtPrix_Mois_HS.Text = ""
            End If
        Else
            ' No saved ad: the link is disabled and the title defaults to the item label, so
            ' publishing starts from the item's own name.
            Me.LienAnnonce.Enabled = False
            Me.txtTitreAnnonce.Text = Me.m_CurrentItem2018.Libelle
            ' As in performLoad, defaults come from the logged-in client, but the departement is
            ' not set here; with no client every other field, the price boxes included, keeps its
            ' current text.
            If m_AppContext.ClientUserLogiciel Is Nothing = False Then
                If (m_AppContext.ClientUserLogiciel.Libelle <> "") Then
                    Me.txtPseudo.Text = m_AppContext.ClientUserLogiciel.Libelle.Replace(" ", "")
                Else
                    Me.txtPseudo.Text = ""
                End If

                If m_AppContext.ClientUserLogiciel.Adresse.IdPays > 0 Then
                    Me.CboPays1.SelectPaysById(m_AppContext.ClientUserLogiciel.Adresse.IdPays)
                Else
                    Me.CboPays1.SelectFrance()
                End If

                ' As in performLoad, the code triggers the city reload through TextChanged, since
                ' the flag is False here, and the first city matching it is then selected.
                If (m_AppContext.ClientUserLogiciel.Adresse.CodePostal <> "") Then
                    Me.txtCodePostalLieuObjet.Text = m_AppContext.ClientUserLogiciel.Adresse.CodePostal
                    Me.CboVille1.ShowVillesByCP(m_AppContext.ClientUserLogiciel.Adresse.CodePostal)

                    'si aucune ville n'est trouvée par cette méthode alors sélection de la première ville relevée par le CP
                    Me.CboVille1.SelectFirst()
                Else
                    If (m_AppContext.ClientUserLogiciel.Adresse.Ville <> "") Then
                        Me.txtVille.Text = m_AppContext.ClientUserLogiciel.Adresse.Ville
                    End If

                End If
                ' A new ad starts with a main price of "0", which the check rejects, and all
                ' fifteen seasonal price boxes empty, which the checks skip.
                Me.txtPrixAnnonce.Text = "0"
                Me.txtPrix_Heure_BS.Text = ""
                Me.txtPrix_Heure_MS.Text = ""
                Me.txtPrix_Heure_HS.Text = ""
                Me.txtPrix_Jour_BS.Text = ""
                Me.txtPrix_Jour_MS.Text = ""
                Me.txtPrix_Jour_HS.Text = ""
                Me.txtPrix_Weekend_BS.Text = ""
                Me.txtPrix_Weekend_MS.Text = ""
                Me.txtPrix_Weekend_HS.Text = ""
                Me.txtPrix_Semaine_BS.Text = ""
                Me.txtPrix_Semaine_MS.Text = ""
                Me.txtPrix_Semaine_HS.Text = ""
                Me.txtPrix_Mois_BS.Text = ""
                Me.txtPrix_Mois_MS.Text = ""
                Me.txtPrix_Mois_HS.Text = ""
            End If
        End If

    End Sub

#End Region

#Region " Mise à jour "
    ''' <summary>
    ''' Permet de sauvegarder les informations d'une petite annonce
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UpdatePetiteAnnonce()
        ' The publish flag and the three forms of the description (RTF, plain text, HTML) are
        ' written to the item even when publishing is off.
        Me.m_CurrentItem2018.PublierSurInternet = Me.ChkPublierInternet.Checked

        ' The editor's content object must be refreshed from the control first, or the stale
        ' content from the last show would be saved.
        Me.CtrlWYSiWYG1.UpdateRichTextBoxContent()
        Me.m_CurrentItem2018.DescriptifEnTextRtf = Me.CtrlWYSiWYG1.CurrentRichTextBoxContent.ContentRTF
        Me.m_CurrentItem2018.DescriptifEnTextBrut = Me.CtrlWYSiWYG1.CurrentRichTextBoxContent.ContentTexteBrut
        Me.m_CurrentItem2018.DescriptifEnTextHtml = Me.CtrlWYSiWYG1.CurrentRichTextBoxContent.ContentTexteHtml
        ' Ad fields are written only when publishing is checked; when it is unchecked the existing
        ' PetiteAnnonce is left as it was.
        If Me.ChkPublierInternet.Checked = True Then 'publier une annonce sur internet
            ' A fresh object with IdAnnonce 0 is made when there is none or when duplicating, so a
            ' duplicate never overwrites the ad it was copied from.
            If m_CurrentItem2018.PetiteAnnonce Is Nothing OrElse m_EstCreationDupliquer Then
                m_CurrentItem2018.PetiteAnnonce = New PetiteAnnonce
                m_CurrentItem2018.PetiteAnnonce.IdAnnonce = 0
            End If
            m_CurrentItem2018.PetiteAnnonce.Titre = Me.txtTitreAnnonce.Text
            ' Category and subcategory ids are written only for a valid selection; otherwise the
            ' previous ids on the ad stay.
            If Me.CboCategorieAnnonceWpf1.SelectedCategorieAnnonce Is Nothing = False AndAlso Me.CboCategorieAnnonceWpf1.SelectedCategorieAnnonce.IdCat > 0 Then Me.m_CurrentItem2018.PetiteAnnonce.IdCategorie = Me.CboCategorieAnnonceWpf1.SelectedCategorieAnnonce.IdCat
            If Me.CboSousCategorieAnnonceWpf1.SelectedSousCategorieAnnonce Is Nothing = False AndAlso Me.CboSousCategorieAnnonceWpf1.SelectedSousCategorieAnnonce.IdSousCat > 0 Then Me.m_CurrentItem2018.PetiteAnnonce.IdSousCategorie = Me.CboSousCategorieAnnonceWpf1.SelectedSousCategorieAnnonce.IdSousCat

            m_CurrentItem2018.PetiteAnnonce.Pseudo = Me.txtPseudo.Text

            ' France stores departement, postal code and a city from the list or, when none is
            ' selected, the typed name; another country stores departement 0, city id 0 and the
            ' typed code and name; with no country selected the location fields are left
            ' untouched.
            If Me.CboPays1.SelectedPays Is Nothing = False AndAlso Me.CboPays1.SelectedPays.IdPays = PaysEnum.France Then
                Me.m_CurrentItem2018.PetiteAnnonce.IdPays = Me.CboPays1.SelectedPays.IdPays
                If Me.CboDepartement1.SelectedDepartement IsNot Nothing AndAlso Me.CboDepartement1.SelectedDepartement.IdDepartement > 0 Then
                    m_CurrentItem2018.PetiteAnnonce.IdDepartement = Me.CboDepartement1.SelectedDepartement.IdDepartement
                    m_CurrentItem2018.PetiteAnnonce.NomDepartement = Me.CboDepartement1.SelectedDepartement.NomDepartement
                Else
                    m_CurrentItem2018.PetiteAnnonce.IdDepartement = 0
                    m_CurrentItem2018.PetiteAnnonce.NomDepartement = String.Empty
                End If
                m_CurrentItem2018.PetiteAnnonce.CodePostal = Me.txtCodePostalLieuObjet.Text
                If Me.CboVille1.SelectedVille Is Nothing = False AndAlso Me.CboVille1.SelectedVille.IdVille > 0 Then
                    m_CurrentItem2018.PetiteAnnonce.IdVille = Me.CboVille1.SelectedVille.IdVille
                    m_CurrentItem2018.PetiteAnnonce.NomVille = Me.CboVille1.SelectedVille.Nom
                Else
                    m_CurrentItem2018.PetiteAnnonce.IdVille = 0
                    m_CurrentItem2018.PetiteAnnonce.NomVille = Me.txtVille.Text
                End If
            ElseIf Me.CboPays1.SelectedPays Is Nothing = False AndAlso Me.CboPays1.SelectedPays.IdPays > 0 Then
                Me.m_CurrentItem2018.PetiteAnnonce.IdPays = Me.CboPays1.SelectedPays.IdPays
                m_CurrentItem2018.PetiteAnnonce.IdDepartement = 0
                m_CurrentItem2018.PetiteAnnonce.NomDepartement = String.Empty
                m_CurrentItem2018.PetiteAnnonce.CodePostal = Me.txtCodePostalLieuObjet.Text
                m_CurrentItem2018.PetiteAnnonce.IdVille = 0
                m_CurrentItem2018.PetiteAnnonce.NomVille = Me.txtVille.Text
            End If
            ' The long text is the full plain description, and the short text is its first 80
            ' characters; for example, a 200-character description gives an 80-character
            ' TexteCourt, and a 50-character one is copied whole.
            m_CurrentItem2018.PetiteAnnonce.TexteLong = m_CurrentItem2018.DescriptifEnTextBrut
            If m_CurrentItem2018.DescriptifEnTextBrut <> "" AndAlso m_CurrentItem2018.DescriptifEnTextBrut.Length > 80 Then
                m_CurrentItem2018.PetiteAnnonce.TexteCourt = m_CurrentItem2018.DescriptifEnTextBrut.Substring(0, 80)
            Else
                m_CurrentItem2018.PetiteAnnonce.TexteCourt = m_CurrentItem2018.DescriptifEnTextBrut
            End If
            ' Each price getter also rewrites "." to "," in its own box, so saving changes what
            ' the user sees.
            m_CurrentItem2018.PetiteAnnonce.PrixPrincipal = Me.GetPrixAnnonce
            ' The currency symbol comes from the application currency, not from the ad, so every
            ' saved ad takes the current setting.
            m_CurrentItem2018.PetiteAnnonce.DevisePrix = DeviseEnumTools.GetLibelleCourtSymbole(m_AppContext.Devise)
            m_CurrentItem2018.PetiteAnnonce.EntetePrix = ""

            m_CurrentItem2018.PetiteAnnonce.Prix_Heure_BasseSaison = Me.GetPrixAnnonceHeureBS
            m_CurrentItem2018.PetiteAnnonce.Prix_Heure_MoyenneSaison = Me.GetPrixAnnonceHeureMS
            m_CurrentItem2018.PetiteAnnonce.Prix_Heure_HauteSaison = Me.GetPrixAnnonceHeureHS
            m_CurrentItem2018.PetiteAnnonce.Prix_Jour_BasseSaison = Me.GetPrixAnnoncejourBS
            m_CurrentItem2018.PetiteAnnonce.Prix_Jour_MoyenneSaison = Me.GetPrixAnnoncejourMS
            m_CurrentItem2018.PetiteAnnonce.Prix_Jour_HauteSaison = Me.GetPrixAnnoncejourHS
            m_CurrentItem2018.PetiteAnnonce.Prix_Weekend_BasseSaison = Me.GetPrixAnnonceweekendBS
            m_CurrentItem2018.PetiteAnnonce.Prix_Weekend_MoyenneSaison = Me.GetPrixAnnonceweekendMS
            m_CurrentItem2018.PetiteAnnonce.Prix_Weekend_HauteSaison = Me.GetPrixAnnonceweekendHS
            m_CurrentItem2018.PetiteAnnonce.Prix_Semaine_BasseSaison = Me.GetPrixAnnoncesemaineBS
            m_CurrentItem2018.PetiteAnnonce.Prix_Semaine_MoyenneSaison = Me.GetPrixAnnoncesemaineMS
            m_CurrentItem2018.PetiteAnnonce.Prix_Semaine_HauteSaison = Me.GetPrixAnnoncesemaineHS
            m_CurrentItem2018.PetiteAnnonce.Prix_Mois_BasseSaison = Me.GetPrixAnnoncemoisBS
            m_CurrentItem2018.PetiteAnnonce.Prix_Mois_MoyenneSaison = Me.GetPrixAnnoncemoisMS
            m_CurrentItem2018.PetiteAnnonce.Prix_Mois_HauteSaison = Me.GetPrixAnnoncemoisHS

        Else
            'Demande de suppression de l'annonce publié sur internet
            'Ca se passe en dehors de cette class pour permettre de faire appel au web service 


        End If
    End Sub
#End Region

#Region " Informations Annonce "

    ''' <summary>
    ''' Returns 0 for an empty box. Otherwise it replaces "." with "," in the box itself and returns
    ''' the text read with the comma as the decimal separator whatever the culture; for example,
    ''' "12.5" becomes "12,5" in the box and reads as 12.5.
    ''' </summary>
    Public Function GetPrixAnnonce() As Decimal
        If Me.txtPrixAnnonce.Text <> "" Then
            txtPrixAnnonce.Text = Me.txtPrixAnnonce.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txtPrixAnnonce.Text)
        Else
            Return 0D
        End If
    End Function

#Region " Prix Heure "
    ''' <summary>
    ''' Follows the same rule as GetPrixAnnonce for the low-season hourly price, except that a
    ''' non-numeric text, which CheckPrixComplementaires skips, also gives 0 and stays as typed.
    ''' Each price getter below does the same for its own box.
    ''' </summary>
    Public Function GetPrixAnnonceHeureBS() As Decimal
        If txtPrix_Heure_BS.Text <> "" AndAlso IsNumeric(txtPrix_Heure_BS.Text.Replace(".", ",")) Then
            txtPrix_Heure_BS.Text = txtPrix_Heure_BS.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(txtPrix_Heure_BS.Text)
        Else
            Return 0D
        End If
    End Function

    Public Function GetPrixAnnonceHeureMS() As Decimal
        If Me.txtPrix_Heure_MS.Text <> "" AndAlso IsNumeric(Me.txtPrix_Heure_MS.Text.Replace(".", ",")) Then
            txtPrix_Heure_MS.Text = txtPrix_Heure_MS.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(txtPrix_Heure_MS.Text)
        Else
            Return 0D
        End If

    End Function
    Public Function GetPrixAnnonceHeureHS() As Decimal
        If Me.txtPrix_Heure_HS.Text <> "" AndAlso IsNumeric(Me.txtPrix_Heure_HS.Text.Replace(".", ",")) Then
            txtPrix_Heure_HS.Text = txtPrix_Heure_HS.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(txtPrix_Heure_HS.Text)
        Else
            Return 0D
        End If

    End Function
#End Region

#Region " Prix Jour "
    Public Function GetPrixAnnoncejourBS() As Decimal
        If Me.txtPrix_Jour_BS.Text <> "" AndAlso IsNumeric(Me.txtPrix_Jour_BS.Text.Replace(".", ",")) Then
            txtPrix_Jour_BS.Text = txtPrix_Jour_BS.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(txtPrix_Jour_BS.Text)
        Else
            Return 0D
        End If
    End Function
    Public Function GetPrixAnnoncejourMS() As Decimal
        If Me.txtPrix_Jour_MS.Text <> "" AndAlso IsNumeric(Me.txtPrix_Jour_MS.Text.Replace(".", ",")) Then
            txtPrix_Jour_MS.Text = txtPrix_Jour_MS.Text.Replace(".", ",")

            Return CustomFonctionHelper.GetDecimalValue_FromString(txtPrix_Jour_MS.Text)
        Else
            Return 0D
        End If
    End Function
    Public Function GetPrixAnnoncejourHS() As Decimal
        If Me.txtPrix_Jour_HS.Text <> "" AndAlso IsNumeric(Me.txtPrix_Jour_HS.Text.Replace(".", ",")) Then
            txtPrix_Jour_HS.Text = txtPrix_Jour_HS.Text.Replace(".", ",")

            Return CustomFonctionHelper.GetDecimalValue_FromString(txtPrix_Jour_HS.Text)
        Else
            Return 0D
        End If

    End Function
#End Region

#Region " Prix Weekend "
    Public Function GetPrixAnnonceweekendBS() As Decimal
        If Me.txtPrix_Weekend_BS.Text <> "" AndAlso IsNumeric(Me.txtPrix_Weekend_BS.Text.Replace(".", ",")) Then
            txtPrix_Weekend_BS.Text = txtPrix_Weekend_BS.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(txtPrix_Weekend_BS.Text)
        Else
            Return 0D
        End If

    End Function
    Public Function GetPrixAnnonceweekendMS() As Decimal
        If Me.txtPrix_Weekend_MS.Text <> "" AndAlso IsNumeric(Me.txtPrix_Weekend_MS.Text.Replace(".", ",")) Then
            txtPrix_Weekend_MS.Text = txtPrix_Weekend_MS.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(txtPrix_Weekend_MS.Text)
        Else
            Return 0D
        End If

    End Function
    Public Function GetPrixAnnonceweekendHS() As Decimal
        If Me.txtPrix_Weekend_HS.Text <> "" AndAlso IsNumeric(Me.txtPrix_Weekend_HS.Text.Replace(".", ",")) Then
            txtPrix_Weekend_HS.Text = txtPrix_Weekend_HS.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(txtPrix_Weekend_HS.Text)
        Else
            Return 0D
        End If

    End Function
#End Region

#Region " Prix Semaine "
    Public Function GetPrixAnnoncesemaineBS() As Decimal
        If Me.txtPrix_Semaine_BS.Text <> "" AndAlso IsNumeric(Me.txtPrix_Semaine_BS.Text.Replace(".", ",")) Then
            txtPrix_Semaine_BS.Text = txtPrix_Semaine_BS.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(txtPrix_Semaine_BS.Text)
        Else
            Return 0D
        End If

    End Function
    Public Function GetPrixAnnoncesemaineMS() As Decimal
        If Me.txtPrix_Semaine_MS.Text <> "" AndAlso IsNumeric(Me.txtPrix_Semaine_MS.Text.Replace(".", ",")) Then
            txtPrix_Semaine_MS.Text = txtPrix_Semaine_MS.Text.Replace(".", ",")

            Return CustomFonctionHelper.GetDecimalValue_FromString(txtPrix_Semaine_MS.Text)
        Else
            Return 0D
        End If

    End Function
    Public Function GetPrixAnnoncesemaineHS() As Decimal
        If Me.txtPrix_Semaine_HS.Text <> "" AndAlso IsNumeric(Me.txtPrix_Semaine_HS.Text.Replace(".", ",")) Then
            txtPrix_Semaine_HS.Text = txtPrix_Semaine_HS.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(txtPrix_Semaine_HS.Text)
        Else
            Return 0D
        End If
    End Function
#End Region

#Region " Prix Mois "
    Public Function GetPrixAnnoncemoisBS() As Decimal
        If Me.txtPrix_Mois_BS.Text <> "" AndAlso IsNumeric(Me.txtPrix_Mois_BS.Text.Replace(".", ",")) Then
            txtPrix_Mois_BS.Text = txtPrix_Mois_BS.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(txtPrix_Mois_BS.Text)
        Else
            Return 0D
        End If

    End Function
    Public Function GetPrixAnnoncemoisMS() As Decimal
        If Me.txtPrix_Mois_MS.Text <> "" AndAlso IsNumeric(Me.txtPrix_Mois_MS.Text.Replace(".", ",")) Then
            txtPrix_Mois_MS.Text = txtPrix_Mois_MS.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(txtPrix_Mois_MS.Text)
        Else
            Return 0D
        End If

    End Function
    Public Function GetPrixAnnoncemoisHS() As Decimal
        If Me.txtPrix_Mois_HS.Text <> "" AndAlso IsNumeric(Me.txtPrix_Mois_HS.Text.Replace(".", ",")) Then
            txtPrix_Mois_HS.Text = txtPrix_Mois_HS.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(txtPrix_Mois_HS.Text)
        Else
            Return 0D
        End If

    End Function
#End Region
#End Region

#Region " Check "
    ''' <summary>
    ''' Validation runs only when publishing is checked; with publishing unchecked it returns True
    ''' whatever the fields hold.
    ''' </summary>
    Public Function CheckValue() As Boolean
        Dim isChecked As Boolean = True
        If Me.ChkPublierInternet.Checked = True Then 'publier une annonce sur internet
            ' The non-short-circuit And makes every check run even after one fails, so all invalid
            ' controls get their error marker in a single pass.
            isChecked = isChecked And CheckTitre()
            isChecked = isChecked And CheckCategorie()
            isChecked = isChecked And CheckSousCategorie()
            isChecked = isChecked And CheckPseudo()
            isChecked = isChecked And CheckPrixPrincipal()
            ' CheckPrixComplementaires also runs inside CheckPrixPrincipal, so it runs twice in
            ' one validation.
            isChecked = isChecked And CheckPrixComplementaires()
            isChecked = isChecked And CheckInfosLocalisation()
            isChecked = isChecked And CheckDescriptif()
        End If
        Return isChecked
    End Function
    ''' <summary>
    ''' Any non-empty title passes; a blank title marks the title box.
    ''' </summary>
    Public Function CheckTitre() As Boolean
        Dim isChecked As Boolean = True
        If Me.txtTitreAnnonce.Text <> "" Then
            Me.ErrorProvider1.SetError(Me.txtTitreAnnonce, String.Empty)
            isChecked = True
        Else
            Me.ErrorProvider1.SetError(Me.txtTitreAnnonce, "Le titre de l'annonce est obligatoire")
            isChecked = False
        End If
        Return isChecked
    End Function

    ''' <summary>
    ''' The error is set on ElementHost1, the WinForms host of the WPF category combo, because
    ''' ErrorProvider1 can only attach to WinForms controls.
    ''' </summary>
    Public Function CheckCategorie() As Boolean
        Dim isChecked As Boolean = True
        If Me.CboCategorieAnnonceWpf1.SelectedCategorieAnnonce Is Nothing = False AndAlso Me.CboCategorieAnnonceWpf1.SelectedCategorieAnnonce.IdCat > 0 Then

            Me.ErrorProvider1.SetError(Me.ElementHost1, String.Empty)
            isChecked = True
        Else
            Me.ErrorProvider1.SetError(Me.ElementHost1, "La catégorie de l'annonce est obligatoire")
            isChecked = False
        End If
        Return isChecked
    End Function
    ''' <summary>
    ''' A missing subcategory, or one with id 0 or less, is flagged on ElementHost2, which hosts the
    ''' WPF subcategory combo.
    ''' </summary>
    Public Function CheckSousCategorie() As Boolean
        Dim isChecked As Boolean = True
        If Me.CboSousCategorieAnnonceWpf1.SelectedSousCategorieAnnonce Is Nothing = False AndAlso Me.CboSousCategorieAnnonceWpf1.SelectedSousCategorieAnnonce.IdSousCat > 0 Then

            Me.ErrorProvider1.SetError(Me.ElementHost2, String.Empty)
            isChecked = True
        Else
            Me.ErrorProvider1.SetError(Me.ElementHost2, "La sous catégorie de l'annonce est obligatoire")
            isChecked = False
        End If
        Return isChecked
    End Function
    ''' <summary>
    ''' Any non-empty pseudo passes; performLoad and ShowPetiteAnnonce fill it from the client label
    ''' with spaces removed.
    ''' </summary>
    Public Function CheckPseudo() As Boolean
        Dim isChecked As Boolean = True
        If Me.txtPseudo.Text <> "" Then
            Me.ErrorProvider1.SetError(Me.txtPseudo, String.Empty)
            Return True
        Else
            Me.ErrorProvider1.SetError(Me.txtPseudo, "Le pseudo est obligatoire")
            Return False
        End If
    End Function

#Region " Check Prix "
    ''' <summary>
    ''' Validates the main price, then folds in the result of the optional seasonal prices, so a bad
    ''' seasonal box also makes this return False.
    ''' </summary>
    Public Function CheckPrixPrincipal() As Boolean
        Dim isChecked As Boolean = True
        ' The main price is required. An empty or non-numeric text, or one whose CDbl value is 0
        ' or less, fails with the "obligatoire" message. For example, the "0" set by performLoad
        ' is rejected, so a positive price must be typed before publishing.
        If Me.txtPrixAnnonce.Text <> "" AndAlso IsNumeric(Me.txtPrixAnnonce.Text) AndAlso CDbl(Me.txtPrixAnnonce.Text) > 0 Then
            ' The box is rewritten with "," before the regex, because CheckRegexDecimal accepts
            ' only a comma separator; for example, "12.50" becomes "12,50", which matches.
            Me.txtPrixAnnonce.Text = txtPrixAnnonce.Text.Replace(".", ",")

            ' A value that passes IsNumeric can still fail here, for example one with a thousands
            ' separator or a sign, and it then gets "Le format saisi est incorrect".
            Dim bRegx As Boolean = CheckRegexDecimal(Me.txtPrixAnnonce.Text)
            isChecked = isChecked And (bRegx = True)
            If bRegx = True Then
                Me.ErrorProvider1.SetError(Me.txtPrixAnnonce, String.Empty)
            Else
                Me.ErrorProvider1.SetError(Me.txtPrixAnnonce, "Le format saisi est incorrect")
            End If
        Else
            Me.ErrorProvider1.SetError(Me.txtPrixAnnonce, "Il est obligatoire de spécifier un prix")
            isChecked = False
        End If

        isChecked = isChecked And CheckPrixComplementaires()
        Return isChecked
    End Function
    ''' <summary>
    ''' Checks the fifteen optional season prices; each box is checked only when it is non-empty,
    ''' numeric and positive once CInt rounds it, and any other box is skipped without setting or
    ''' clearing its error.
    ''' </summary>
    Public Function CheckPrixComplementaires() As Boolean
        Dim isChecked As Boolean = True
        Dim bRegx As Boolean
        ' CInt rounds to the nearest whole number, ties to even, so a value of 0.5 or less gives 0
        ' and the box is skipped; 0.6 gives 1 and is checked.
        If Me.txtPrix_Heure_BS.Text <> "" AndAlso IsNumeric(Me.txtPrix_Heure_BS.Text) AndAlso CInt(Me.txtPrix_Heure_BS.Text) > 0 Then
            Me.txtPrix_Heure_BS.Text = txtPrix_Heure_BS.Text.Replace(".", ",")

            ' The same comma conversion and regex as the main price; a failure marks only this box
            ' and makes the whole result False.
            bRegx = CheckRegexDecimal(Me.txtPrix_Heure_BS.Text)
            isChecked = isChecked And (bRegx = True)
            If bRegx = True Then
                Me.ErrorProvider1.SetError(Me.txtPrix_Heure_BS, String.Empty)
            Else
                Me.ErrorProvider1.SetError(Me.txtPrix_Heure_BS, "Le format saisi est incorrect")
                isChecked = False
            End If
        End If

        If Me.txtPrix_Heure_MS.Text <> "" AndAlso IsNumeric(Me.txtPrix_Heure_MS.Text) AndAlso CInt(Me.txtPrix_Heure_MS.Text) > 0 Then
            Me.txtPrix_Heure_MS.Text = txtPrix_Heure_MS.Text.Replace(".", ",")

            bRegx = CheckRegexDecimal(Me.txtPrix_Heure_MS.Text)
            isChecked = isChecked And (bRegx = True)
            If bRegx = True Then
                Me.ErrorProvider1.SetError(Me.txtPrix_Heure_MS, String.Empty)
            Else
                Me.ErrorProvider1.SetError(Me.txtPrix_Heure_MS, "Le format saisi est incorrect")
                isChecked = False
            End If
        End If
        If Me.txtPrix_Heure_HS.Text <> "" AndAlso IsNumeric(Me.txtPrix_Heure_HS.Text) AndAlso CInt(Me.txtPrix_Heure_HS.Text) > 0 Then

            Me.txtPrix_Heure_HS.Text = txtPrix_Heure_HS.Text.Replace(".", ",")

            bRegx = CheckRegexDecimal(Me.txtPrix_Heure_HS.Text)
            isChecked = isChecked And (bRegx = True)
            If bRegx = True Then
                Me.ErrorProvider1.SetError(Me.txtPrix_Heure_HS, String.Empty)
            Else
                Me.ErrorProvider1.SetError(Me.txtPrix_Heure_HS, "Le format saisi est incorrect")
                isChecked = False
            End If
        End If
        If Me.txtPrix_Jour_BS.Text <> "" AndAlso IsNumeric(Me.txtPrix_Jour_BS.Text) AndAlso CInt(Me.txtPrix_Jour_BS.Text) > 0 Then
            Me.txtPrix_Jour_BS.Text = txtPrix_Jour_BS.Text.Replace(".", ",")

            bRegx = CheckRegexDecimal(Me.txtPrix_Jour_BS.Text)
            isChecked = isChecked And (bRegx = True)
            If bRegx = True Then
                Me.ErrorProvider1.SetError(Me.txtPrix_Jour_BS, String.Empty)
            Else
                Me.ErrorProvider1.SetError(Me.txtPrix_Jour_BS, "Le format saisi est incorrect")
                isChecked = False
            End If
        End If
        If Me.txtPrix_Jour_MS.Text <> "" AndAlso IsNumeric(Me.txtPrix_Jour_MS.Text) AndAlso CInt(Me.txtPrix_Jour_MS.Text) > 0 Then
            Me.txtPrix_Jour_MS.Text = txtPrix_Jour_MS.Text.Replace(".", ",")

            bRegx = CheckRegexDecimal(Me.txtPrix_Jour_MS.Text)
            isChecked = isChecked And (bRegx = True)
            If bRegx = True Then
                Me.ErrorProvider1.SetError(Me.txtPrix_Jour_MS, String.Empty)
            Else
                Me.ErrorProvider1.SetError(Me.txtPrix_Jour_MS, "Le format saisi est incorrect")
                isChecked = False
            End If
        End If
        If Me.txtPrix_Jour_HS.Text <> "" AndAlso IsNumeric(Me.txtPrix_Jour_HS.Text) AndAlso CInt(Me.txtPrix_Jour_HS.Text) > 0 Then
            Me.txtPrix_Jour_HS.Text = txtPrix_Jour_HS.Text.Replace(".", ",")
            bRegx = CheckRegexDecimal(Me.txtPrix_Jour_HS.Text)
            isChecked = isChecked And (bRegx = True)
            If bRegx = True Then
                Me.ErrorProvider1.SetError(Me.txtPrix_Jour_HS, String.Empty)
            Else
                Me.ErrorProvider1.SetError(Me.txtPrix_Jour_HS, "Le format saisi est incorrect")
                isChecked = False
            End If
        End If
        If Me.txtPrix_Weekend_BS.Text <> "" AndAlso IsNumeric(Me.txtPrix_Weekend_BS.Text) AndAlso CInt(Me.txtPrix_Weekend_BS.Text) > 0 Then

            Me.txtPrix_Weekend_BS.Text = txtPrix_Weekend_BS.Text.Replace(".", ",")

            bRegx = CheckRegexDecimal(Me.txtPrix_Weekend_BS.Text)
            isChecked = isChecked And (bRegx = True)
            If bRegx = True Then
                Me.ErrorProvider1.SetError(Me.txtPrix_Weekend_BS, String.Empty)
            Else
                Me.ErrorProvider1.SetError(Me.txtPrix_Weekend_BS, "Le format saisi est incorrect")
                isChecked = False
            End If
        End If
        If Me.txtPrix_Weekend_MS.Text <> "" AndAlso IsNumeric(Me.txtPrix_Weekend_MS.Text) AndAlso CInt(Me.txtPrix_Weekend_MS.Text) > 0 Then

            Me.txtPrix_Weekend_MS.Text = txtPrix_Weekend_MS.Text.Replace(".", ",")

            bRegx = CheckRegexDecimal(Me.txtPrix_Weekend_MS.Text)
            isChecked = isChecked And (bRegx = True)
            If bRegx = True Then
                Me.ErrorProvider1.SetError(Me.txtPrix_Weekend_MS, String.Empty)
            Else
                Me.ErrorProvider1.SetError(Me.txtPrix_Weekend_MS, "Le format saisi est incorrect")
                isChecked = False
            End If
        End If
        If Me.txtPrix_Weekend_HS.Text <> "" AndAlso IsNumeric(Me.txtPrix_Weekend_HS.Text) AndAlso CInt(Me.txtPrix_Weekend_HS.Text) > 0 Then

            Me.txtPrix_Weekend_HS.Text = txtPrix_Weekend_HS.Text.Replace(".", ",")

            bRegx = CheckRegexDecimal(Me.txtPrix_Weekend_HS.Text)
            isChecked = isChecked And (bRegx = True)
            If bRegx = True Then
                Me.ErrorProvider1.SetError(Me.txtPrix_Weekend_HS, String.Empty)
            Else
                Me.ErrorProvider1.SetError(Me.txtPrix_Weekend_HS, "Le format saisi est incorrect")
                isChecked = False
            End If
        End If
        If Me.txtPrix_Semaine_BS.Text <> "" AndAlso IsNumeric(Me.txtPrix_Semaine_BS.Text) AndAlso CInt(Me.txtPrix_Semaine_BS.Text) > 0 Then

            Me.txtPrix_Semaine_BS.Text = txtPrix_Semaine_BS.Text.Replace(".", ",")

            bRegx = CheckRegexDecimal(Me.txtPrix_Semaine_BS.Text)
            isChecked = isChecked And (bRegx = True)
            If bRegx = True Then
                Me.ErrorProvider1.SetError(Me.txtPrix_Semaine_BS, String.Empty)
            Else
                Me.ErrorProvider1.SetError(Me.txtPrix_Semaine_BS, "Le format saisi est incorrect")
                isChecked = False
            End If
        End If
        If Me.txtPrix_Semaine_MS.Text <> "" AndAlso IsNumeric(Me.txtPrix_Semaine_MS.Text) AndAlso CInt(Me.txtPrix_Semaine_MS.Text) > 0 Then

            Me.txtPrix_Semaine_MS.Text = txtPrix_Semaine_MS.Text.Replace(".", ",")

            bRegx = CheckRegexDecimal(Me.txtPrix_Semaine_MS.Text)
            isChecked = isChecked And (bRegx = True)
            If bRegx = True Then
                Me.ErrorProvider1.SetError(Me.txtPrix_Semaine_MS, String.Empty)
            Else
                Me.ErrorProvider1.SetError(Me.txtPrix_Semaine_MS, "Le format saisi est incorrect")
                isChecked = False
            End If
        End If
        If Me.txtPrix_Semaine_HS.Text <> "" AndAlso IsNumeric(Me.txtPrix_Semaine_HS.Text) AndAlso CInt(Me.txtPrix_Semaine_HS.Text) > 0 Then

            Me.txtPrix_Semaine_HS.Text = txtPrix_Semaine_HS.Text.Replace(".", ",")

            bRegx = CheckRegexDecimal(Me.txtPrix_Semaine_HS.Text)
            isChecked = isChecked And (bRegx = True)
            If bRegx = True Then
                Me.ErrorProvider1.SetError(Me.txtPrix_Semaine_HS, String.Empty)
            Else
                Me.ErrorProvider1.SetError(Me.txtPrix_Semaine_HS, "Le format saisi est incorrect")
                isChecked = False
            End If
        End If
        If Me.txtPrix_Mois_BS.Text <> "" AndAlso IsNumeric(Me.txtPrix_Mois_BS.Text) AndAlso CInt(Me.txtPrix_Mois_BS.Text) > 0 Then

            Me.txtPrix_Mois_BS.Text = txtPrix_Mois_BS.Text.Replace(".", ",")

            bRegx = CheckRegexDecimal(Me.txtPrix_Mois_BS.Text)
            isChecked = isChecked And (bRegx = True)
            If bRegx = True Then
                Me.ErrorProvider1.SetError(Me.txtPrix_Mois_BS, String.Empty)
            Else
                Me.ErrorProvider1.SetError(Me.txtPrix_Mois_BS, "Le format saisi est incorrect")
                isChecked = False
            End If
        End If
        If Me.txtPrix_Mois_MS.Text <> "" AndAlso IsNumeric(Me.txtPrix_Mois_MS.Text) AndAlso CInt(Me.txtPrix_Mois_MS.Text) > 0 Then

            Me.txtPrix_Mois_MS.Text = txtPrix_Mois_MS.Text.Replace(".", ",")

            bRegx = CheckRegexDecimal(Me.txtPrix_Mois_MS.Text)
            isChecked = isChecked And (bRegx = True)
            If bRegx = True Then
                Me.ErrorProvider1.SetError(Me.txtPrix_Mois_MS, String.Empty)
            Else
                Me.ErrorProvider1.SetError(Me.txtPrix_Mois_MS, "Le format saisi est incorrect")
                isChecked = False
            End If
        End If
        If Me.txtPrix_Mois_HS.Text <> "" AndAlso IsNumeric(Me.txtPrix_Mois_HS.Text) AndAlso CInt(Me.txtPrix_Mois_HS.Text) > 0 Then
            Me.txtPrix_Mois_HS.Text = txtPrix_Mois_HS.Text.Replace(".", ",")

            bRegx = CheckRegexDecimal(Me.txtPrix_Mois_HS.Text)
            isChecked = isChecked And (bRegx = True)
            If bRegx = True Then
                Me.ErrorProvider1.SetError(Me.txtPrix_Mois_HS, String.Empty)
            Else
                Me.ErrorProvider1.SetError(Me.txtPrix_Mois_HS, "Le format saisi est incorrect")
                isChecked = False
            End If
        End If
        Return isChecked
    End Function
#End Region

#Region " Check InfosLocalisation "
    ''' <summary>
    ''' Only the country is always required; France also requires departement, postal code and city,
    ''' and any other country requires only a city.
    ''' </summary>
    Private Function CheckInfosLocalisation() As Boolean
        Dim isChecked As Boolean = True
        ' A country id of 0 or less counts as no country, which fails with "Le pays est
        ' obligatoire" and skips the departement, postal code and city checks.
        If CboPays1.SelectedPays Is Nothing = False AndAlso CboPays1.SelectedPays.IdPays > 0 Then
            Me.ErrorProvider1.SetError(Me.CboPays1, String.Empty)
            If CboPays1.SelectedPays.IdPays = PaysEnum.France Then
                isChecked = isChecked And Me.CheckDepartement
                isChecked = isChecked And Me.CheckCodePostal
                isChecked = isChecked And Me.CheckVille
            Else
                isChecked = isChecked And Me.CheckVille
            End If
        Else
            Me.ErrorProvider1.SetError(Me.CboPays1, "Le pays est obligatoire")
            isChecked = False
        End If

        Return isChecked
    End Function
    ''' <summary>
    ''' Passes only with a selected departement whose id is positive; the marker is cleared again by
    ''' CboDepartement1_DepartementSelected.
    ''' </summary>
    Public Function CheckDepartement() As Boolean
        Dim isChecked As Boolean = True
        If Me.CboDepartement1.SelectedDepartement Is Nothing = False AndAlso Me.CboDepartement1.SelectedDepartement.IdDepartement > 0 Then
            Me.ErrorProvider1.SetError(Me.CboDepartement1, String.Empty)
            isChecked = True
        Else
            Me.ErrorProvider1.SetError(Me.CboDepartement1, "Le département est obligatoire")
            isChecked = False
        End If

        Return isChecked
    End Function
    ''' <summary>
    ''' Only presence is checked; the postal code's length and format are not validated here.
    ''' </summary>
    Public Function CheckCodePostal() As Boolean
        Dim isChecked As Boolean = True
        If Me.txtCodePostalLieuObjet.Text <> "" Then
            Me.ErrorProvider1.SetError(Me.txtCodePostalLieuObjet, String.Empty)
            isChecked = True
        Else
            Me.ErrorProvider1.SetError(Me.txtCodePostalLieuObjet, "Le code postal est obligatoire")
            isChecked = False
        End If

        Return isChecked
    End Function
    ''' <summary>
    ''' A city passes when the list has a selection with a positive id or the free-text box holds
    ''' something other than its prompt text; a pass does not clear earlier markers, and the postal
    ''' code and city box handlers do that.
    ''' </summary>
    Public Function CheckVille() As Boolean
        Dim isChecked As Boolean = True
        If Me.CboVille1.SelectedVille Is Nothing = False AndAlso Me.CboVille1.SelectedVille.IdVille > 0 Then
            isChecked = True
        ElseIf Me.txtVille.Text <> "" AndAlso Me.txtVille.Text <> "Renseignez ici votre ville si elle n'est pas dans la liste ou si Hors France..." Then
            isChecked = True
        Else
            ' Both city inputs are marked, since either one can satisfy the rule.
            Me.ErrorProvider1.SetError(Me.CboVille1, "La ville est obligatoire")
            Me.ErrorProvider1.SetError(Me.txtVille, "La ville est obligatoire")
            isChecked = False
        End If

        Return isChecked
    End Function


#End Region

#Region " Check Descriptif"

    ''' <summary>
    ''' The editor content is refreshed first, so the check sees the text as typed now and not the
    ''' last loaded value.
    ''' </summary>
    Public Function CheckDescriptif() As Boolean
        Dim isChecked As Boolean = True
        Me.CtrlWYSiWYG1.UpdateRichTextBoxContent()
        ' Comparing a String with Nothing in VB treats Nothing as "", so both a missing and an
        ' empty plain text fail.
        If Me.CtrlWYSiWYG1.CurrentRichTextBoxContent.ContentTexteBrut <> Nothing Then
            Me.ErrorProvider1.SetError(Me.CtrlWYSiWYG1, String.Empty)
            isChecked = True
        Else
            Me.ErrorProvider1.SetError(Me.CtrlWYSiWYG1, "La description est obligatoire pour diffuser une annonce")
            isChecked = False
        End If
        Return isChecked
    End Function
#End Region

    ''' <summary>
    ''' Accepts one or more digits, optionally followed by a comma and at least one more digit; for
    ''' example, "12" and "12,5" match, while "12," or ",5" do not, and "12.5" does not match until
    ''' a "." has been replaced.
    ''' </summary>
    Private Function CheckRegexDecimal(ByVal _str As String) As Boolean
        Dim reg As New System.Text.RegularExpressions.Regex("^[0-9]\d*(\,\d+)?$") 'cette fois on exige obligatoirement un chiffre decimal
        Return reg.IsMatch(_str)
    End Function

#End Region
#Region " Gestion Link "

    ''' <summary>
    ''' Opens the ad URL stored by ShowPetiteAnnonce with the shell's default handler; a missing
    ''' link or empty link data does nothing.
    ''' </summary>
    Private Sub LienAnnonce_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LienAnnonce.LinkClicked
        If e.Link Is Nothing = False AndAlso e.Link.LinkData Is Nothing = False AndAlso e.Link.LinkData.ToString() <> "" Then System.Diagnostics.Process.Start(e.Link.LinkData.ToString())
    End Sub
#End Region

#Region " Gestion Events "

    ''' <summary>
    ''' Clears both category markers, then reloads the subcategory list for the new category and
    ''' enables it, so the subcategories always belong to the selected category.
    ''' </summary>
    Private Sub CboCategorieAnnonceWpf1_SelectionChange(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs)
        'The event fired on every Text change in the control, even programatically
        Me.ErrorProvider1.SetError(Me.ElementHost1, String.Empty)
        Me.ErrorProvider1.SetError(Me.ElementHost2, String.Empty)
        ' When the selection is empty or has an id of 0 or less, the subcategory list keeps its
        ' previous items and state.
        If Me.CboCategorieAnnonceWpf1.SelectedCategorieAnnonce Is Nothing = False AndAlso Me.CboCategorieAnnonceWpf1.SelectedCategorieAnnonce.IdCat > 0 Then
            Me.CboSousCategorieAnnonceWpf1.ShowSousCategorieAnnonceByIdCat(Me.CboCategorieAnnonceWpf1.SelectedCategorieAnnonce.IdCat)
            Me.lblSousCat.Enabled = True
            Me.CboSousCategorieAnnonceWpf1.IsEnabled = True
        End If
    End Sub
    ''' <summary>
    ''' Only clears the subcategory marker; choosing a subcategory changes nothing else on the form.
    ''' </summary>
    Private Sub CboSousCategorieAnnonceWpf1_SelectionChange(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs)
        'The event fired on every Text change in the control, even programatically
        Me.ErrorProvider1.SetError(Me.ElementHost2, String.Empty)
    End Sub
    ''' <summary>
    ''' France enables the departement and postal code inputs; any other country empties the postal
    ''' code, whose TextChanged then disables and clears the city list, and disables the departement
    ''' list.
    ''' </summary>
    Private Sub CboPays1_PaysSelected(sender As Object, e As System.EventArgs) Handles CboPays1.PaysSelected
        Me.ErrorProvider1.SetError(Me.CboPays1, String.Empty)
        If Me.CboPays1.SelectedPays IsNot Nothing AndAlso Me.CboPays1.SelectedPays.IdPays = PaysEnum.France Then   'France
            Me.CboDepartement1.Enabled = True

            Me.txtCodePostalLieuObjet.Enabled = True
        Else
            ' The postal code box keeps its enabled state here; only its text is cleared.
            Me.txtCodePostalLieuObjet.Text = ""

            Me.CboDepartement1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Keeps the city list in step with the postal code, and any edit also clears the markers of
    ''' the postal code and of both city inputs.
    ''' </summary>
    Private Sub txtCodePostalLieuObjet_TextChanged(sender As Object, e As System.EventArgs) Handles txtCodePostalLieuObjet.TextChanged

        'The event fired on every Text change in the control, even programatically
        Me.ErrorProvider1.SetError(Me.txtCodePostalLieuObjet, String.Empty)
        Me.ErrorProvider1.SetError(Me.CboVille1, String.Empty)
        Me.ErrorProvider1.SetError(Me.txtVille, String.Empty)
        ' Cities are loaded only for a code longer than 4 characters and only when
        ' ShowPetiteAnnonce has not set the flag; for example, "7500" leaves the list disabled and
        ' empty, while "75001" loads it and selects its first city.
        If Me.txtCodePostalLieuObjet.Text <> "" AndAlso Me.txtCodePostalLieuObjet.Text.Length > 4 AndAlso bloqueFiredEventCboVille = False Then

            Me.CboVille1.Enabled = True
            Me.CboVille1.ClearVilles()
            Me.CboVille1.ShowVillesByCP(Me.txtCodePostalLieuObjet.Text.ToUpper)
            'si aucune ville n'est trouvée par cette méthode alors sélection de la première ville relevée par le CP
            Me.CboVille1.SelectFirst()
        Else
            ' Clearing the list on a short or blocked code means a city from an older code can
            ' never stay selected.
            Me.CboVille1.Enabled = False
            Me.CboVille1.ClearVilles()
        End If
    End Sub

    ''' <summary>
    ''' Clicking the free-text city box clears the city markers and removes the prompt text, so the
    ''' user can type without deleting it first.
    ''' </summary>
    Private Sub txtVille_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtVille.MouseClick
        'instructions spécifique à ce controle
        Me.ErrorProvider1.SetError(Me.CboVille1, String.Empty)
        Me.ErrorProvider1.SetError(Me.txtVille, String.Empty)
        ' The prompt is recognised by comparing exact text, the same string CheckVille rejects, so
        ' both must stay identical.
        If Me.txtVille.Text = "Renseignez ici votre ville si elle n'est pas dans la liste ou si Hors France..." Then
            Me.txtVille.Text = ""
            Me.txtVille.ForeColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' Typing in the title clears its marker; a blank title is flagged again only at the next
    ''' CheckTitre.
    ''' </summary>
    Private Sub txtTitreAnnonce_TextChanged(sender As Object, e As System.EventArgs) Handles txtTitreAnnonce.TextChanged
        'The event fired on every Text change in the control, even programatically
        Me.ErrorProvider1.SetError(Me.txtTitreAnnonce, String.Empty)
    End Sub

    Private Sub txtPrixAnnonce_TextChanged(sender As Object, e As System.EventArgs) Handles txtPrixAnnonce.TextChanged
        'The event fired on every Text change in the control, even programatically
        Me.ErrorProvider1.SetError(Me.txtPrixAnnonce, String.Empty)
    End Sub

    Private Sub txtPseudo_TextChanged(sender As Object, e As System.EventArgs) Handles txtPseudo.TextChanged
        'The event fired on every Text change in the control, even programatically
        Me.ErrorProvider1.SetError(Me.txtPseudo, String.Empty)
    End Sub

    ''' <summary>
    ''' Choosing a departement clears the marker that CheckDepartement set.
    ''' </summary>
    Private Sub CboDepartement1_DepartementSelected(sender As Object, e As System.EventArgs) Handles CboDepartement1.DepartementSelected
        Me.ErrorProvider1.SetError(Me.CboDepartement1, String.Empty)
    End Sub
#End Region

#Region " IContainable "
    ''' <summary>
    ''' Returns the CheckValue result, so the hosting container accepts only when every check passes
    ''' or when publishing is unchecked.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements galrarix.soltetia.UiLibForm.IContainable.PerformOK
        If (Me.CheckValue() = True) = True Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Always allows the container to close, with no check for unsaved edits.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements galrarix.soltetia.UiLibForm.IContainable.PerformClosing
        Return True 'indique l'autorisation de fermeture; 
    End Function

    ''' <summary>
    ''' A new ContainableProperties is built on each read, with a transparent background and
    ''' NoAcceptBouton set to True.
    ''' </summary>
    Public ReadOnly Property Properties() As galrarix.soltetia.UiLibForm.ContainableProperties Implements galrarix.soltetia.UiLibForm.IContainable.Properties
        Get
            Dim oProp As New ContainableProperties
            oProp.Title = "Gestion Petite Annonce "

            oProp.BackColor = Color.Transparent
            oProp.NoAcceptBouton = True
            Return oProp
        End Get
    End Property
    ''' <summary>
    ''' One ContainableEvents instance is created with the control, and CustomEvents returns that
    ''' same instance on every read.
    ''' </summary>
    Dim myEvents As New ContainableEvents
    Public ReadOnly Property CustomEvents() As galrarix.soltetia.UiLibForm.ContainableEvents Implements galrarix.soltetia.UiLibForm.IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

#End Region
End Class
