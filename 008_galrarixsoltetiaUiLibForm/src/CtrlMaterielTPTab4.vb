' Edits the online classified ad attached to a MaterielTP record: the publish flag, the rich-text
' description, the title, the pseudonym, the location, a main price and fifteen seasonal rental
' prices (hour, day, weekend, week and month, each for low, mid and high season). AppContext must
' be set before performLoad, which fills the country and department lists and proposes defaults
' from AppContext.ClientUserLogiciel. CurrentMaterielTP must be set before ShowTabControlData
' copies the record into the controls. Before saving, CheckValue validates the tab only when
' publishing is checked and marks failing fields through ErrorProvider1, and UpdateTabControlData
' writes the controls back into the record and its PetiteAnnonce. Price text is normalized in
' place to a comma decimal separator, both when checked and when read. Event handlers keep the
' country, postal code and city controls consistent and clear error marks as the user edits.
Imports galrarix.soltetia.CoreStd
Imports System.Text.RegularExpressions
Imports Xceed.Wpf.Toolkit
Partial Public Class CtrlMaterielTPTab4
    ' Fields
    Private bloqueFiredEventCboVille As Boolean = False
    ''' <summary>
    ''' Record edited by this tab. ShowTabControlData reads it and UpdateTabControlData writes into
    ''' it, neither with a null check, so it must be assigned before either one runs.
    ''' </summary>
    Private m_CurrentMaterielTP As MaterielTP
    ''' <summary>
    ''' Settings object that supplies the profile defaults (ClientUserLogiciel) and the currency
    ''' (Devise). performLoad and ShowTabControlData dereference it without a guard, so it must be
    ''' set first.
    ''' </summary>
    Private m_AppContext As ParametrageGeneral
    ''' <summary>
    ''' When True, UpdateTabControlData builds a fresh PetiteAnnonce with IdAnnonce 0 instead of
    ''' updating the object already on the record, so a duplicated record gets its own ad data.
    ''' </summary>
    Private m_EstCreationDupliquer As Boolean = False
#Region "Properties"
    ''' <summary>
    ''' Plain accessor over m_CurrentMaterielTP. Assigning it does not refresh the controls;
    ''' ShowTabControlData must be called for that.
    ''' </summary>
    Public Property CurrentMaterielTP() As MaterielTP
        Get
            Return Me.m_CurrentMaterielTP
        End Get
        Set(ByVal value As MaterielTP)
            Me.m_CurrentMaterielTP = value
        End Set
    End Property

    ''' <summary>
    ''' Must be assigned before performLoad, which passes it on to CtrlLabelUniteMonnaie1 and reads
    ''' the profile from it.
    ''' </summary>
    Public Property AppContext() As ParametrageGeneral
        Get
            Return Me.m_AppContext
        End Get
        Set(ByVal value As ParametrageGeneral)
            Me.m_AppContext = value
        End Set
    End Property

    ''' <summary>
    ''' Read only by UpdateTabControlData, through its backing field, when it decides whether to
    ''' replace the ad object.
    ''' </summary>
    Public Property EstCreationDupliquer As Boolean
        Get
            Return m_EstCreationDupliquer
        End Get
        Set(ByVal value As Boolean)
            m_EstCreationDupliquer = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Fills the country and department lists and proposes profile defaults. It has to run before
    ''' ShowTabControlData, because SelectPaysById and SelectDepartementById there pick from these
    ''' lists. The city combo and the postal code box start disabled; CboPays1_PaysSelected and
    ''' txtCodePostalLieuObjet_TextChanged are the code that enables them again.
    ''' </summary>
    Public Sub performLoad()
        CboVille1.Enabled = False
        Me.txtCodePostalLieuObjet.Enabled = False
        Me.lblSousCat.Enabled = False
        Me.CboDepartement1.ShowElementAucun = False
        Me.CboDepartement1.ShowDepartements()
        Me.CboPays1.ShowElementAucun = False
        Me.CboPays1.ShowPayss()
        ' France is the default; the profile's own country, when it has one, replaces it below.
        Me.CboPays1.SelectFrance()
        Me.CtrlLabelUniteMonnaie1.AppContext = Me.m_AppContext
        Me.CtrlLabelUniteMonnaie1.PerformLoad()
        ' Without a profile, only the list setup above takes place. With a profile, its Adresse is
        ' dereferenced without a null check.
        If Me.m_AppContext.ClientUserLogiciel IsNot Nothing Then
            'Propose pseudo
            If Me.m_AppContext.ClientUserLogiciel.Libelle <> "" Then
                ' Spaces are removed from the profile label to form the suggested pseudonym, e.g.
                ' "Atelier Nord" becomes "AtelierNord".
                Me.txtPseudo.Text = Me.m_AppContext.ClientUserLogiciel.Libelle.Replace(" ", "")
            Else
                Me.txtPseudo.Text = ""
            End If
            'Propose departement Pays
            If Me.m_AppContext.ClientUserLogiciel.Adresse.IdDepartement > 0 Then
                Me.CboDepartement1.SelectDepartementById(Me.m_AppContext.ClientUserLogiciel.Adresse.IdDepartement)
            End If
            If Me.m_AppContext.ClientUserLogiciel.Adresse.IdPays > 0 Then
                Me.CboPays1.SelectPaysById(Me.m_AppContext.ClientUserLogiciel.Adresse.IdPays)
            Else
                Me.CboPays1.SelectFrance()
            End If
            'Propose code postal et Ville
            If Me.m_AppContext.ClientUserLogiciel.Adresse.CodePostal <> "" Then
                Me.txtCodePostalLieuObjet.Text = Me.m_AppContext.ClientUserLogiciel.Adresse.CodePostal
                ' Setting the text above has already raised txtCodePostalLieuObjet_TextChanged.
                ' For a code of four characters or fewer, that handler disables and clears the
                ' combo, which this call then loads while it stays disabled.
                Me.CboVille1.ShowVillesByCP(Me.m_AppContext.ClientUserLogiciel.Adresse.CodePostal)
                Me.CboVille1.SelectFirst()
            Else
                If Me.m_AppContext.ClientUserLogiciel.Adresse.Ville <> "" Then
                    Me.txtVille.Text = Me.m_AppContext.ClientUserLogiciel.Adresse.Ville
                End If
            End If
            ' Only the main price gets a default here; the seasonal price boxes keep their
            ' designer values.
            Me.txtPrixAnnonce.Text = "0"
        End If
    End Sub

#Region "Restrictions"
    ''' <summary>
    ''' With False, the publish box is unchecked and disabled, lblvpro2 is shown, and the detail,
    ''' location and title controls are disabled. An unchecked box makes CheckValue return True
    ''' without checks and makes UpdateTabControlData skip the ad. With True, the controls are
    ''' enabled again, but the box is not checked again.
    ''' </summary>
    Public Sub AppliqueRestrictionPro(ByVal _bAutorise As Boolean)
        If Not _bAutorise Then Me.ChkPublierInternet.Checked = False
        Me.lblvpro2.Visible = Not _bAutorise
        Me.ChkPublierInternet.Enabled = _bAutorise
        Me.GroupBoxDetails.Enabled = _bAutorise
        Me.GroupBoxLocalisation.Enabled = _bAutorise
        Me.txtTitreAnnonce.Enabled = _bAutorise

        Me.lblTitreAnnonce.Enabled = _bAutorise
    End Sub
#End Region
#Region "Chargement ou déchargement des données en propriétés"
    ''' <summary>
    ''' Copies CurrentMaterielTP into the controls. An ad with IdAnnonce &gt; 0 is shown as stored.
    ''' Otherwise the record's Libelle becomes the title and the remaining fields are proposed from
    ''' the profile, much as in performLoad.
    ''' </summary>
    Public Sub ShowTabControlData()
        'centre de publication
        ChkPublierInternet.Checked = m_CurrentMaterielTP.PublierSurInternet

        'AnnonceFke
        If Me.CtrlWYSiWYG1.CurrentRichTextBoxContent Is Nothing Then Me.CtrlWYSiWYG1.CurrentRichTextBoxContent = New RichTextBoxContent
        ' Only the RTF form is pushed to the editor. UpdateTabControlData later reads back the
        ' RTF, plain text and HTML forms after calling UpdateRichTextBoxContent.
        Me.CtrlWYSiWYG1.CurrentRichTextBoxContent.ContentRTF = m_CurrentMaterielTP.DescriptifEnTextRtf
        CtrlWYSiWYG1.ShowRichTextBoxContent()

        ' IdAnnonce > 0 marks an ad that already exists. A PetiteAnnonce with IdAnnonce 0, such as
        ' one built for a duplicate, goes to the Else branch and is refilled from defaults.
        If Me.m_CurrentMaterielTP.PetiteAnnonce IsNot Nothing AndAlso Me.m_CurrentMaterielTP.PetiteAnnonce.IdAnnonce > 0 Then
            'Titre
            Me.txtTitreAnnonce.Text = Me.m_CurrentMaterielTP.PetiteAnnonce.Titre
            ' The link label becomes usable only for an existing ad. Its LinkData carries the URL
            ' that LienAnnonce_LinkClicked opens.
            Me.LienAnnonce.Enabled = True
            'Lien de l'annonce
            Dim LinkA As New LinkLabel.Link
            LinkA.LinkData = Me.m_CurrentMaterielTP.PetiteAnnonce.UrlAnnonce
            Me.LienAnnonce.Links.Add(LinkA)
            'Pseudo
            Me.txtPseudo.Text = Me.m_CurrentMaterielTP.PetiteAnnonce.Pseudo
            'Propose departement Pays==> se trouve apres la focntioon changement de categorie a cause de la focntion Resetdata
            If Me.m_CurrentMaterielTP.PetiteAnnonce.IdPays > 0 Then
                ' The country is set before the postal code. If this selection raises PaysSelected
                ' for a country other than France, the handler empties the postal code box, so the
                ' stored code must be written after it.
                Me.CboPays1.SelectPaysById(Me.m_CurrentMaterielTP.PetiteAnnonce.IdPays)
            Else
                Me.CboPays1.SelectFrance()
            End If

            If Me.m_CurrentMaterielTP.PetiteAnnonce.IdDepartement > 0 Then
                Me.CboDepartement1.SelectDepartementById(Me.m_CurrentMaterielTP.PetiteAnnonce.IdDepartement)
            End If

            'on bloque le declenchement de l'evenement car la sambda ho m'oblige a charger manuellement la depBO ho
            Me.bloqueFiredEventCboVille = True
            ' While the flag is raised, the TextChanged handler takes its Else branch: it disables
            ' and clears the city combo instead of selecting the first city for this code. The
            ' saved city is then restored explicitly below.
            Me.txtCodePostalLieuObjet.Text = Me.m_CurrentMaterielTP.PetiteAnnonce.CodePostal
            Me.bloqueFiredEventCboVille = False

            ' IdVille > 0 means the city was picked from the list, so the combo is reloaded for
            ' the stored postal code and the stored id is selected. Otherwise the city was typed:
            ' only txtVille is filled, and the combo stays disabled and empty.
            If Me.m_CurrentMaterielTP.PetiteAnnonce.IdVille > 0 Then
                Me.CboVille1.Enabled = True
                Me.CboVille1.ShowVillesByCP(Me.m_CurrentMaterielTP.PetiteAnnonce.CodePostal)
                Me.CboVille1.SelectVilleById(Me.m_CurrentMaterielTP.PetiteAnnonce.IdVille)
            Else
                Me.txtVille.Text = Me.m_CurrentMaterielTP.PetiteAnnonce.NomVille
            End If


            'Prix
            If Me.m_CurrentMaterielTP.PetiteAnnonce.PrixPrincipal > 0 Then
                ' A price of 0 or less shows as an empty box rather than "0". A positive price is
                ' shown through ToString, which formats it with the current culture.
                Me.txtPrixAnnonce.Text = Me.m_CurrentMaterielTP.PetiteAnnonce.PrixPrincipal.ToString
            Else
                Me.txtPrixAnnonce.Text = ""
            End If

            ' The fifteen seasonal prices follow the same rule. Blank boxes read back as 0 through
            ' the Get functions, so a stored 0 survives a round trip.
            If Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Heure_BasseSaison > 0 Then
                Me.txtPrix_Heure_BS.Text = Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Heure_BasseSaison.ToString
            Else
                Me.txtPrix_Heure_BS.Text = ""
            End If

            If Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Heure_MoyenneSaison > 0 Then
                Me.txtPrix_Heure_MS.Text = Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Heure_MoyenneSaison.ToString
            Else
                Me.txtPrix_Heure_MS.Text = ""
            End If

            If Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Heure_HauteSaison > 0 Then
                Me.txtPrix_Heure_HS.Text = Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Heure_HauteSaison.ToString
            Else
                Me.txtPrix_Heure_HS.Text = ""
            End If

            If Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Jour_BasseSaison > 0 Then
                Me.txtPrix_Jour_BS.Text = Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Jour_BasseSaison.ToString
            Else
                Me.txtPrix_Jour_BS.Text = ""
            End If

            If Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Jour_MoyenneSaison > 0 Then
                Me.txtPrix_Jour_MS.Text = Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Jour_MoyenneSaison.ToString
            Else
                Me.txtPrix_Jour_MS.Text = ""
            End If

            If Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Jour_HauteSaison > 0 Then
                Me.txtPrix_Jour_HS.Text = Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Jour_HauteSaison.ToString
            Else
                Me.txtPrix_Jour_HS.Text = ""
            End If

            If Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Weekend_BasseSaison > 0 Then
                Me.txtPrix_Weekend_BS.Text = Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Weekend_BasseSaison.ToString
            Else
                Me.txtPrix_Weekend_BS.Text = ""
            End If

            If Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Weekend_MoyenneSaison > 0 Then
                Me.txtPrix_Weekend_MS.Text = Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Weekend_MoyenneSaison.ToString
            Else
                Me.txtPrix_Weekend_MS.Text = ""
            End If

            If Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Weekend_HauteSaison > 0 Then
                Me.txtPrix_Weekend_HS.Text = Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Weekend_HauteSaison.ToString
            Else
                Me.txtPrix_Weekend_HS.Text = ""
            End If

            If Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Semaine_BasseSaison > 0 Then
                Me.txtPrix_Semaine_BS.Text = Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Semaine_BasseSaison.ToString
            Else
                Me.txtPrix_Semaine_BS.Text = ""
            End If

            If Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Semaine_MoyenneSaison > 0 Then
                Me.txtPrix_Semaine_MS.Text = Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Semaine_MoyenneSaison.ToString
            Else
                Me.txtPrix_Semaine_MS.Text = ""
            End If

            If Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Semaine_HauteSaison > 0 Then
                Me.txtPrix_Semaine_HS.Text = Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Semaine_HauteSaison.ToString
            Else
                Me.txtPrix_Semaine_HS.Text = ""
            End If

            If Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Mois_BasseSaison > 0 Then
                Me.txtPrix_Mois_BS.Text = Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Mois_BasseSaison.ToString
            Else
                Me.txtPrix_Mois_BS.Text = ""
            End If

            If Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Mois_MoyenneSaison > 0 Then
                Me.txtPrix_Mois_MS.Text = Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Mois_MoyenneSaison.ToString
            Else
                Me.txtPrix_Mois_MS.Text = ""
            End If

            If Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Mois_HauteSaison > 0 Then
                Me.txtPrix_Mois_HS.Text = Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Mois_HauteSaison.ToString
            Else
                Me.txtPrix_Mois_HS.Text = ""
            End If


        Else
            ' No existing ad: the link is disabled and the record's Libelle is proposed as the
            ' title.
            Me.LienAnnonce.Enabled = False
            Me.txtTitreAnnonce.Text = Me.m_CurrentMaterielTP.Libelle
            'Pseudo
            If Me.m_AppContext.ClientUserLogiciel IsNot Nothing Then

                'Propose pseudo
                If Me.m_AppContext.ClientUserLogiciel.Libelle <> "" Then
                    Me.txtPseudo.Text = Me.m_AppContext.ClientUserLogiciel.Libelle.Replace(" ", "")
                Else
                    Me.txtPseudo.Text = ""
                End If
                'Propose departement Pays
                If Me.m_AppContext.ClientUserLogiciel.Adresse.IdPays > 0 Then

                    Me.CboPays1.SelectPaysById(Me.m_AppContext.ClientUserLogiciel.Adresse.IdPays)
                Else
                    Me.CboPays1.SelectFrance()
                End If
                'Propose code postal et Ville
                If Me.m_AppContext.ClientUserLogiciel.Adresse.CodePostal <> "" Then
                    Me.txtCodePostalLieuObjet.Text = Me.m_AppContext.ClientUserLogiciel.Adresse.CodePostal
                    Me.CboVille1.ShowVillesByCP(Me.m_AppContext.ClientUserLogiciel.Adresse.CodePostal)
                    Me.CboVille1.SelectFirst()
                Else
                    If Me.m_AppContext.ClientUserLogiciel.Adresse.Ville <> "" Then
                        Me.txtVille.Text = Me.m_AppContext.ClientUserLogiciel.Adresse.Ville
                    End If
                End If
                ' The main price is set to "0" and every seasonal box is blanked, so prices shown
                ' for a previous record are not kept.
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

    ''' <summary>
    ''' Writes the controls back into CurrentMaterielTP. The publish flag and the description are
    ''' always stored; the PetiteAnnonce is created or updated only when publishing is checked. No
    ''' validation runs here, since CheckValue does that.
    ''' </summary>
    Public Sub UpdateTabControlData()
        'centre de publication
        m_CurrentMaterielTP.PublierSurInternet = ChkPublierInternet.Checked

        'annonce fke
        Me.CtrlWYSiWYG1.UpdateRichTextBoxContent()
        ' These three reads follow the UpdateRichTextBoxContent call, the same order
        ' CheckDescriptif uses before it reads ContentTexteBrut.
        m_CurrentMaterielTP.DescriptifEnTextRtf = Me.CtrlWYSiWYG1.CurrentRichTextBoxContent.ContentRTF
        m_CurrentMaterielTP.DescriptifEnTextBrut = Me.CtrlWYSiWYG1.CurrentRichTextBoxContent.ContentTexteBrut
        m_CurrentMaterielTP.DescriptifEnTextHtml = Me.CtrlWYSiWYG1.CurrentRichTextBoxContent.ContentTexteHtml

        If ChkPublierInternet.Checked Then
            ' Example: with IdAnnonce 12 and m_EstCreationDupliquer False, the existing object is
            ' updated in place. With the flag True, it is replaced by a new object whose IdAnnonce
            ' is 0.
            If Me.m_CurrentMaterielTP.PetiteAnnonce Is Nothing OrElse Me.m_EstCreationDupliquer Then
                Me.m_CurrentMaterielTP.PetiteAnnonce = New PetiteAnnonce()
                Me.m_CurrentMaterielTP.PetiteAnnonce.IdAnnonce = 0
            End If

            Me.m_CurrentMaterielTP.PetiteAnnonce.Titre = Me.txtTitreAnnonce.Text
            Me.m_CurrentMaterielTP.PetiteAnnonce.Pseudo = Me.txtPseudo.Text

            ' France: the department and the postal code are stored. A city chosen in the combo
            ' gives its id and name; otherwise IdVille is 0 and the typed text becomes NomVille.
            If Me.CboPays1.SelectedPays IsNot Nothing AndAlso Me.CboPays1.SelectedPays.IdPays = PaysEnum.France Then
                Me.m_CurrentMaterielTP.PetiteAnnonce.IdPays = Me.CboPays1.SelectedPays.IdPays
                If Me.CboDepartement1.SelectedDepartement IsNot Nothing AndAlso Me.CboDepartement1.SelectedDepartement.IdDepartement > 0 Then
                    Me.m_CurrentMaterielTP.PetiteAnnonce.IdDepartement = Me.CboDepartement1.SelectedDepartement.IdDepartement
                    Me.m_CurrentMaterielTP.PetiteAnnonce.NomDepartement = Me.CboDepartement1.SelectedDepartement.NomDepartement
                Else
                    Me.m_CurrentMaterielTP.PetiteAnnonce.IdDepartement = 0
                    Me.m_CurrentMaterielTP.PetiteAnnonce.NomDepartement = ""
                End If

                Me.m_CurrentMaterielTP.PetiteAnnonce.CodePostal = Me.txtCodePostalLieuObjet.Text

                If Me.CboVille1.SelectedVille IsNot Nothing AndAlso Me.CboVille1.SelectedVille.IdVille > 0 Then
                    Me.m_CurrentMaterielTP.PetiteAnnonce.IdVille = Me.CboVille1.SelectedVille.IdVille
                    Me.m_CurrentMaterielTP.PetiteAnnonce.NomVille = Me.CboVille1.SelectedVille.Nom
                Else
                    Me.m_CurrentMaterielTP.PetiteAnnonce.IdVille = 0
                    Me.m_CurrentMaterielTP.PetiteAnnonce.NomVille = Me.txtVille.Text
                End If
            ElseIf Me.CboPays1.SelectedPays IsNot Nothing AndAlso Me.CboPays1.SelectedPays.IdPays > 0 Then
                Me.m_CurrentMaterielTP.PetiteAnnonce.IdPays = Me.CboPays1.SelectedPays.IdPays
                Me.m_CurrentMaterielTP.PetiteAnnonce.IdDepartement = 0
                Me.m_CurrentMaterielTP.PetiteAnnonce.NomDepartement = ""
                Me.m_CurrentMaterielTP.PetiteAnnonce.CodePostal = Me.txtCodePostalLieuObjet.Text
                Me.m_CurrentMaterielTP.PetiteAnnonce.IdVille = 0
                Me.m_CurrentMaterielTP.PetiteAnnonce.NomVille = Me.txtVille.Text
            End If

            ' TexteLong keeps the whole plain description, and TexteCourt keeps at most its first
            ' 80 characters. A 120-character text gives characters 0 to 79, and an 80-character
            ' text is kept whole. In VB a Nothing description compares equal to "", so it takes
            ' the Else branch.
            Me.m_CurrentMaterielTP.PetiteAnnonce.TexteLong = Me.m_CurrentMaterielTP.DescriptifEnTextBrut
            If (Me.m_CurrentMaterielTP.DescriptifEnTextBrut <> "" AndAlso Me.m_CurrentMaterielTP.DescriptifEnTextBrut.Length > 80) Then
                Me.m_CurrentMaterielTP.PetiteAnnonce.TexteCourt = Me.m_CurrentMaterielTP.DescriptifEnTextBrut.Substring(0, 80)
            Else
                Me.m_CurrentMaterielTP.PetiteAnnonce.TexteCourt = Me.m_CurrentMaterielTP.DescriptifEnTextBrut
            End If

            ' GetPrixAnnonce also rewrites the box with a comma separator. DevisePrix is derived
            ' from AppContext.Devise through DeviseEnumTools, and EntetePrix is always emptied.
            Me.m_CurrentMaterielTP.PetiteAnnonce.PrixPrincipal = Me.GetPrixAnnonce
            Me.m_CurrentMaterielTP.PetiteAnnonce.DevisePrix = DeviseEnumTools.GetLibelleCourtSymbole(Me.m_AppContext.Devise)
            Me.m_CurrentMaterielTP.PetiteAnnonce.EntetePrix = ""

            ' Each seasonal price comes from its Get function, so an empty box stores 0.
            Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Heure_BasseSaison = Me.GetPrixAnnonceHeureBS
            Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Heure_MoyenneSaison = Me.GetPrixAnnonceHeureMS
            Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Heure_HauteSaison = Me.GetPrixAnnonceHeureHS

            Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Jour_BasseSaison = Me.GetPrixAnnoncejourBS
            Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Jour_MoyenneSaison = Me.GetPrixAnnoncejourMS
            Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Jour_HauteSaison = Me.GetPrixAnnoncejourHS

            Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Weekend_BasseSaison = Me.GetPrixAnnonceweekendBS
            Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Weekend_MoyenneSaison = Me.GetPrixAnnonceweekendMS
            Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Weekend_HauteSaison = Me.GetPrixAnnonceweekendHS

            Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Semaine_BasseSaison = Me.GetPrixAnnoncesemaineBS
            Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Semaine_MoyenneSaison = Me.GetPrixAnnoncesemaineMS
            Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Semaine_HauteSaison = Me.GetPrixAnnoncesemaineHS

            Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Mois_BasseSaison = Me.GetPrixAnnoncemoisBS
            Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Mois_MoyenneSaison = Me.GetPrixAnnoncemoisMS
            Me.m_CurrentMaterielTP.PetiteAnnonce.Prix_Mois_HauteSaison = Me.GetPrixAnnoncemoisHS
        Else
            'L'utilisateur a décoché la publications sur internet
            'it's to late ;-)
        End If
    End Sub

    ''' <summary>
    ''' An empty box returns 0 and is left untouched. Example: "12.5" is turned into "12,5" in the
    ''' box before it is converted.
    ''' </summary>
    Function GetPrixAnnonce() As Decimal
        If Me.txtPrixAnnonce.Text <> "" Then
            ' The dot-to-comma rewrite is written back into the text box, so the user sees the
            ' normalized value. The text is then read with the comma as the decimal separator,
            ' whatever the current culture.
            Me.txtPrixAnnonce.Text = Me.txtPrixAnnonce.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txtPrixAnnonce.Text)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Same pattern as GetPrixAnnonce for the low-season hourly box. This function and the fourteen
    ''' below differ only in the box they read.
    ''' </summary>
    Function GetPrixAnnonceHeureBS() As Decimal
        If Me.txtPrix_Heure_BS.Text <> "" Then
            Me.txtPrix_Heure_BS.Text = Me.txtPrix_Heure_BS.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txtPrix_Heure_BS.Text)
        End If
        Return 0
    End Function

    Function GetPrixAnnonceHeureMS() As Decimal
        If Me.txtPrix_Heure_MS.Text <> "" Then
            Me.txtPrix_Heure_MS.Text = Me.txtPrix_Heure_MS.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txtPrix_Heure_MS.Text)
        End If
        Return 0
    End Function

    Function GetPrixAnnonceHeureHS() As Decimal
        If Me.txtPrix_Heure_HS.Text <> "" Then
            Me.txtPrix_Heure_HS.Text = Me.txtPrix_Heure_HS.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txtPrix_Heure_HS.Text)
        End If
        Return 0
    End Function


    ''' <summary>
    ''' Daily prices for low, mid and high season, with the same empty-means-0 rule.
    ''' </summary>
    Function GetPrixAnnoncejourBS() As Decimal
        If Me.txtPrix_Jour_BS.Text <> "" Then
            Me.txtPrix_Jour_BS.Text = Me.txtPrix_Jour_BS.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txtPrix_Jour_BS.Text)
        End If
        Return 0
    End Function

    Function GetPrixAnnoncejourMS() As Decimal
        If Me.txtPrix_Jour_MS.Text <> "" Then
            Me.txtPrix_Jour_MS.Text = Me.txtPrix_Jour_MS.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txtPrix_Jour_MS.Text)
        End If
        Return 0
    End Function

    Function GetPrixAnnoncejourHS() As Decimal
        If Me.txtPrix_Jour_HS.Text <> "" Then
            Me.txtPrix_Jour_HS.Text = Me.txtPrix_Jour_HS.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txtPrix_Jour_HS.Text)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Weekend prices, read the same way.
    ''' </summary>
    Function GetPrixAnnonceweekendBS() As Decimal
        If Me.txtPrix_Weekend_BS.Text <> "" Then
            Me.txtPrix_Weekend_BS.Text = Me.txtPrix_Weekend_BS.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txtPrix_Weekend_BS.Text)
        End If
        Return 0
    End Function

    Function GetPrixAnnonceweekendMS() As Decimal
        If Me.txtPrix_Weekend_MS.Text <> "" Then
            Me.txtPrix_Weekend_MS.Text = Me.txtPrix_Weekend_MS.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txtPrix_Weekend_MS.Text)
        End If
        Return 0
    End Function

    Function GetPrixAnnonceweekendHS() As Decimal
        If Me.txtPrix_Weekend_HS.Text <> "" Then
            Me.txtPrix_Weekend_HS.Text = Me.txtPrix_Weekend_HS.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txtPrix_Weekend_HS.Text)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Weekly prices, read the same way.
    ''' </summary>
    Function GetPrixAnnoncesemaineBS() As Decimal
        If Me.txtPrix_Semaine_BS.Text <> "" Then
            Me.txtPrix_Semaine_BS.Text = Me.txtPrix_Semaine_BS.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txtPrix_Semaine_BS.Text)
        End If
        Return 0
    End Function

    Function GetPrixAnnoncesemaineMS() As Decimal
        If Me.txtPrix_Semaine_MS.Text <> "" Then
            Me.txtPrix_Semaine_MS.Text = Me.txtPrix_Semaine_MS.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txtPrix_Semaine_MS.Text)
        End If
        Return 0
    End Function

    Function GetPrixAnnoncesemaineHS() As Decimal
        If Me.txtPrix_Semaine_HS.Text <> "" Then
            Me.txtPrix_Semaine_HS.Text = Me.txtPrix_Semaine_HS.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txtPrix_Semaine_HS.Text)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Monthly prices, read the same way.
    ''' </summary>
    Function GetPrixAnnoncemoisBS() As Decimal
        If Me.txtPrix_Mois_BS.Text <> "" Then
            Me.txtPrix_Mois_BS.Text = Me.txtPrix_Mois_BS.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txtPrix_Mois_BS.Text)
        End If
        Return 0
    End Function

    Function GetPrixAnnoncemoisMS() As Decimal
        If Me.txtPrix_Mois_MS.Text <> "" Then
            Me.txtPrix_Mois_MS.Text = Me.txtPrix_Mois_MS.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txtPrix_Mois_MS.Text)
        End If
        Return 0
    End Function

    Function GetPrixAnnoncemoisHS() As Decimal
        If Me.txtPrix_Mois_HS.Text <> "" Then
            Me.txtPrix_Mois_HS.Text = Me.txtPrix_Mois_HS.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txtPrix_Mois_HS.Text)
        End If
        Return 0
    End Function

#End Region
#Region "Controles"
    ''' <summary>
    ''' With publishing unchecked, returns True without looking at any field. The non-short-circuit
    ''' And runs every check even after a failure, so each invalid field gets its ErrorProvider mark
    ''' in a single pass.
    ''' </summary>
    Public Function CheckValue() As Boolean
        Dim bAllCheckOK As Boolean = True
        If ChkPublierInternet.Checked Then
            bAllCheckOK = bAllCheckOK And CheckTitre()
            bAllCheckOK = bAllCheckOK And CheckCategorie()
            bAllCheckOK = bAllCheckOK And CheckSousCategorie()
            bAllCheckOK = bAllCheckOK And CheckPseudo()
            ' CheckPrixPrincipal itself also calls CheckPrixComplementaires, so the seasonal boxes
            ' are checked twice from here, with the same result both times.
            bAllCheckOK = bAllCheckOK And CheckPrixPrincipal()
            bAllCheckOK = bAllCheckOK And CheckPrixComplementaires()
            bAllCheckOK = bAllCheckOK And CheckInfosLocalisation()
            bAllCheckOK = bAllCheckOK And CheckDescriptif()
        End If
        Return bAllCheckOK
    End Function


    ''' <summary>
    ''' The title only needs to be non-empty, and a passing check clears any earlier mark.
    ''' </summary>
    Public Function CheckTitre() As Boolean
        Dim bAllCheckOK As Boolean = True
        If Me.txtTitreAnnonce.Text <> "" Then
            ErrorProvider1.SetError(Me.txtTitreAnnonce, String.Empty)
            bAllCheckOK = True
        Else
            ErrorProvider1.SetError(Me.txtTitreAnnonce, "Le titre de l'annonce est obligatoire")
            bAllCheckOK = False
        End If
        Return bAllCheckOK
    End Function

    ''' <summary>
    ''' Always returns True, so it never makes CheckValue fail.
    ''' </summary>
    Public Function CheckCategorie() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Always returns True as well.
    ''' </summary>
    Public Function CheckSousCategorie() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' The pseudonym only needs to be non-empty; a value made only of spaces passes.
    ''' </summary>
    Public Function CheckPseudo() As Boolean
        Dim bAllCheckOK As Boolean = True
        If Me.txtPseudo.Text <> "" Then
            ErrorProvider1.SetError(Me.txtPseudo, String.Empty)
            Return True
        Else
            ErrorProvider1.SetError(Me.txtPseudo, "Le pseudo est obligatoire")
            Return False
        End If
    End Function

    ''' <summary>
    ''' The main price must be non-empty, accepted by IsNumeric and above 0 after CDbl, and must
    ''' then match CheckRegexDecimal once dots become commas. "-5" and "0" fail the first test and
    ''' get the required-price error. "1e3" passes IsNumeric and CDbl but fails the regex with the
    ''' format error.
    ''' </summary>
    Public Function CheckPrixPrincipal() As Boolean
        Dim bAllCheckOK As Boolean = True
        ' An entry whose CDbl value is 0 or less is handled like a missing price. The default
        ' "0" set on load must be replaced before publishing.
        If Me.txtPrixAnnonce.Text <> "" AndAlso IsNumeric(Me.txtPrixAnnonce.Text) AndAlso CDbl(Me.txtPrixAnnonce.Text) > 0 Then
            ' The normalized text is written back into the box, so the user sees the comma form
            ' even when the check fails.
            Me.txtPrixAnnonce.Text = Me.txtPrixAnnonce.Text.Replace(".", ",")
            Dim bValid As Boolean = CheckRegexDecimal(Me.txtPrixAnnonce.Text)
            bAllCheckOK = bAllCheckOK And bValid
            If bValid Then
                ErrorProvider1.SetError(Me.txtPrixAnnonce, String.Empty)

            Else
                ErrorProvider1.SetError(Me.txtPrixAnnonce, "Le format saisi est incorrect")

            End If
        Else
            ErrorProvider1.SetError(Me.txtPrixAnnonce, "Il est obligatoire de spécifier un prix")
            bAllCheckOK = False
        End If
        ' The seasonal boxes are validated from here too, so calling CheckPrixPrincipal on its own
        ' also covers them.
        bAllCheckOK = bAllCheckOK And CheckPrixComplementaires()
        Return bAllCheckOK
    End Function

    ''' <summary>
    ''' Applies the same dot-to-comma rewrite and CheckRegexDecimal test to the fifteen seasonal
    ''' boxes. The order is hour, day, weekend, week, month, with low, mid and high season inside
    ''' each.
    ''' </summary>
    Public Function CheckPrixComplementaires() As Boolean
        Dim bAllCheckOK As Boolean = True
        Dim bValid As Boolean
        ' Seasonal prices are optional. Every non-blank entry gets format-checked. A blank entry
        ' gets no error here.
        If Me.txtPrix_Heure_BS.Text <> "" Then
            ' Example: "7.5" is rewritten to "7,5" and passes, while "7.5.0" becomes "7,5,0" and
            ' gets the format error.
            Me.txtPrix_Heure_BS.Text = Me.txtPrix_Heure_BS.Text.Replace(".", ",")
            bValid = CheckRegexDecimal(Me.txtPrix_Heure_BS.Text)
            bAllCheckOK = bAllCheckOK And bValid
            If bValid Then
                ErrorProvider1.SetError(Me.txtPrix_Heure_BS, String.Empty)

            Else
                ErrorProvider1.SetError(Me.txtPrix_Heure_BS, "Le format saisi est incorrect")
                bAllCheckOK = False
            End If
        End If
        If Me.txtPrix_Heure_MS.Text <> "" Then
            Me.txtPrix_Heure_MS.Text = Me.txtPrix_Heure_MS.Text.Replace(".", ",")
            bValid = CheckRegexDecimal(Me.txtPrix_Heure_MS.Text)
            bAllCheckOK = bAllCheckOK And bValid
            If bValid Then
                ErrorProvider1.SetError(Me.txtPrix_Heure_MS, String.Empty)

            Else
                ErrorProvider1.SetError(Me.txtPrix_Heure_MS, "Le format saisi est incorrect")
                bAllCheckOK = False
            End If
        End If
        If Me.txtPrix_Heure_HS.Text <> "" Then
            Me.txtPrix_Heure_HS.Text = Me.txtPrix_Heure_HS.Text.Replace(".", ",")
            bValid = CheckRegexDecimal(Me.txtPrix_Heure_HS.Text)
            bAllCheckOK = bAllCheckOK And bValid
            If bValid Then
                ErrorProvider1.SetError(Me.txtPrix_Heure_HS, String.Empty)

            Else
                ErrorProvider1.SetError(Me.txtPrix_Heure_HS, "Le format saisi est incorrect")
                bAllCheckOK = False
            End If
        End If

        ' A box emptied after failing keeps its error mark, because only non-blank entries reach
        ' SetError in this function.
        If Me.txtPrix_Jour_BS.Text <> "" Then
            Me.txtPrix_Jour_BS.Text = Me.txtPrix_Jour_BS.Text.Replace(".", ",")
            bValid = CheckRegexDecimal(Me.txtPrix_Jour_BS.Text)
            bAllCheckOK = bAllCheckOK And bValid
            If bValid Then
                ErrorProvider1.SetError(Me.txtPrix_Jour_BS, String.Empty)

            Else
                ErrorProvider1.SetError(Me.txtPrix_Jour_BS, "Le format saisi est incorrect")
                bAllCheckOK = False
            End If
        End If
        If Me.txtPrix_Jour_MS.Text <> "" Then
            Me.txtPrix_Jour_MS.Text = Me.txtPrix_Jour_MS.Text.Replace(".", ",")
            bValid = CheckRegexDecimal(Me.txtPrix_Jour_MS.Text)
            bAllCheckOK = bAllCheckOK And bValid
            If bValid Then
                ErrorProvider1.SetError(Me.txtPrix_Jour_MS, String.Empty)

            Else
                ErrorProvider1.SetError(Me.txtPrix_Jour_MS, "Le format saisi est incorrect")
                bAllCheckOK = False
            End If
        End If
        If Me.txtPrix_Jour_HS.Text <> "" Then
            Me.txtPrix_Jour_HS.Text = Me.txtPrix_Jour_HS.Text.Replace(".", ",")
            bValid = CheckRegexDecimal(Me.txtPrix_Jour_HS.Text)
            bAllCheckOK = bAllCheckOK And bValid
            If bValid Then
                ErrorProvider1.SetError(Me.txtPrix_Jour_HS, String.Empty)

            Else
                ErrorProvider1.SetError(Me.txtPrix_Jour_HS, "Le format saisi est incorrect")
                bAllCheckOK = False
            End If
        End If

        If Me.txtPrix_Weekend_BS.Text <> "" Then
            Me.txtPrix_Weekend_BS.Text = Me.txtPrix_Weekend_BS.Text.Replace(".", ",")
            bValid = CheckRegexDecimal(Me.txtPrix_Weekend_BS.Text)
            bAllCheckOK = bAllCheckOK And bValid
            If bValid Then
                ErrorProvider1.SetError(Me.txtPrix_Weekend_BS, String.Empty)

            Else
                ErrorProvider1.SetError(Me.txtPrix_Weekend_BS, "Le format saisi est incorrect")
                bAllCheckOK = False
            End If
        End If
        If Me.txtPrix_Weekend_MS.Text <> "" Then
            Me.txtPrix_Weekend_MS.Text = Me.txtPrix_Weekend_MS.Text.Replace(".", ",")
            bValid = CheckRegexDecimal(Me.txtPrix_Weekend_MS.Text)
            bAllCheckOK = bAllCheckOK And bValid
            If bValid Then
                ErrorProvider1.SetError(Me.txtPrix_Weekend_MS, String.Empty)

            Else
                ErrorProvider1.SetError(Me.txtPrix_Weekend_MS, "Le format saisi est incorrect")
                bAllCheckOK = False
            End If
        End If
        If Me.txtPrix_Weekend_HS.Text <> "" Then
            Me.txtPrix_Weekend_HS.Text = Me.txtPrix_Weekend_HS.Text.Replace(".", ",")
            bValid = CheckRegexDecimal(Me.txtPrix_Weekend_HS.Text)
            bAllCheckOK = bAllCheckOK And bValid
            If bValid Then
                ErrorProvider1.SetError(Me.txtPrix_Weekend_HS, String.Empty)

            Else
                ErrorProvider1.SetError(Me.txtPrix_Weekend_HS, "Le format saisi est incorrect")
                bAllCheckOK = False
            End If
        End If


        If Me.txtPrix_Semaine_BS.Text <> "" Then
            Me.txtPrix_Semaine_BS.Text = Me.txtPrix_Semaine_BS.Text.Replace(".", ",")
            bValid = CheckRegexDecimal(Me.txtPrix_Semaine_BS.Text)
            bAllCheckOK = bAllCheckOK And bValid
            If bValid Then
                ErrorProvider1.SetError(Me.txtPrix_Semaine_BS, String.Empty)

            Else
                ErrorProvider1.SetError(Me.txtPrix_Semaine_BS, "Le format saisi est incorrect")
                bAllCheckOK = False
            End If
        End If
        If Me.txtPrix_Semaine_MS.Text <> "" Then
            Me.txtPrix_Semaine_MS.Text = Me.txtPrix_Semaine_MS.Text.Replace(".", ",")
            bValid = CheckRegexDecimal(Me.txtPrix_Semaine_MS.Text)
            bAllCheckOK = bAllCheckOK And bValid
            If bValid Then
                ErrorProvider1.SetError(Me.txtPrix_Semaine_MS, String.Empty)

            Else
                ErrorProvider1.SetError(Me.txtPrix_Semaine_MS, "Le format saisi est incorrect")
                bAllCheckOK = False
            End If
        End If
        If Me.txtPrix_Semaine_HS.Text <> "" Then
            Me.txtPrix_Semaine_HS.Text = Me.txtPrix_Semaine_HS.Text.Replace(".", ",")
            bValid = CheckRegexDecimal(Me.txtPrix_Semaine_HS.Text)
            bAllCheckOK = bAllCheckOK And bValid
            If bValid Then
                ErrorProvider1.SetError(Me.txtPrix_Semaine_HS, String.Empty)

            Else
                ErrorProvider1.SetError(Me.txtPrix_Semaine_HS, "Le format saisi est incorrect")
                bAllCheckOK = False
            End If
        End If

        If Me.txtPrix_Mois_BS.Text <> "" Then
            Me.txtPrix_Mois_BS.Text = Me.txtPrix_Mois_BS.Text.Replace(".", ",")
            bValid = CheckRegexDecimal(Me.txtPrix_Mois_BS.Text)
            bAllCheckOK = bAllCheckOK And bValid
            If bValid Then
                ErrorProvider1.SetError(Me.txtPrix_Mois_BS, String.Empty)

            Else
                ErrorProvider1.SetError(Me.txtPrix_Mois_BS, "Le format saisi est incorrect")
                bAllCheckOK = False
            End If
        End If
        If Me.txtPrix_Mois_MS.Text <> "" Then
            Me.txtPrix_Mois_MS.Text = Me.txtPrix_Mois_MS.Text.Replace(".", ",")
            bValid = CheckRegexDecimal(Me.txtPrix_Mois_MS.Text)
            bAllCheckOK = bAllCheckOK And bValid
            If bValid Then
                ErrorProvider1.SetError(Me.txtPrix_Mois_MS, String.Empty)

            Else
                ErrorProvider1.SetError(Me.txtPrix_Mois_MS, "Le format saisi est incorrect")
                bAllCheckOK = False
            End If
        End If
        If Me.txtPrix_Mois_HS.Text <> "" Then
            Me.txtPrix_Mois_HS.Text = Me.txtPrix_Mois_HS.Text.Replace(".", ",")
            bValid = CheckRegexDecimal(Me.txtPrix_Mois_HS.Text)
            bAllCheckOK = bAllCheckOK And bValid
            If bValid Then
                ErrorProvider1.SetError(Me.txtPrix_Mois_HS, String.Empty)

            Else
                ErrorProvider1.SetError(Me.txtPrix_Mois_HS, "Le format saisi est incorrect")
                bAllCheckOK = False
            End If
        End If
        Return bAllCheckOK
    End Function

    ''' <summary>
    ''' A country is required. France also requires a department, a postal code and a city; any
    ''' other country requires only a city, chosen or typed. In the France branch every check runs
    ''' through And, so each field gets its own mark.
    ''' </summary>
    Private Function CheckInfosLocalisation() As Boolean
        Dim bAllCheckOK As Boolean = True
        If Me.CboPays1.SelectedPays IsNot Nothing AndAlso Me.CboPays1.SelectedPays.IdPays > 0 Then
            ErrorProvider1.SetError(Me.CboPays1, String.Empty)
            If Me.CboPays1.SelectedPays.IdPays = PaysEnum.France Then
                bAllCheckOK = bAllCheckOK And CheckDepartement()
                bAllCheckOK = bAllCheckOK And CheckCodePostal()
                bAllCheckOK = bAllCheckOK And CheckVille()
            Else
                bAllCheckOK = bAllCheckOK And CheckVille()
            End If

        Else
            ErrorProvider1.SetError(Me.CboPays1, "Le pays est obligatoire")
            bAllCheckOK = False
        End If
        Return bAllCheckOK
    End Function
    ''' <summary>
    ''' Passes only when a department is selected and its id is above 0.
    ''' </summary>
    Public Function CheckDepartement() As Boolean
        Dim bAllCheckOK As Boolean = True
        If Me.CboDepartement1.SelectedDepartement IsNot Nothing AndAlso Me.CboDepartement1.SelectedDepartement.IdDepartement > 0 Then
            ErrorProvider1.SetError(Me.CboDepartement1, String.Empty)
            bAllCheckOK = True
        Else
            ErrorProvider1.SetError(Me.CboDepartement1, "Le département est obligatoire")
            bAllCheckOK = False
        End If
        Return bAllCheckOK
    End Function

    ''' <summary>
    ''' Only checks that the postal code is non-empty. Its length and format are not examined here,
    ''' although the city list loads only for codes of five or more characters.
    ''' </summary>
    Public Function CheckCodePostal() As Boolean
        Dim bAllCheckOK As Boolean = True
        If Me.txtCodePostalLieuObjet.Text <> "" Then
            ErrorProvider1.SetError(Me.txtCodePostalLieuObjet, String.Empty)
            bAllCheckOK = True
        Else
            ErrorProvider1.SetError(Me.txtCodePostalLieuObjet, "Le code postal est obligatoire")
            bAllCheckOK = False
        End If
        Return bAllCheckOK
    End Function

    ''' <summary>
    ''' A city passes either from the combo with an id above 0, or as typed text that is neither
    ''' empty nor the placeholder prompt. On failure both controls are marked. A pass leaves
    ''' existing marks in place; txtCodePostalLieuObjet_TextChanged and txtVille_MouseClick clear
    ''' them.
    ''' </summary>
    Public Function CheckVille() As Boolean
        Dim bAllCheckOK As Boolean = True
        If Me.CboVille1.SelectedVille IsNot Nothing AndAlso Me.CboVille1.SelectedVille.IdVille > 0 Then
            bAllCheckOK = True
        ElseIf Me.txtVille.Text <> "" AndAlso Me.txtVille.Text <> "Renseignez ici votre ville si elle n'est pas dans la liste ou si Hors France..." Then
            bAllCheckOK = True
        Else
            ErrorProvider1.SetError(Me.CboVille1, "La ville est obligatoire")
            ErrorProvider1.SetError(Me.txtVille, "La ville est obligatoire")
            bAllCheckOK = False
        End If
        Return bAllCheckOK
    End Function

    ''' <summary>
    ''' Refreshes the editor content before testing it. In VB, comparing a String with Nothing
    ''' through &lt;&gt; treats Nothing as "", so both an empty and a missing plain text fail.
    ''' </summary>
    Public Function CheckDescriptif() As Boolean
        Dim bAllCheckOK As Boolean = True
        Me.CtrlWYSiWYG1.UpdateRichTextBoxContent()
        If Me.CtrlWYSiWYG1.CurrentRichTextBoxContent.ContentTexteBrut <> Nothing Then
            ErrorProvider1.SetError(Me.CtrlWYSiWYG1, String.Empty)
            bAllCheckOK = True
        Else
            ErrorProvider1.SetError(Me.CtrlWYSiWYG1, "La description est obligatoire pour diffuser une annonce")
            bAllCheckOK = False
        End If
        Return bAllCheckOK
    End Function
    ''' <summary>
    ''' Accepts one or more digits, optionally followed by a comma and one or more digits. "0",
    ''' "150" and "12,75" match; "12,", ",5", "12.75", "-3" and "1 000" do not. Callers convert dots
    ''' to commas first, so "12.75" typed by the user passes in practice.
    ''' </summary>
    Private Function CheckRegexDecimal(ByVal _str As String) As Boolean
        Dim reg As New Regex("^[0-9]\d*(\,\d+)?$")
        Return reg.IsMatch(_str)
    End Function
#End Region
#Region "Focntions"
    ''' <summary>
    ''' Hands the URL stored in the clicked Link's LinkData to Process.Start. A missing link, or
    ''' empty or missing data, does nothing.
    ''' </summary>
    Private Sub LienAnnonce_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LienAnnonce.LinkClicked
        If e.Link IsNot Nothing Then
            If e.Link.LinkData IsNot Nothing AndAlso e.Link.LinkData.ToString <> "" Then
                System.Diagnostics.Process.Start(e.Link.LinkData.ToString)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the error marks on both ElementHost controls when this selection changes.
    ''' </summary>
    Private Sub CboCategorieAnnonceWpf1_SelectionChange(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        ErrorProvider1.SetError(Me.ElementHost1, String.Empty)
        ErrorProvider1.SetError(Me.ElementHost2, String.Empty)
    End Sub

    ''' <summary>
    ''' Only the second host's mark is cleared here.
    ''' </summary>
    Private Sub CboSousCategorieAnnonceWpf1_SelectionChange(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        ErrorProvider1.SetError(Me.ElementHost2, String.Empty)
    End Sub

    ''' <summary>
    ''' France enables the department and postal code entry. For any other country, or none, the
    ''' department combo is disabled and the postal code emptied; emptying it, through the
    ''' TextChanged handler, disables and clears the city combo. The postal code box itself keeps
    ''' its enabled state.
    ''' </summary>
    Private Sub CboPays1_PaysSelected(sender As Object, e As EventArgs) Handles CboPays1.PaysSelected
        ErrorProvider1.SetError(Me.CboPays1, String.Empty)
        If Me.CboPays1.SelectedPays IsNot Nothing AndAlso Me.CboPays1.SelectedPays.IdPays = PaysEnum.France Then
            Me.CboDepartement1.Enabled = True
            Me.txtCodePostalLieuObjet.Enabled = True
        Else
            Me.txtCodePostalLieuObjet.Text = ""
            Me.CboDepartement1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Any edit clears the postal code and city marks. With five or more characters and the flag
    ''' down, the city combo is reloaded for that code and its first city picked; e.g. "1234"
    ''' disables and empties the combo, while "12345" fills it. ShowTabControlData raises the flag
    ''' so that no city is picked while it restores a saved one.
    ''' </summary>
    Private Sub txtCodePostalLieuObjet_TextChanged(sender As Object, e As EventArgs) Handles txtCodePostalLieuObjet.TextChanged
        ErrorProvider1.SetError(Me.txtCodePostalLieuObjet, String.Empty)
        ErrorProvider1.SetError(Me.CboVille1, String.Empty)
        ErrorProvider1.SetError(Me.txtVille, String.Empty)
        If Me.txtCodePostalLieuObjet.Text <> "" AndAlso Me.txtCodePostalLieuObjet.Text.Length > 4 AndAlso Me.bloqueFiredEventCboVille = False Then
            Me.CboVille1.Enabled = True
            Me.CboVille1.ClearVilles()
            ' ToUpper changes only codes that contain letters; digits stay as they are.
            Me.CboVille1.ShowVillesByCP(Me.txtCodePostalLieuObjet.Text.ToUpper())
            Me.CboVille1.SelectFirst()
        Else
            Me.CboVille1.Enabled = False
            Me.CboVille1.ClearVilles()
        End If
    End Sub

    ''' <summary>
    ''' On the first click the placeholder prompt is cleared and the text turns black; text the user
    ''' typed is left alone.
    ''' </summary>
    Private Sub txtVille_MouseClick(sender As Object, e As MouseEventArgs) Handles txtVille.MouseClick
        ErrorProvider1.SetError(Me.CboVille1, String.Empty)
        ErrorProvider1.SetError(Me.txtVille, String.Empty)
        If Me.txtVille.Text = "Renseignez ici votre ville si elle n'est pas dans la liste ou si Hors France..." Then
            Me.txtVille.Text = ""
            Me.txtVille.ForeColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' This handler and the three below only clear their own control's error mark as soon as the
    ''' user edits that control.
    ''' </summary>
    Private Sub txtTitreAnnonce_TextChanged(sender As Object, e As EventArgs) Handles txtTitreAnnonce.TextChanged
        ErrorProvider1.SetError(Me.txtTitreAnnonce, String.Empty)
    End Sub

    Private Sub txtPrixAnnonce_TextChanged(sender As Object, e As EventArgs) Handles txtPrixAnnonce.TextChanged
        ErrorProvider1.SetError(Me.txtPrixAnnonce, String.Empty)
    End Sub

    Private Sub txtPseudo_TextChanged(sender As Object, e As EventArgs) Handles txtPseudo.TextChanged
        ErrorProvider1.SetError(Me.txtPseudo, String.Empty)
    End Sub

    ''' <summary>
    ''' Selecting any department clears its mark; CheckDepartement decides validity again on the
    ''' next check.
    ''' </summary>
    Private Sub CboDepartement1_DepartementSelected(sender As Object, e As EventArgs) Handles CboDepartement1.DepartementSelected
        ErrorProvider1.SetError(Me.CboDepartement1, String.Empty)
    End Sub
#End Region

    ''' <summary>
    ''' Only builds the designer controls; the lists and defaults are filled later by performLoad.
    ''' </summary>
    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        ' Ajoutez une initalisation quelconque après l'appel InitializeComponent().
    End Sub

End Class
