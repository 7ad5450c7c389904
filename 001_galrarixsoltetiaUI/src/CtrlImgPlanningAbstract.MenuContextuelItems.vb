' Handles the planning control's context-menu actions: opening a planned item for editing or
' read-only viewing, and starting a new rental from the selected days.
' ShowOrUpdateItemFromPlanning loads the item by id and, based on its group and the user's rights,
' hands it to a Modifier or Visualiser method for that group. Each of these builds the group's
' editing control, runs performLoad and then the Show method, and opens it in a modal container.
' Only the Modifier methods save, and only after a confirmed dialog; for Item2018 and MaterielTP
' they also bring the online classified ad and its images in line with PublierSurInternet before
' the final update. For those two groups a progress window with a 0 to 10 bar wraps the loading
' and saving, and is disposed in a Finally block.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Runtime.CompilerServices
Imports System.Xml.Serialization
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.UI.My.Resources
Imports galrarix.soltetia.UiLib
Imports galrarix.soltetia.UiLibForm
Partial Public Class CtrlImgPlanningAbstract
    Inherits UserControl
    Implements INotifyPropertyChanged

#Region "Function Private Helper"

    'Depuis le plannig ,on edite un item , et toutes ces variantes )
    Protected Sub ShowOrUpdateItemFromPlanning(ByVal _idItem As Integer)

        ' The group id of the base item decides which specialised record is loaded from its
        ' service. Every branch then applies the same rights order: edit if CanUpdateItem is
        ' granted, otherwise view if CanShowItem is granted, otherwise a refusal message.
        Dim tmpItem As Item = Me.svcItem.GetItemById(_idItem)

        Select Case tmpItem.IdItemGroup
            Case ItemGroupTypeEnum.MaterielTP

                Dim tmpMaterielTP As MaterielTP = Me.svcItemGrosMatTP.GetMaterielTPByIdItem(tmpItem.IdItem)
                ' CanUpdateItem is tested first, so a user holding both rights always gets the
                ' editable form. The refusal message names CanShowItem because that is the lesser
                ' right that would have been enough.
                If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanUpdateItem, Me.m_AppContext) Then
                    Me.ModifierMatTP_DepuisPlanning(tmpMaterielTP)
                ElseIf m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanShowItem, Me.m_AppContext) Then
                    Me.VisualiserMatTP_DepuisPlanning(tmpMaterielTP)
                Else
                    MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanShowItem))

                End If

            Case ItemGroupTypeEnum.Generic

                Dim tmpGenericItem As GenericItem = Me.svcGenericItem.GetGenericItemByIdItem(tmpItem.IdItem)
                If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanUpdateItem, Me.m_AppContext) Then
                    Me.ModifierGenericItem_DepuisPlanning(tmpGenericItem)
                ElseIf m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanShowItem, Me.m_AppContext) Then
                    Me.VisualiserGenericItem_DepuisPlanning(tmpGenericItem)
                Else
                    MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanShowItem))

                End If

            Case ItemGroupTypeEnum.BienImmobilier


                Dim tmpBienImmo As BienImmobilier = Me.svcBienImmobilier.GetBienImmobilierByIdItem(tmpItem.IdItem)

                If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanUpdateItem, Me.m_AppContext) Then
                    Me.ModifierBienImmo_DepuisPlanning(tmpBienImmo)
                ElseIf m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanShowItem, Me.m_AppContext) Then
                    Me.VisualiserBienImmo_DepuisPlanning(tmpBienImmo)
                Else
                    MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanShowItem))

                End If
            Case ItemGroupTypeEnum.Item2018

                Dim tmpItem2018 As Item2018 = Me.svcItem2018.GetItem2018ByIdItem(tmpItem.IdItem)

                If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanUpdateItem, Me.m_AppContext) Then
                    Me.ModifierItem2018_DepuisPlanning(tmpItem2018)
                ElseIf m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanShowItem, Me.m_AppContext) Then
                    Me.VisualiserItem2018_DepuisPlanning(tmpItem2018)
                Else
                    MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanShowItem))

                End If

            ' Any group not listed above only produces a plain message box, and nothing is opened.
            Case Else
                    MessageBox.Show("Type item non reconnue")
        End Select


    End Sub

    ''' <summary>
    ''' Opens an Item2018 for editing. If the dialog is confirmed, it saves the edited values,
    ''' replaces the accessory links, and creates, updates or removes the classified ad before
    ''' saving the item itself.
    ''' </summary>
    Protected Sub ModifierItem2018_DepuisPlanning(ByVal _tmpItem2018 As Item2018)


        ' The bar runs from 0 to 10, and the code moves it in steps of 2 to mark the loading and
        ' saving phases. The same window is shown again for the save phase.
        Dim frmProgress As New CtrlProgressBarSimple
        frmProgress.ProgressBar1.Value = 0
        frmProgress.ProgressBar1.Maximum = 10
        frmProgress.TitreProgressBar = "Chargement des données, veuillez patienter ..."
        frmProgress.Label1.Text = ""
        frmProgress.Label1.Visible = False
        frmProgress.AfficheUniquementBoutonFermer = True
        Dim frmContainer As New FrmContainer(frmProgress)
        frmContainer.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        frmContainer.StartPosition = FormStartPosition.CenterScreen
        ' The value is set to 2 before Show, so the window never appears empty.
        CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2

        frmContainer.Show()
        ' The Try starts right after Show, so the Finally disposes the progress window whatever
        ' fails later in loading, in the dialog or in saving.
        Try

        CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4

        Dim tmpCtrlItem2018 As New CtrlItem2018
        tmpCtrlItem2018.AppContext = Me.AppContext
        ' Set to False because an existing record is being opened here, not a duplicated one.
        tmpCtrlItem2018.EstCreationDupliquer = False
        tmpCtrlItem2018.CurrentItem2018 = _tmpItem2018


        CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
        ' The load runs before ShowItem2018. This load-then-show order is used for every item type
        ' in this file.
        tmpCtrlItem2018.PerformLoad()
        CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
        tmpCtrlItem2018.ShowItem2018()
        CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
        ' The progress window is hidden before the modal editor opens, so the two windows are
        ' never on screen together.
        frmContainer.Hide()
        Dim tmpForm As New WpfContainer(tmpCtrlItem2018, UtilisateurDroitEnum.CanUpdateItem, Me.m_AppContext, False)
        ' WpfContainer.ShowDialog returns a nullable Boolean. GetValueOrDefault turns Nothing into
        ' False, so a window closed without a result saves nothing.
        Dim rslt0 As Boolean? = tmpForm.ShowDialog

        If rslt0.GetValueOrDefault() Then

            CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2
            frmContainer.Show()
            ' After UpdateItem2018 the parameter is reassigned to the control's current object, so
            ' every later step works on the edited instance.
            tmpCtrlItem2018.UpdateItem2018()
            _tmpItem2018 = tmpCtrlItem2018.CurrentItem2018
            CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4
            ' Accessory links are replaced as a whole: each link recorded before the edit is
            ' deleted, then one link is inserted for each selected id. If the new list is empty,
            ' all old links are removed and none are added.
            If Not tmpCtrlItem2018.LstLienItemAccessoireCompatibleBeforUpdate Is Nothing Then
                For Each Lien As LienItemAccessoire In tmpCtrlItem2018.LstLienItemAccessoireCompatibleBeforUpdate

                    Me.svcLienItemAccessoire.DeleteLienItemAccessoire(Lien)
                Next
            End If


            If tmpCtrlItem2018.LstIdAccessoiresCompatibles IsNot Nothing Then

                If tmpCtrlItem2018.LstIdAccessoiresCompatibles.Count > 0 Then
                    For Each idAcc As Integer In tmpCtrlItem2018.LstIdAccessoiresCompatibles
                        Dim newlienItemAcc As LienItemAccessoire = New LienItemAccessoire
                        newlienItemAcc.IdAccessoire = idAcc
                        ' The link uses the id of the edited item, read after the reassignment
                        ' above.
                        newlienItemAcc.IdItem = _tmpItem2018.IdItem

                        Me.svcLienItemAccessoire.InsertLienItemAccessoire(newlienItemAcc)
                    Next
                End If
            End If

            CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 5
            ' idPaAnnonce stays 0 unless the item already has an ad with a positive IdAnnonce.
            ' That value decides between the update-or-delete path and the create path.
            Dim idPaAnnonce As Integer = 0

            If Not _tmpItem2018.PetiteAnnonce Is Nothing Then
                If _tmpItem2018.PetiteAnnonce.IdAnnonce > 0 Then
                    idPaAnnonce = _tmpItem2018.PetiteAnnonce.IdAnnonce

                End If
            End If

            CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
            ' Four cases are possible. Ad exists and publishing is on: update the ad. Ad exists
            ' and publishing is off: delete it and detach the images. No ad and publishing is on:
            ' create one. No ad and publishing is off: nothing happens.
            If idPaAnnonce > 0 Then
                If _tmpItem2018.PublierSurInternet = True Then
                    m_paHelper.UpdateAnnonceItem2018(_tmpItem2018.PetiteAnnonce, _tmpItem2018)

                Else
                    m_paHelper.DeleteAnnonce(_tmpItem2018.PetiteAnnonce)
                    ' Detaching means setting IdPetiteAnnonce to 0 on each stored image and saving
                    ' each image one at a time.
                    If _tmpItem2018.ListImageItem IsNot Nothing AndAlso _tmpItem2018.ListImageItem.Count > 0 Then
                        For Each ImgStored As ImageStored In _tmpItem2018.ListImageItem
                            ImgStored.IdPetiteAnnonce = 0
                            Me.svcImageStored.UpdateImageStored(ImgStored)
                        Next
                    End If

                    'remise de tous les ImageStored à idPa=0 ici car il false plus bas 

                End If

            Else
                If _tmpItem2018.PublierSurInternet Then
                    ' If no ad can be built, PublierSurInternet is reset to False, so the item
                    ' saved at the end does not claim to be published.
                    Dim newPa As PetiteAnnonce = m_paHelperWpf.CreateAnnonceItem2018(tmpCtrlItem2018, _tmpItem2018, Me.m_AppContext)

                    If Not newPa Is Nothing Then
                        ' AddAnnonce returns the new ad id. A result of 0 or less also clears
                        ' PublierSurInternet in the Else branch below.
                        idPaAnnonce = m_paHelper.AddAnnonce(newPa, _tmpItem2018)
                    Else
                        _tmpItem2018.PublierSurInternet = False
                        idPaAnnonce = 0
                    End If

                    If idPaAnnonce > 0 Then
                        ' Ad properties are built and inserted only once the ad has a positive id.
                        newPa.LstItemPropertyAnnonce = m_paHelper.CreateItemPropertyItem2018ForAnnonce(newPa, _tmpItem2018)
                        m_paHelper.InsertPropertyItemAnnonceList(newPa.LstItemPropertyAnnonce)

                        If _tmpItem2018.ListImageItem IsNot Nothing AndAlso _tmpItem2018.ListImageItem.Count > 0 Then
                            For Each ImgStored As ImageStored In _tmpItem2018.ListImageItem
                                ImgStored.IdPetiteAnnonce = idPaAnnonce
                                ImgStored.IdItem = _tmpItem2018.IdItem
                                ' Each image is linked to the new ad and to the item. Its owner is
                                ' the current registered user's id when that id is positive;
                                ' otherwise the owner falls back to 1.
                                If m_AppContext.CurrentUserRegister IsNot Nothing AndAlso m_AppContext.CurrentUserRegister.IdUserRegister > 0 Then
                                    ImgStored.IdUserRegister = m_AppContext.CurrentUserRegister.IdUserRegister
                                Else
                                    ImgStored.IdUserRegister = 1
                                End If
                                Me.svcImageStored.UpdateImageStored(ImgStored)
                            Next
                        End If
                    Else
                        _tmpItem2018.PublierSurInternet = False

                    End If

                End If
            End If
            CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
            ' The item is saved last, whichever ad path ran, so the PublierSurInternet corrections
            ' made above are stored with it.
            svcItem2018.UpdateItem2018(_tmpItem2018)
            CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
            frmContainer.Hide()
        End If
        Finally
            ' Disposing here covers both the confirmed and the cancelled dialog, as well as
            ' exceptions.
            frmContainer.Dispose()
        End Try


    End Sub
    ''' <summary>
    ''' Opens an Item2018 with the same progress window and the same load sequence as the edit path.
    ''' Nothing is written back or saved, whatever the dialog returns.
    ''' </summary>
    Protected Sub VisualiserItem2018_DepuisPlanning(ByVal _tmpItem2018 As Item2018)

        Dim frmProgress As New CtrlProgressBarSimple
        frmProgress.ProgressBar1.Value = 0
        frmProgress.ProgressBar1.Maximum = 10
        frmProgress.TitreProgressBar = "Chargement des données, veuillez patienter ..."
        frmProgress.Label1.Text = ""
        frmProgress.Label1.Visible = False
        frmProgress.AfficheUniquementBoutonFermer = True
        Dim frmContainer As New FrmContainer(frmProgress) With {.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog,
        .StartPosition = FormStartPosition.CenterScreen}
 
        CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2

        frmContainer.Show()
        Try

        CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4

        Dim tmpCtrlItem2018 As New CtrlItem2018
        tmpCtrlItem2018.AppContext = Me.AppContext
        tmpCtrlItem2018.EstCreationDupliquer = False
        tmpCtrlItem2018.CurrentItem2018 = _tmpItem2018

        CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
        tmpCtrlItem2018.PerformLoad()
        CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
        tmpCtrlItem2018.ShowItem2018()
        CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
        frmContainer.Hide()

        Dim tmpForm As  New  WpfContainer(tmpCtrlItem2018, UtilisateurDroitEnum.CanUpdateItem, Me.m_AppContext, False)
        Dim rslt0 As Boolean? = tmpForm.ShowDialog
        If rslt0.GetValueOrDefault() Then

        End If
        Finally
            frmContainer.Dispose()
        End Try


    End Sub

    ''' <summary>
    ''' Edits a MaterielTP. A Nothing record, or one with IdItem of 0 or less, is silently ignored.
    ''' The flow matches the Item2018 edit, minus the accessory links, using a WinForms container.
    ''' </summary>
    Protected Sub ModifierMatTP_DepuisPlanning(ByVal _tmpMaterielTP As MaterielTP)
        If Not _tmpMaterielTP Is Nothing AndAlso _tmpMaterielTP.IdItem > 0 Then

            Dim frmProgress As New CtrlProgressBarSimple
            frmProgress.ProgressBar1.Value = 0
            frmProgress.ProgressBar1.Maximum = 10
            frmProgress.TitreProgressBar = "Chargement des données, veuillez patienter ..."
            frmProgress.Label1.Text = ""
            frmProgress.Label1.Visible = False
            frmProgress.AfficheUniquementBoutonFermer = True
            Dim frmContainer As New FrmContainer(frmProgress)
            frmContainer.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
            frmContainer.StartPosition = FormStartPosition.CenterScreen
            CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2
            frmContainer.Show()
            Try
            CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4
            Dim frmMat As New CtrlMaterielTPBase()
            frmMat.AppContext = Me.AppContext
            frmMat.CurrentMaterielTP = _tmpMaterielTP
            CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
            frmMat.performLoad()
            CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
            frmMat.ShowMaterielTP()
            CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
            frmContainer.Hide()

            Dim tmpForm As  New  FrmContainer(frmMat, UtilisateurDroitEnum.CanUpdateItem, Me.m_AppContext, False)
            ' FrmContainer returns a DialogResult. Only OK (vbOK has the same value) leads to a
            ' save; Cancel or closing the window leaves the record untouched.
            Dim rslt0 As DialogResult = tmpForm.ShowDialog

            If rslt0 = vbOK Then
                CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2
                frmContainer.Show()
                frmMat.UpdateMaterielTP()
                _tmpMaterielTP = frmMat.CurrentMaterielTP
                CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4
                Dim idPaAnnonce As Integer = 0

                ' As for Item2018, a positive IdAnnonce on the existing ad selects update or
                ' delete; otherwise an ad may be created.
                If Not _tmpMaterielTP.PetiteAnnonce Is Nothing Then
                    If _tmpMaterielTP.PetiteAnnonce.IdAnnonce > 0 Then
                        idPaAnnonce = _tmpMaterielTP.PetiteAnnonce.IdAnnonce

                    End If
                End If

                CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
                If idPaAnnonce > 0 Then
                    If _tmpMaterielTP.PublierSurInternet = True Then
                        m_paHelper.UpdateAnnonceMatTP(_tmpMaterielTP.PetiteAnnonce, _tmpMaterielTP)

                    Else
                        m_paHelper.DeleteAnnonce(_tmpMaterielTP.PetiteAnnonce)
                        If _tmpMaterielTP.ListImageItem IsNot Nothing AndAlso _tmpMaterielTP.ListImageItem.Count > 0 Then
                            For Each ImgStored As ImageStored In _tmpMaterielTP.ListImageItem
                                ImgStored.IdPetiteAnnonce = 0
                                Me.svcImageStored.UpdateImageStored(ImgStored)
                            Next
                        End If

                        'remise de tous les ImageStored à idPa=0 ici car il false plus bas 

                    End If

                Else
                    If _tmpMaterielTP.PublierSurInternet Then
                        ' Here the ad is built by m_paHelper from the WinForms control, while the
                        ' Item2018 path uses m_paHelperWpf.
                        Dim newPa As PetiteAnnonce = m_paHelper.CreateAnnonceMatTP(frmMat, _tmpMaterielTP, Me.m_AppContext)

                        If Not newPa Is Nothing Then
                            idPaAnnonce = m_paHelper.AddAnnonce(newPa, _tmpMaterielTP)
                        Else
                            _tmpMaterielTP.PublierSurInternet = False
                            idPaAnnonce = 0
                        End If

                        If idPaAnnonce > 0 Then
                            newPa.LstItemPropertyAnnonce = m_paHelper.CreateItemPropertyMatTPForAnnonce(newPa, _tmpMaterielTP)
                            m_paHelper.InsertPropertyItemAnnonceList(newPa.LstItemPropertyAnnonce)

                            If _tmpMaterielTP.ListImageItem IsNot Nothing AndAlso _tmpMaterielTP.ListImageItem.Count > 0 Then
                                ' Images get the new ad id, the item id, and the current user as
                                ' owner, or 1 when no valid registered user is set.
                                For Each ImgStored As ImageStored In _tmpMaterielTP.ListImageItem
                                    ImgStored.IdPetiteAnnonce = idPaAnnonce
                                    ImgStored.IdItem = _tmpMaterielTP.IdItem
                                    If m_AppContext.CurrentUserRegister IsNot Nothing AndAlso m_AppContext.CurrentUserRegister.IdUserRegister > 0 Then
                                        ImgStored.IdUserRegister = m_AppContext.CurrentUserRegister.IdUserRegister
                                    Else
                                        ImgStored.IdUserRegister = 1
                                    End If
                                    Me.svcImageStored.UpdateImageStored(ImgStored)
                                Next
                            End If
                        Else
                            _tmpMaterielTP.PublierSurInternet = False

                        End If

                    End If

                End If
                CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
                ' Saved last, so any change to PublierSurInternet made by the ad step above is
                ' stored.
                Me.svcItemGrosMatTP.UpdateMaterielTP(_tmpMaterielTP)
                CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
                frmContainer.Hide()
            End If
            Finally
                frmContainer.Dispose()
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Shows a MaterielTP with the same guard and load steps as the edit path. The container
    ''' receives True as its last argument, where editing passes False.
    ''' </summary>
    Protected Sub VisualiserMatTP_DepuisPlanning(ByVal _tmpMat As MaterielTP)
        If Not _tmpMat Is Nothing AndAlso _tmpMat.IdItem > 0 Then

            Dim frmProgress As New CtrlProgressBarSimple
            frmProgress.ProgressBar1.Value = 0
            frmProgress.ProgressBar1.Maximum = 10
            frmProgress.TitreProgressBar = "Chargement des données, veuillez patienter ..."
            frmProgress.Label1.Text = ""
            frmProgress.Label1.Visible = False
            frmProgress.AfficheUniquementBoutonFermer = True
            Dim frmContainer As New FrmContainer(frmProgress) With {.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog,
        .StartPosition = FormStartPosition.CenterScreen}

            CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2
            frmContainer.Show()
            Try
            CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4
            Dim frmMat As New CtrlMaterielTPBase()
            frmMat.AppContext = Me.AppContext
            frmMat.CurrentMaterielTP = _tmpMat

            CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
            frmMat.performLoad()
            CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
            frmMat.ShowMaterielTP()
            CType(frmContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
            frmContainer.Hide()

            Dim tmpForm As  New  FrmContainer(frmMat, UtilisateurDroitEnum.CanUpdateItem, Me.m_AppContext, True)
            ' The dialog result is discarded, so nothing is saved from this view.
            tmpForm.ShowDialog()
            Finally
                frmContainer.Dispose()
            End Try
 

        End If
    End Sub

    ''' <summary>
    ''' Edits a real-estate record without a progress window and without any ad handling. On OK it
    ''' reads the edited object back from the control and saves it. An invalid record is ignored.
    ''' </summary>
    Private Sub ModifierBienImmo_DepuisPlanning(ByVal _tmpBienImmo As BienImmobilier)
        If Not _tmpBienImmo Is Nothing AndAlso _tmpBienImmo.IdItem > 0 Then


            Dim frmBien As New CtrlBienImmoBase
            frmBien.AppContext = Me.AppContext
            frmBien.CurrentBienImmo = _tmpBienImmo
            frmBien.performLoad()
            frmBien.ShowBienImmo()
            Dim tmpForm As  New  FrmContainer(frmBien, UtilisateurDroitEnum.CanUpdateItem, Me.m_AppContext, False)
            Dim rslt0 As DialogResult = tmpForm.ShowDialog
            If rslt0 = vbOK Then
                frmBien.UpdateBienImmo()
                _tmpBienImmo = frmBien.CurrentBienImmo

                Me.svcBienImmobilier.UpdateBienImmobilier(_tmpBienImmo)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Read-only counterpart: same guard and load steps, True as the container's last argument, and
    ''' no save.
    ''' </summary>
    Private Sub VisualiserBienImmo_DepuisPlanning(ByVal _tmpBienImmo As BienImmobilier)
        If Not _tmpBienImmo Is Nothing AndAlso _tmpBienImmo.IdItem > 0 Then
            Dim frmBien As New CtrlBienImmoBase
            frmBien.AppContext = Me.AppContext
            frmBien.CurrentBienImmo = _tmpBienImmo
            frmBien.performLoad()
            frmBien.ShowBienImmo()
            Dim tmpForm As  New  FrmContainer(frmBien, UtilisateurDroitEnum.CanUpdateItem, Me.m_AppContext, True)
            tmpForm.ShowDialog()


        End If
    End Sub

 
    ''' <summary>
    ''' Unlike the other groups, no Nothing or IdItem check is made before the generic item is
    ''' opened.
    ''' </summary>
    Private Sub VisualiserGenericItem_DepuisPlanning(ByVal tmpGenericItem As GenericItem)

        Dim frmGen As New CtrlGenericItem

        frmGen.AppContext = Me.AppContext

        ' The label settings from the application context are used only when their name is not
        ' empty. In that case the name also becomes the form title; otherwise the label is cleared
        ' and the title is left as it was.
        If m_AppContext.GenericItemLibelleParam IsNot Nothing AndAlso m_AppContext.GenericItemLibelleParam.NomGenericItem <> "" Then
            frmGen.CurrentGenericItemLibelle = m_AppContext.GenericItemLibelleParam
            frmGen.TitreForm = m_AppContext.GenericItemLibelleParam.NomGenericItem
        Else
            frmGen.CurrentGenericItemLibelle = Nothing
        End If



        frmGen.CurrentGenericItem = tmpGenericItem


        frmGen.PerformLoad()
        frmGen.ShowGenericItem()
        Dim tmpForm As  New  FrmContainer(frmGen, UtilisateurDroitEnum.CanUpdateItem, Me.m_AppContext, True)

        tmpForm.ShowDialog()


    End Sub

    ''' <summary>
    ''' Same label handling as the view method. On OK the edited item is read back from the control
    ''' and saved through the generic item service.
    ''' </summary>
    Public Sub ModifierGenericItem_DepuisPlanning(ByVal tmpGenericItem As GenericItem)

        Dim frmGen As New CtrlGenericItem
        frmGen.AppContext = Me.AppContext

        If m_AppContext.GenericItemLibelleParam IsNot Nothing AndAlso m_AppContext.GenericItemLibelleParam.NomGenericItem <> "" Then
            frmGen.CurrentGenericItemLibelle = m_AppContext.GenericItemLibelleParam
            frmGen.TitreForm = m_AppContext.GenericItemLibelleParam.NomGenericItem
        Else
            frmGen.CurrentGenericItemLibelle = Nothing
        End If

        frmGen.CurrentGenericItem = tmpGenericItem
        frmGen.PerformLoad()
        frmGen.ShowGenericItem()
        Dim tmpForm As  New  FrmContainer(frmGen, UtilisateurDroitEnum.CanUpdateItem, Me.m_AppContext, False)
        Dim rslt0 As DialogResult = tmpForm.ShowDialog
        If rslt0 = vbOK Then
            frmGen.updateGenericItem()
            tmpGenericItem = frmGen.CurrentGenericItem

            Me.svcGenericItem.UpdateGenericItem(tmpGenericItem)


        End If


    End Sub

    ''' <summary>
    ''' Hides the event tooltip anchored on PictureBoxCal1Vierge each time the context menu opens or
    ''' closes.
    ''' </summary>
    Protected Sub ContextMenuStrip1_VisibleChanged(sender As Object, e As EventArgs) Handles ContextMenuStrip1.VisibleChanged
        Me.ToolTipBarreEvt.Hide(Me.PictureBoxCal1Vierge)
    End Sub

    Private Sub AfficherInfosRapideToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AfficherInfosRapideToolStripMenuItem.Click
        Me.AfficheResumeEvtSelection()
    End Sub

    ''' <summary>
    ''' Creates a new rental, prefilled from the day cells where the add was requested, when the
    ''' user holds CanCreateEvt.
    ''' </summary>
    Protected Sub AjouterLocationToolStripMenu_Click(sender As Object, e As EventArgs) Handles AjouterLocationToolStripMenu.Click
        Me.ToolTipBarreEvt.Hide(Me.PictureBoxCal1Vierge)
        If Me.m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanCreateEvt, Me.m_AppContext) Then


            Dim newEvent As Location = New Location
            newEvent.IdEvenement = 0
            ' Default dates are set only when both the first and the last day cell are known.
            ' Otherwise the dates keep the new Location's defaults.
            If Me.m_PremierJourAddNewLoc IsNot Nothing AndAlso Me.m_DernierJourAddNewLoc IsNot Nothing Then
                'par defautn la date debut correspond a premier jour du bandeau dont on a clicker sur Add New,puis la date de fin correspond a la fin de la derniere
                ' periode,soit dernier jour + periode
                newEvent.DateDebut = m_PremierJourAddNewLoc.DateCase
                ' The end is the last cell's date plus one period, minus one second. For example,
                ' with 2 periods per day, 24 / 2 gives 12 hours, so a last cell at 00:00 on the
                ' 10th gives an end of 11:59:59 on the 10th.
                newEvent.DateFin = m_DernierJourAddNewLoc.DateCase.AddHours(24 / m_NbPeriodeInJour).AddSeconds(-1)

                ' A start equal to the end is widened by one full day, so the rental never has
                ' zero length.
                If newEvent.DateDebut = newEvent.DateFin Then
                    newEvent.DateFin = newEvent.DateFin.AddDays(1)
                End If
            End If
            newEvent.IdTypeEvenement = EvenementTypeEnum.Location
            If Not Me.m_PremierJourAddNewLoc Is Nothing Then
                ' The site and item ids come from the first day cell, so the rental is created on
                ' that row; without a cell, zeros are passed.
                AddOrUpdateLocation(newEvent, Me.m_PremierJourAddNewLoc.IdChantier, Me.m_PremierJourAddNewLoc.IdItem, 0)
            Else
                AddOrUpdateLocation(newEvent, 0, 0, 0)

            End If

        Else
            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanUpdateEvt))

        End If
    End Sub
#End Region


End Class
