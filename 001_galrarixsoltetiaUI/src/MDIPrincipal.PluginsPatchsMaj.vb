Option Strict On
Option Explicit On
Imports System.IO
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Environment

Imports System.Data.SqlClient
Imports galrarix.soltetia.UiLibForm
Imports galrarix.soltetia.UiLib


Partial Public Class MDIPrincipal
   Inherits System.Windows.Forms.Form


#Region "MAJ LOGICIEL"

   ''' <summary>
   ''' Created anew by each Download_Maj_LogicielAsync call and read by the download progress and
   ''' completion callbacks, which check it for Nothing before use.
   ''' </summary>
   Private CtrlProgressBarBgw_MajLogiciel As CtrlProgressBarBgw
#End Region

#Region " PERSOPLUGIN event "


   ''' <summary>
   ''' The signature a handler needs to receive a PersoPluginsEventArgs.
   ''' </summary>
   Public Delegate Sub MyDelegatePersoPluginsEventHandler(ByVal sender As Object, ByVal e As PersoPluginsEventArgs)


   ''' <summary>
   ''' Event data that carries the object a plugin event concerns, together with the mouse arguments
   ''' of the click.
   ''' </summary>
   Public Class PersoPluginsEventArgs
      Inherits System.EventArgs

      'identify which objet was clicked --> good practice :-)
      Protected MyCurrentObjet As Object = Nothing

      Protected MyMouseEventArgs As MouseEventArgs

      ''' <summary>
      ''' Both values are stored as given, without checks, so either property can return Nothing.
      ''' </summary>
      Public Sub New(ByVal _obj As Object, ByVal _e As MouseEventArgs)
         Me.MyCurrentObjet = _obj
         Me.MyMouseEventArgs = _e
      End Sub

      Public ReadOnly Property CurrentObject() As Object
         Get
            Return Me.MyCurrentObjet
         End Get
      End Property

      Public ReadOnly Property CurrentMouseEventArgs() As MouseEventArgs
         Get
            Return Me.MyMouseEventArgs
         End Get
      End Property
   End Class

   ''' <summary>
   ''' Lists the plugins found in the local Plugins folder (each with its Config.xml) under the
   ''' Plugins menu, which is shown only when at least one is found.
   ''' </summary>
   Private Sub GerePluginsMenu()
      ' Any exception is shown in a message box. Items added before the failure stay in the menu,
      ' but the menu stays hidden because Visible is set only after the loop.
      Try
         Dim lstPlugins As List(Of PluginConfig) = New PluginHelper().GetListPlugin()
         ' A null or empty list leaves the Plugins menu hidden.
         If lstPlugins IsNot Nothing AndAlso lstPlugins.Count > 0 Then
            For Each _plugin As PluginConfig In lstPlugins
               ' The menu text falls back to the plugin Name when MenuTexte is null or empty. The
               ' DynamicPluginMenu field is overwritten on each pass, so after the loop it holds
               ' only the last item.
               Me.DynamicPluginMenu = New ToolStripMenuItem(If(String.IsNullOrEmpty(_plugin.MenuTexte), _plugin.Name, _plugin.MenuTexte))
               ' DynamicPluginMenu_Click reads the PluginConfig back from Tag, so every item stays
               ' tied to its own plugin.
               Me.DynamicPluginMenu.Tag = _plugin
               AddHandler Me.DynamicPluginMenu.Click, AddressOf Me.DynamicPluginMenu_Click
               Me.PluginsToolStripMenuItem.DropDownItems.Add(Me.DynamicPluginMenu)
            Next
            Me.PluginsToolStripMenuItem.Visible = True
         End If
      Catch ex As Exception
         MessageBox.Show(ex.Message)
      End Try
   End Sub

   ''' <summary>
   ''' Opens the plugin whose menu item was clicked in a plugin container.
   ''' </summary>
   Private Sub DynamicPluginMenu_Click(ByVal sender As Object, ByVal e As EventArgs)
      ' TryCast returns Nothing for any Tag that is not a PluginConfig, and the method then does
      ' nothing.
      Dim _plugin As PluginConfig = TryCast(CType(sender, ToolStripMenuItem).Tag, PluginConfig)
      If _plugin Is Nothing Then Return
      Dim ctrlPlugin As New CtrlContainerPlugin
      Dim lblPlugin As New Label
      lblPlugin.Dock = DockStyle.Fill
      ' Shows the plugin name and version on one line, then a blank line, then the description.
      ' For example, Name "Export" and Version "1.2" give "Export 1.2" as the first line.
      lblPlugin.Text = _plugin.Name & " " & _plugin.Version & Environment.NewLine & Environment.NewLine & _plugin.Description
      ctrlPlugin.PanelContainer.Controls.Add(lblPlugin)
      ctrlPlugin.Dock = DockStyle.Fill
      Dim frm As New FrmContainer(ctrlPlugin)
      frm.Text = CType(sender, ToolStripMenuItem).Text
      ' Show is non-modal, so each click opens another window, titled with the clicked item's
      ' text.
      frm.Show()
   End Sub

#End Region


#Region " Mode de vue calandriers (pour le parametrage "
#End Region

#Region " Vps Config  "
#End Region

#Region " Service installer  "
#End Region

#Region "CtrlProgressBarBgw"
#End Region

   ''' <summary>
   ''' Reports fixed progress steps: 50 on entry, 60 once the attributes are built, 70 after the
   ''' update, and always 100 at the end, even for an empty list or after an error.
   ''' </summary>
   Private Sub PatchConvertAllBienImmoToItem2018(lstItImmo As BienImmobilierList, sender As Object, e As DoWorkEventArgs)
      Me.CtrlProgressBarBgw1.ActualiseProgress(50, 100)
      ' The conversion runs only for a non-null, non-empty list. Otherwise only the 50 and 100
      ' steps are reported.
      Try
         'patch
         If Not lstItImmo Is Nothing AndAlso lstItImmo.Count > 0 Then
            Dim lstObjAttr As New ObjetAttributList
            Dim objHelper As New ObjetAttributHelper
            Dim lstObjAttrTmp As ObjetAttributList = Nothing
            Dim i As Integer = 0

            For Each objItimmo As BienImmobilier In lstItImmo
               ' Builds the attributes of each property separately, and a null or empty result
               ' adds nothing.
               lstObjAttrTmp = objHelper.CreateListObjetAttributForBienImmo(objItimmo)
               If Not lstObjAttrTmp Is Nothing AndAlso lstObjAttrTmp.Count > 0 Then
                  lstObjAttr.AddRange(lstObjAttrTmp)
               End If
               i += 1

            Next
            Me.CtrlProgressBarBgw1.ActualiseProgress(60, 100)

            If lstObjAttr.Count > 0 Then
               ' Inserts all collected attributes in a single call, after every property has been
               ' processed.
               m_svcObjetAttribut.InsertListObjetAttributItem(lstObjAttr)

            End If

            'MAJ it vers it2018
            Dim strReq As String = "UPDATE `item` SET `ID_GROUP` = " & CType(ItemGroupTypeEnum.Item2018, Short) & " WHERE `ID_GROUP` = " & CType(ItemGroupTypeEnum.MaterielTP, Short) & "; "
            ' The group update runs whenever the list is non-empty, even if no attribute was
            ' built. It moves every MaterielTP item to Item2018, not only the items in the list.
            m_svcInstaller.ExectureRequeteSimple(strReq)
            Me.CtrlProgressBarBgw1.ActualiseProgress(70, 100)

         End If

      Catch ex As Exception
         MessageBox.Show("Erreur lors de la conversion itMat > it2018 : " & ex.Message)
      End Try
      Me.CtrlProgressBarBgw1.ActualiseProgress(100, 100)
   End Sub


#Region "Maj patch Api"

   ''' <summary>
   ''' Corrective patches run at each start, once the application context is loaded: the API user
   ''' of the registered user (kept on the master server, so only when a master host answers), the
   ''' missing item_2018 and tarif_base_item rows, and the VAT accounting codes.
   ''' </summary>
   Private Sub AppliquePatchCorrectif()
      ' The API-user patch needs a master host that answers. The other two patches run on every
      ' call.
      If Me.m_AuMoinsUnMasterHostAccessible Then
         Me.PatchUserAPI()
      End If
      Me.Patch_Repare_TarifAndDetailManquant_ForIt2018()
      ' PatchTvaCodeComptable has no error handling of its own, so its exceptions leave this
      ' method.
      Me.PatchTvaCodeComptable()
   End Sub


   ''' <summary>
   ''' 14-09-16
   ''' patch ajout idUserApi pour info historique et planning
   ''' </summary>
   ''' <remarks></remarks>
   Private Sub PatchUserAPI()
      Dim lstUser As UtilisateurList = Me.m_svcUtilisateur.GetUtilisateurList(True)
      Dim lstUserApi As New UtilisateurList
      If Not Me.m_AppContext Is Nothing AndAlso Not Me.m_AppContext.CurrentUserRegister Is Nothing _
         AndAlso Me.m_AppContext.CurrentUserRegister.IdUserRegister > 1 Then
         If Not lstUser Is Nothing AndAlso lstUser.Count > 0 Then
            For Each Util As Utilisateur In lstUser
               ' Only users bound to the current register are kept. Their count decides whether
               ' CreateUserApiForUserRegister runs below.
               If Util.IdUserRegister = Me.m_AppContext.CurrentUserRegister.IdUserRegister Then
                  Dim IdConfigTemp As Integer = Util.IdVpsConfig
                  ' Fills a missing VPS configuration from m_VPSConfigNewUser. For example, 0 with
                  ' a new-user config of 7 becomes 7. An existing value such as 3 is kept.
                  If Util.IdVpsConfig = 0 AndAlso Not Me.m_VPSConfigNewUser Is Nothing AndAlso Me.m_VPSConfigNewUser.IdVpsConfig > 0 Then
                     Util.IdVpsConfig = Me.m_VPSConfigNewUser.IdVpsConfig
                  End If
                  ' Writes to the database only when the VPS id actually changed. A user whose VPS
                  ' id stays the same is not updated.
                  If Util.IdVpsConfig <> IdConfigTemp Then
                     Me.m_svcUtilisateur.UpdateUtilisateur(Util, True)
                  End If
                  lstUserApi.Add(Util)
               End If
            Next
         End If
         If lstUserApi.Count = 0 Then

            ' Runs only when no user matched the register id, so repeated starts do not create
            ' duplicates once one exists.
            CreateUserApiForUserRegister()
         End If
      End If

   End Sub
   Private Sub CreateUserApiForUserRegister()
      If Not Me.m_AppContext Is Nothing AndAlso Not Me.m_AppContext.CurrentUserRegister Is Nothing _
         AndAlso Me.m_AppContext.CurrentUserRegister.IdUserRegister > 1 Then
         Dim UserApi As New Utilisateur
         UserApi.IdUserRegister = Me.m_AppContext.CurrentUserRegister.IdUserRegister
         UserApi.Email = Me.m_AppContext.CurrentUserRegister.Email1

         UserApi.CleApi = Me.m_AppContext.CurrentUserRegister.CleApi
         UserApi.PasswordApi = Me.m_AppContext.CurrentUserRegister.PasswordApi
         UserApi.Login = Me.m_AppContext.CurrentUserRegister.Login
         UserApi.Password = Me.m_AppContext.CurrentUserRegister.Password
         UserApi.Nom = Me.m_AppContext.CurrentUserRegister.Nom
         UserApi.Prenom = Me.m_AppContext.CurrentUserRegister.Prenom
         ' The new user is given no IdUserLogiciel, only the register's identity and credentials.
         UserApi.IdUserLogiciel = 0
         If Not Me.m_VPSConfigNewUser Is Nothing AndAlso Me.m_VPSConfigNewUser.IdVpsConfig > 0 Then
            UserApi.IdVpsConfig = Me.m_VPSConfigNewUser.IdVpsConfig
         Else
            UserApi.IdVpsConfig = 0
         End If

         ' The id returned by the insert is stored in IdUserApi on the new object.
         UserApi.IdUserApi = Me.m_svcUtilisateur.InsertUtilisateur(UserApi, True)
      End If
   End Sub
#End Region
   Private Sub Patch_Repare_TarifAndDetailManquant_ForIt2018()
      ' Both inserts share one Try, so if the first one fails the second one is skipped.
      Try
         Dim strRequete As String = ""
         ' Adds a bare item_2018 row for each item that has none. On a second run nothing is
         ' inserted, so the patch can run at every start.
         strRequete = "INSERT INTO item_2018 (ID_ITEM) " & _
                          " SELECT ID_ITEM FROM item WHERE item.ID_ITEM NOT IN (SELECT ID_ITEM FROM item_2018);"
         Me.m_svcInstaller.ExectureRequeteSimple(strRequete)

         ' Does the same for tarif_base_item, giving each item a base-tariff row.
         strRequete = "INSERT INTO tarif_base_item (ID_ITEM) " & _
                       " SELECT ID_ITEM FROM item WHERE item.ID_ITEM NOT IN (SELECT ID_ITEM FROM tarif_base_item);"
         Me.m_svcInstaller.ExectureRequeteSimple(strRequete)
      Catch ex As Exception
         MessageBox.Show("Erreur requete patch it2018 tarif + details. Merci de contacter l'aasitance pour résoudre ce problème")

      End Try
   End Sub
   Private Sub PatchTvaCodeComptable()

      Dim svcFacture As IServiceFacture2018 = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceFacture2018
      Dim lstTva As TauxTVAList = svcFacture.GetTauxTVAList()
      If Not lstTva Is Nothing AndAlso lstTva.Count > 0 Then
         For Each tva As TauxTVA In lstTva
            ' Only rates with an account id of 0 or below are changed. Rates that already have an
            ' account are left as they are, so re-running changes nothing.
            If tva.IdCompteComptable <= 0 Then
               tva.IdCompteComptable = CompteComptableEnum.Tva_collectee
               tva.CodeComptable = "44571000"
               ' Each changed rate is saved separately.
               svcFacture.UpdateTauxTva(tva)
            End If
         Next
      End If


   End Sub
   Private Function CheckIfFileMajAccessible(ByVal _urlFile As String) As Boolean

      Dim ReponseOK As Boolean = False

      ' A null or empty URL returns False without sending any request.
      If Not _urlFile Is Nothing AndAlso _urlFile <> "" Then

         Dim request As System.Net.WebRequest

         request = System.Net.WebRequest.Create(_urlFile)
         ' 60 × 1000 ms gives a 60-second timeout.
         request.Timeout = 60 * 1000
         ' HEAD asks only for headers, so the check confirms the file is reachable without
         ' downloading it.
         request.Method = "HEAD"
         Try
            ' Any failure, such as a timeout, an HTTP error or a missing host, raises an exception
            ' here and leaves ReponseOK False.
            request.GetResponse().Close()
            If (Not request Is Nothing) Then
               ReponseOK = True
            End If
         Catch ex As Exception
            'Caught if not accesible or exist or there is any connection problem
         End Try

      End If

      Return ReponseOK


   End Function


#Region "MAJ Logiciel avec telechargement setup sur site"

   ''' <summary>
   ''' Télécharge le setup de la mise à jour du logiciel stocké sur le site.
   ''' </summary>
   ''' <param name="_ParamVersionLogicielInMasterBdd"></param>
   ''' <remarks></remarks>
   Private Sub Download_Maj_LogicielAsync(ByVal _ParamVersionLogicielInMasterBdd As VersionLogiciel)

      Me.CtrlProgressBarBgw_MajLogiciel = New CtrlProgressBarBgw
      Me.CtrlProgressBarBgw_MajLogiciel.TitreForm = "Téléchargement mise à jour ..."
      Me.CtrlProgressBarBgw_MajLogiciel.MinVal = 0
      Me.CtrlProgressBarBgw_MajLogiciel.Maxval = 100
      Me.CtrlProgressBarBgw_MajLogiciel.CurrentVal = 0

      AddHandler Me.CtrlProgressBarBgw_MajLogiciel.BgwDoWork, AddressOf Me.BgwDoWorkDownloadLogiciel
      AddHandler Me.CtrlProgressBarBgw_MajLogiciel.BgwWorkerCompleted, AddressOf Me.BgwWorkerCompletedDownloadLogiciel

      ' The progress control is hosted in a frame centred on the screen.
      Dim f As Windows.Forms.Form = New FrmContainer(Me.CtrlProgressBarBgw_MajLogiciel)
      f.StartPosition = FormStartPosition.CenterScreen

      ' The worker is started before the dialog opens. ShowDialog returns only once
      ' BgwWorkerCompletedDownloadLogiciel closes this form.
      Me.CtrlProgressBarBgw_MajLogiciel.StartTraitement(_ParamVersionLogicielInMasterBdd)
      f.ShowDialog()

      ' The handlers are detached once the dialog has closed, because a later call builds a new
      ' control and attaches its own handlers.
      RemoveHandler Me.CtrlProgressBarBgw_MajLogiciel.BgwDoWork, AddressOf Me.BgwDoWorkDownloadLogiciel
      RemoveHandler Me.CtrlProgressBarBgw_MajLogiciel.BgwWorkerCompleted, AddressOf Me.BgwWorkerCompletedDownloadLogiciel
   End Sub

   Private Sub BgwDoWorkDownloadLogiciel(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
      Try

         ' StartTraitement passes the version as the worker argument. Any other argument type ends
         ' the work at once.
         If TypeOf e.Argument Is VersionLogiciel Then
            Me.CtrlProgressBarBgw_MajLogiciel.ActualiseProgress(2, 100)
            Dim param As VersionLogiciel = CType(e.Argument, VersionLogiciel)
            If Not param Is Nothing AndAlso (Not param.UrlDownload Is Nothing) AndAlso (param.UrlDownload.Trim <> "") Then

               ' The setup goes under the per-user LocalApplicationData\LocaPlanning_v5 folder.
               Dim pathnametoCreate As String = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),
                                                                             "LocaPlanning_v5\")
               ' Keeps the URL's file name. For example, ".../setup_5.exe" is saved as
               ' ...\LocaPlanning_v5\setup_5.exe.
               Dim outputfile As String = System.IO.Path.Combine(New String() {pathnametoCreate & System.IO.Path.GetFileName(param.UrlDownload)})
               m_TmpLocalPathWhereMAJLogicielIsDownloaded = outputfile
               m_Webclient = New WebClientWithTimeout
               ' 600000 ms gives a ten-minute timeout.
               m_Webclient.Timeout = 600000


               ' These callbacks report progress to the bar and signal completion through
               ' m_DownlodedFinish.
               AddHandler m_Webclient.DownloadProgressChanged, New Net.DownloadProgressChangedEventHandler(AddressOf MajLogiciel_DownloadProgressChanged)
               AddHandler m_Webclient.DownloadFileCompleted, New System.ComponentModel.AsyncCompletedEventHandler(AddressOf MajLogiciel_DownloadFileCompleted)

               m_Webclient.DownloadFileAsync(New Uri(param.UrlDownload), outputfile)

               ' Polls once per second until MajLogiciel_DownloadFileCompleted sets the flag, so
               ' the worker does not finish before the file does.
               While Not Me.m_DownlodedFinish
                  System.Threading.Thread.Sleep(1000)
               End While

               ' Delegates to the same method on the same instance compare equal, so these new
               ' delegates detach the handlers added above.
               RemoveHandler m_Webclient.DownloadProgressChanged, New Net.DownloadProgressChangedEventHandler(AddressOf MajLogiciel_DownloadProgressChanged)
               RemoveHandler m_Webclient.DownloadFileCompleted, New System.ComponentModel.AsyncCompletedEventHandler(AddressOf MajLogiciel_DownloadFileCompleted)

            End If
         End If
      Catch ex As Exception
         ' Any exception marks the work as cancelled.
         e.Cancel = True
      End Try

   End Sub

   Private Sub MajLogiciel_DownloadProgressChanged(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs)
      If Not Me.CtrlProgressBarBgw_MajLogiciel Is Nothing Then
         ' The WebClient's percentage maps directly onto the 0–100 bar and replaces the initial 2.
         Me.CtrlProgressBarBgw_MajLogiciel.ActualiseProgress(e.ProgressPercentage, 100)
      End If
   End Sub

   Private Sub MajLogiciel_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

      If Not Me.CtrlProgressBarBgw_MajLogiciel Is Nothing Then
         Me.CtrlProgressBarBgw_MajLogiciel.ActualiseProgress(100, 100)
      End If
      ' Téléchargement en erreur ou annulé : le fichier absent ou partiel n'est pas donné au programme de mise à jour
      If e.Error IsNot Nothing OrElse e.Cancelled Then
         Me.m_TmpLocalPathWhereMAJLogicielIsDownloaded = ""
      End If
      ' Setting this flag releases the polling loop in BgwDoWorkDownloadLogiciel.
      Me.m_DownlodedFinish = True
   End Sub

   Private Sub BgwWorkerCompletedDownloadLogiciel(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
      If Not Me.CtrlProgressBarBgw_MajLogiciel Is Nothing Then
         ' Closing the hosting form ends the ShowDialog call in Download_Maj_LogicielAsync.
         Me.CtrlProgressBarBgw_MajLogiciel.ParentForm.Close()
      End If
   End Sub

#End Region
   Private Sub ResetConnexionStringToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetConnexionStringToolStripMenuItem.Click
      ResetParamConnexionStringFromMDI()

   End Sub
   Public Sub ResetParamConnexionStringFromMDI()
      Dim dlgresult As DialogResult = MessageBox.Show("Etes-vous certain de vouloir réinitialiser les paramètres de connexion à votre base de donnés (les paramètres seront remis à zéro) ?",
                                                      "Réinitialisation paramètres", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
      ' Any answer other than Yes leaves all settings unchanged.
      If dlgresult = Windows.Forms.DialogResult.Yes Then
         ResetXmlConnectionStringForModeReseauClassic()
         ' The network mode goes back to a local database after the XML connection string is
         ' reset.
         Me.m_svcInstaller.UpdateFonctionnementNetwork(InstallerNetworkEnum.bdd_local)

         MessageBox.Show("Vos paramètres de connexion ont été réinitialisés avec succès! " & Environment.NewLine & " Merci de redémarrer le logiciel.")
         ' The new settings take effect only after a restart.
         Me.Close()

      End If
   End Sub
   Private Sub ForfaitsTarificationsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ForfaitsTarificationsToolStripMenuItem.Click
      Dim wpfCtrlForfait As New CtrlForfaits2018
      wpfCtrlForfait.AppContext = Me.m_AppContext
      ' Loads the control with the application context before the flat rates are shown.
      wpfCtrlForfait.PerformLoad()
      wpfCtrlForfait.Showfofaits()
      wpfCtrlForfait.Width = 1000
      wpfCtrlForfait.Height = 400
      Dim wd As New WpfContainer(wpfCtrlForfait)
      Dim frame As New System.Windows.Threading.DispatcherFrame()
      ' Ending the frame when the window closes lets PushFrame return.
      AddHandler wd.Closed, Sub(s As Object, a As EventArgs) frame.Continue = False
      wd.Show()
      ' Runs a nested dispatcher loop, so this handler does not return until the WPF window is
      ' closed.
      System.Windows.Threading.Dispatcher.PushFrame(frame)
   End Sub

   Private Sub MenuItemPrincipal2_Click(sender As Object, e As EventArgs)
      Dim frmContainer As New FrmContainerPrincipal2
      frmContainer.AppContext = Me.m_AppContext
      ' Context and display mode must be set before PerformLoad, because the load follows them.
      frmContainer.ModeAffichagePlanning = Me.m_ModeAffichageCalendrier
      frmContainer.PerformLoad()
      frmContainer.Show()
      ' Maximized after Show, once the window exists.
      frmContainer.WindowState = FormWindowState.Maximized
   End Sub

End Class
