Imports System.Text

''' <summary>
''' Publishes, updates and removes the small ad of an item (Item2018 or MaterielTP) on the web
''' database, with the item properties shown in the ad. The ad of an Item2018 is built by
''' UiLib.PetiteAnnonceHelperWpf, the one of a MaterielTP here.
''' </summary>
Public Class PetiteAnnonceHelper

    'ligne de www_tools_cloud qui tient les compteurs d'id
    Private Const m_IdLigneConfigToolsCloud As Integer = 1

    Private m_svcPetiteAnnonce As IServicePetiteAnnonce
    Private m_svcInstaller As IServiceInstaller
    Private m_helperAttribut As New ObjetAttributHelper

    Public Sub New()
        m_svcPetiteAnnonce = ServiceFactory.CreateServicePetiteAnnonce()
        m_svcInstaller = ServiceFactory.CreateServiceInstaller()
    End Sub

    ''' <summary>
    ''' Returns True when the user's profile misses something an ad needs, with the list of what
    ''' is missing in _sb.
    ''' </summary>
    Public Function VerifieUserOkPourPublierAnnonce(ByVal _sb As StringBuilder, ByVal _AppContext As ParametrageGeneral) As Boolean
        Dim errorDetected As Boolean = False
        If _AppContext.CurrentUserRegister Is Nothing OrElse _AppContext.CurrentUserRegister.IdUserRegister <= 0 Then
            _sb.AppendLine(" - Vous devez être inscrit")
            errorDetected = True
        End If
        If _AppContext.ClientUserLogiciel Is Nothing OrElse _AppContext.ClientUserLogiciel.Adresse Is Nothing Then
            _sb.AppendLine(" - Vos coordonnées ne sont pas renseignées")
            Return True
        End If
        If String.IsNullOrEmpty(_AppContext.ClientUserLogiciel.Adresse.Email1) Then
            _sb.AppendLine(" - Email")
            errorDetected = True
        End If
        If String.IsNullOrEmpty(_AppContext.ClientUserLogiciel.Adresse.Tel1) Then
            _sb.AppendLine(" - Téléphone")
            errorDetected = True
        End If
        Return errorDetected
    End Function

    ''' <summary>
    ''' Builds the ad of a MaterielTP from the ad data its editor filled, as PetiteAnnonceHelperWpf
    ''' does for an Item2018. Returns Nothing after showing the missing profile data, or when the
    ''' item has no ad data.
    ''' </summary>
    Public Function CreateAnnonceMatTP(ByVal _ctrl As CtrlMaterielTPBase, ByVal _tmpMaterielTP As MaterielTP, ByVal _AppContext As ParametrageGeneral) As PetiteAnnonce
        Dim sb As New StringBuilder
        If VerifieUserOkPourPublierAnnonce(sb, _AppContext) Then
            Dim strMessage As String = "Des informations sont manquantes dans votre profil pour pouvoir publier une petite annonce sur le site internet LocaPlanning"
            strMessage &= Environment.NewLine & Environment.NewLine & "Erreurs détectées : " & Environment.NewLine & Environment.NewLine & sb.ToString()
            MessageBox.Show(strMessage)
            Return Nothing
        End If

        If _tmpMaterielTP.PetiteAnnonce Is Nothing Then
            Return Nothing
        End If

        Dim annonce As New PetiteAnnonce
        annonce.IdAnnonce = 0
        annonce.UrlAnnonce = ""
        annonce.TypeAnnonce = PetiteAnnonceTypeEnum.Location
        annonce.IdItemLoca = _tmpMaterielTP.IdItem
        annonce.Titre = _tmpMaterielTP.PetiteAnnonce.Titre

        If _tmpMaterielTP.DescriptifEnTextBrut <> "" Then
            If _tmpMaterielTP.DescriptifEnTextBrut.Length < 80 Then
                annonce.TexteCourt = _tmpMaterielTP.DescriptifEnTextBrut
            Else
                annonce.TexteCourt = _tmpMaterielTP.DescriptifEnTextBrut.Substring(0, 80) & "..."
            End If
            annonce.TexteLong = _tmpMaterielTP.DescriptifEnTextBrut
        Else
            annonce.TexteCourt = _tmpMaterielTP.Libelle
            annonce.TexteLong = _tmpMaterielTP.Libelle
        End If

        annonce.DateCreation = DateTime.Now
        annonce.DateModif = DateTime.Now
        annonce.Publier = True
        annonce.IdAnnonceur = 0
        annonce.IdUserRegisterLoca = _AppContext.CurrentUserRegister.IdUserRegister
        annonce.EstProfessionnel = Convert.ToBoolean(_AppContext.ClientUserLogiciel.TypeClient)
        annonce.Email = _AppContext.ClientUserLogiciel.Adresse.Email1
        annonce.Tel = _AppContext.ClientUserLogiciel.Adresse.Tel1
        annonce.Pseudo = _tmpMaterielTP.PetiteAnnonce.Pseudo
        annonce.IdCategorie = _tmpMaterielTP.PetiteAnnonce.IdCategorie
        annonce.IdSousCategorie = _tmpMaterielTP.PetiteAnnonce.IdSousCategorie
        annonce.PrixPrincipal = _tmpMaterielTP.PetiteAnnonce.PrixPrincipal
        annonce.DevisePrix = DeviseEnumTools.GetLibelleCourtSymbole(_AppContext.Devise)
        annonce.EntetePrix = ""
        annonce.Password = "XXXXZZZXXXX"

        annonce.IdPays = _tmpMaterielTP.PetiteAnnonce.IdPays
        annonce.IdDepartement = _tmpMaterielTP.PetiteAnnonce.IdDepartement
        annonce.NomDepartement = _tmpMaterielTP.PetiteAnnonce.NomDepartement
        annonce.CodePostal = _tmpMaterielTP.PetiteAnnonce.CodePostal
        annonce.IdVille = _tmpMaterielTP.PetiteAnnonce.IdVille
        annonce.NomVille = _tmpMaterielTP.PetiteAnnonce.NomVille

        annonce.Prix_Heure_BasseSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Heure_BasseSaison
        annonce.Prix_Heure_MoyenneSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Heure_MoyenneSaison
        annonce.Prix_Heure_HauteSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Heure_HauteSaison
        annonce.Prix_Jour_BasseSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Jour_BasseSaison
        annonce.Prix_Jour_MoyenneSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Jour_MoyenneSaison
        annonce.Prix_Jour_HauteSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Jour_HauteSaison
        annonce.Prix_Weekend_BasseSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Weekend_BasseSaison
        annonce.Prix_Weekend_MoyenneSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Weekend_MoyenneSaison
        annonce.Prix_Weekend_HauteSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Weekend_HauteSaison
        annonce.Prix_Semaine_BasseSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Semaine_BasseSaison
        annonce.Prix_Semaine_MoyenneSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Semaine_MoyenneSaison
        annonce.Prix_Semaine_HauteSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Semaine_HauteSaison
        annonce.Prix_Mois_BasseSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Mois_BasseSaison
        annonce.Prix_Mois_MoyenneSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Mois_MoyenneSaison
        annonce.Prix_Mois_HauteSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Mois_HauteSaison
        annonce.CompteurVisite = 1
        Return annonce
    End Function

    ''' <summary>
    ''' Inserts the ad under an id reserved on the web database's counter and hangs it on the
    ''' item. Returns that id, or 0 when the insert fails.
    ''' </summary>
    Public Function AddAnnonce(ByVal _pa As PetiteAnnonce, ByVal _item As Item) As Integer
        Try
            _pa.IdAnnonce = ReserveAndGetIdForAnnonce()
            _pa.IdItemLoca = _item.IdItem
            m_svcPetiteAnnonce.InsertPetiteAnnonce(_pa)
            _item.PetiteAnnonce = _pa
            Return _pa.IdAnnonce
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Sub UpdateAnnonceItem2018(ByVal _pa As PetiteAnnonce, ByVal _tmpItem2018 As Item2018)
        _pa.DateModif = DateTime.Now
        m_svcPetiteAnnonce.UpdatePetiteAnnonce(_pa)
        m_svcPetiteAnnonce.DeleteItemPropertyByIdAnnonce(_pa.IdAnnonce)
        _pa.LstItemPropertyAnnonce = CreateItemPropertyItem2018ForAnnonce(_pa, _tmpItem2018)
        InsertPropertyItemAnnonceList(_pa.LstItemPropertyAnnonce)
    End Sub

    Public Sub UpdateAnnonceMatTP(ByVal _pa As PetiteAnnonce, ByVal _tmpMaterielTP As MaterielTP)
        _pa.DateModif = DateTime.Now
        m_svcPetiteAnnonce.UpdatePetiteAnnonce(_pa)
        m_svcPetiteAnnonce.DeleteItemPropertyByIdAnnonce(_pa.IdAnnonce)
        _pa.LstItemPropertyAnnonce = CreateItemPropertyMatTPForAnnonce(_pa, _tmpMaterielTP)
        InsertPropertyItemAnnonceList(_pa.LstItemPropertyAnnonce)
    End Sub

    ''' <summary>
    ''' Removes the ad and its properties. The item's images are detached by the caller.
    ''' </summary>
    Public Sub DeleteAnnonce(ByVal _pa As PetiteAnnonce)
        m_svcPetiteAnnonce.DeleteItemPropertyByIdAnnonce(_pa.IdAnnonce)
        m_svcPetiteAnnonce.DeletePetiteAnnonce(_pa)
    End Sub

    ''' <summary>
    ''' The item's attributes marked for the web ad, in their order.
    ''' </summary>
    Public Function CreateItemPropertyItem2018ForAnnonce(ByVal _pa As PetiteAnnonce, ByVal _tmpItem2018 As Item2018) As ItemPropertyAnnonceList
        Return CreateItemPropertyForAnnonce(_pa, _tmpItem2018, _tmpItem2018.LstObjetAttributs)
    End Function

    ''' <summary>
    ''' The equipment's characteristics marked for the web ad, as ObjetAttributHelper lists them.
    ''' </summary>
    Public Function CreateItemPropertyMatTPForAnnonce(ByVal _pa As PetiteAnnonce, ByVal _tmpMaterielTP As MaterielTP) As ItemPropertyAnnonceList
        Return CreateItemPropertyForAnnonce(_pa, _tmpMaterielTP, m_helperAttribut.CreateListObjetAttributForMatTP(_tmpMaterielTP))
    End Function

    Public Sub InsertPropertyItemAnnonceList(ByVal _lstProperty As ItemPropertyAnnonceList)
        m_svcPetiteAnnonce.InsertItemPropertyList(_lstProperty)
    End Sub

    Private Function CreateItemPropertyForAnnonce(ByVal _pa As PetiteAnnonce, ByVal _item As Item, ByVal _lstAttributs As ObjetAttributList) As ItemPropertyAnnonceList
        Dim lstProperty As New ItemPropertyAnnonceList
        If _lstAttributs IsNot Nothing Then
            Dim ordre As Short = 0
            For Each attr As ObjetAttribut In _lstAttributs
                If attr.ShowInAnnonceInternet Then
                    ordre += 1S
                    Dim p As New ItemPropertyAnnonce
                    p.IdAnnonce = _pa.IdAnnonce
                    p.IdItem = _item.IdItem
                    p.IdUserRegister = _pa.IdUserRegisterLoca
                    p.PropertyName = attr.Libelle
                    p.PropertyValue = attr.Valeur
                    p.OrdreAffichage = ordre
                    lstProperty.Add(p)
                End If
            Next
        End If
        Return lstProperty
    End Function

    ''' <summary>
    ''' Takes the next ad id from the counter the web database keeps in www_tools_cloud.
    ''' </summary>
    Private Function ReserveAndGetIdForAnnonce() As Integer
        Dim tc As ToolsCloud = m_svcInstaller.GetToolsCloudByIdLigneConfig(m_IdLigneConfigToolsCloud)
        tc.CompteurPetiteAnnonce += 1
        m_svcInstaller.UpdateToolsCloud(tc)
        Return tc.CompteurPetiteAnnonce
    End Function

End Class
