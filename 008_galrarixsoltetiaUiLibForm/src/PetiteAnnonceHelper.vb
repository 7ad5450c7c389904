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

        Dim paPa As New PetiteAnnonce
        paPa.IdAnnonce = 0
        paPa.UrlAnnonce = ""
        paPa.TypeAnnonce = 0
        paPa.IdItemLoca = _tmpMaterielTP.IdItem
        paPa.Titre = _tmpMaterielTP.PetiteAnnonce.Titre

        If _tmpMaterielTP.DescriptifEnTextBrut <> "" Then
            If _tmpMaterielTP.DescriptifEnTextBrut.Length < 80 Then
                paPa.TexteCourt = _tmpMaterielTP.DescriptifEnTextBrut
            Else
                paPa.TexteCourt = _tmpMaterielTP.DescriptifEnTextBrut.Substring(0, 80) & "..."
            End If
            paPa.TexteLong = _tmpMaterielTP.DescriptifEnTextBrut
        Else
            paPa.TexteCourt = _tmpMaterielTP.Libelle
            paPa.TexteLong = _tmpMaterielTP.Libelle
        End If

        paPa.DateCreation = DateTime.Now
        paPa.DateModif = DateTime.Now
        paPa.Publier = True
        paPa.IdAnnonceur = 0
        paPa.IdUserRegisterLoca = _AppContext.CurrentUserRegister.IdUserRegister
        paPa.EstProfessionnel = Convert.ToBoolean(_AppContext.ClientUserLogiciel.TypeClient)
        paPa.Email = _AppContext.ClientUserLogiciel.Adresse.Email1
        paPa.Tel = _AppContext.ClientUserLogiciel.Adresse.Tel1
        paPa.Pseudo = _tmpMaterielTP.PetiteAnnonce.Pseudo
        paPa.IdCategorie = _tmpMaterielTP.PetiteAnnonce.IdCategorie
        paPa.IdSousCategorie = _tmpMaterielTP.PetiteAnnonce.IdSousCategorie
        paPa.PrixPrincipal = _tmpMaterielTP.PetiteAnnonce.PrixPrincipal
        paPa.DevisePrix = DeviseEnumTools.GetLibelleCourtSymbole(_AppContext.Devise)
        paPa.EntetePrix = ""
        paPa.Password = "XXXXZZZXXXX"

        paPa.IdPays = _tmpMaterielTP.PetiteAnnonce.IdPays
        paPa.IdDepartement = _tmpMaterielTP.PetiteAnnonce.IdDepartement
        paPa.NomDepartement = _tmpMaterielTP.PetiteAnnonce.NomDepartement
        paPa.CodePostal = _tmpMaterielTP.PetiteAnnonce.CodePostal
        paPa.IdVille = _tmpMaterielTP.PetiteAnnonce.IdVille
        paPa.NomVille = _tmpMaterielTP.PetiteAnnonce.NomVille

        paPa.Prix_Heure_BasseSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Heure_BasseSaison
        paPa.Prix_Heure_MoyenneSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Heure_MoyenneSaison
        paPa.Prix_Heure_HauteSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Heure_HauteSaison
        paPa.Prix_Jour_BasseSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Jour_BasseSaison
        paPa.Prix_Jour_MoyenneSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Jour_MoyenneSaison
        paPa.Prix_Jour_HauteSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Jour_HauteSaison
        paPa.Prix_Weekend_BasseSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Weekend_BasseSaison
        paPa.Prix_Weekend_MoyenneSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Weekend_MoyenneSaison
        paPa.Prix_Weekend_HauteSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Weekend_HauteSaison
        paPa.Prix_Semaine_BasseSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Semaine_BasseSaison
        paPa.Prix_Semaine_MoyenneSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Semaine_MoyenneSaison
        paPa.Prix_Semaine_HauteSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Semaine_HauteSaison
        paPa.Prix_Mois_BasseSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Mois_BasseSaison
        paPa.Prix_Mois_MoyenneSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Mois_MoyenneSaison
        paPa.Prix_Mois_HauteSaison = _tmpMaterielTP.PetiteAnnonce.Prix_Mois_HauteSaison
        paPa.CompteurVisite = 1
        Return paPa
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
