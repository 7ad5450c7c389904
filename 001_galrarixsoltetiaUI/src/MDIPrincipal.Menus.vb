' Menu handlers of the main MDI window: each click opens a management screen for clients,
' messages, items and their attributes, billing documents, deposits, pricing models or accounting
' data. Most screens follow one path: ask m_userDroitHelper.IsAutoriser whether the user holds a
' right in m_AppContext, build a control, usually hand it the shared m_AppContext, load and fill
' it, then wrap it in a FrmContainer, FrmContainerWpf or WpfContainer window. A refused right
' shows the text from UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant instead of the
' screen. Most handlers catch exceptions into a message box, and some modal screens start
' follow-up work from their dialog result, such as refreshing open message views or reloading item
' locations.
Imports galrarix.soltetia.UI
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.UiLib
Imports galrarix.soltetia.UiLibForm
Partial Public Class MDIPrincipal
    Inherits System.Windows.Forms.Form


#Region "Menus"

    ''' <summary>
    ''' Public entry to the clients screen, opened only when the user holds CanShowClient; without
    ''' that right the insufficient-right text is shown and no control is built. Any exception
    ''' raised while building or showing the window lands in the Catch below, which shows only its
    ''' Message.
    ''' </summary>
    Public Sub GereClientsDepuisMDI()
        Try
            If m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanShowClient, m_AppContext) Then

                AfficheClientsWpf()


            Else
                ' Despite its name, ex holds the message string to display here, not an exception.
                Dim ex = UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanShowClient)
                MessageBox.Show(ex)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The WPF clients screen, in a method of its own: where WPF can't load (Mono) the failure
    ''' reaches the caller's Try and ends in the program's message.
    ''' </summary>
    Private Sub AfficheClientsWpf()
        ' AppContext is assigned before PerformLoad and ShowClients run, so the control is loaded
        ' and filled within the shared context.
        Dim ctrlClients As New CtrlClientsWpf
        ctrlClients.AppContext = m_AppContext
        ctrlClients.PerformLoad()
        ctrlClients.ShowClients()
        ' Minimum and actual size get the same values, so the control starts at its smallest
        ' allowed size of 1100 by 500 and can only be enlarged.
        ctrlClients.MinWidth = 1100
        ctrlClients.MinHeight = 500
        ctrlClients.Width = 1100
        ctrlClients.Height = 500
        ' Show rather than ShowDialog keeps the clients window modeless: this method returns at
        ' once and the MDI menus stay usable while it is open.
        Dim frmC As New WpfContainer(ctrlClients)
        frmC.Show()
    End Sub

    ''' <summary>
    ''' Gestion le formulaire messages depui l'interface diu MDI
    ''' </summary>
    Private Sub MessagesToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MessagesToolStripMenuItem.Click
        ' No right is checked for the messages screen. It is shown modally, so the code after
        ' ShowDialog runs only once the container has closed.
        Try
            Dim ctrlMessages As New CtrlMessages()
            ctrlMessages.TitreFormulaire = "Gestion des messages ..."
            ctrlMessages.Dock = System.Windows.Forms.DockStyle.Fill
            ctrlMessages.ShowMessages()


            Dim frmCont As New FrmContainer(ctrlMessages)

            ' A Cancel result, which is also what a modal form returns when closed from its close
            ' box, triggers a refresh of the messages shown in open MDI children.
            If frmCont.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                DeclencheRaffraichissementMessageFromMDI()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Public so other windows can ask the MDI to refresh messages. With no MDI child open there is
    ''' nothing to refresh and the loop is skipped.
    ''' </summary>
    Public Sub DeclencheRaffraichissementMessageFromMDI()
        ' The planning window hosts WPF, a type Mono can't load: its lines stand apart.
        If MdiChildren.Length > 0 Then RafraichitMessagesOuverts()
    End Sub

    ''' <summary>
    ''' Walks every MDI child and forwards the refresh to each FrmContainerPrincipal2; children of
    ''' any other type are left as they are.
    ''' </summary>
    Private Sub RafraichitMessagesOuverts()
        Dim frm As Form
        For Each frm In MdiChildren
            ' Null entries are skipped before the type test.
            If frm Is Nothing Then Continue For

            ' The TypeOf test comes before CType, so the cast is done only on a
            ' FrmContainerPrincipal2 and never throws here.
            If TypeOf (frm) Is FrmContainerPrincipal2 Then
                CType(frm, FrmContainerPrincipal2).DeclencheRaffraichissementMessageFromMDI()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Opens the WPF edit manager as a modal 600 by 400 window centred on its parent. No right is
    ''' checked, and the dialog result is not read.
    ''' </summary>
    Private Sub EditionbetaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditionbetaToolStripMenuItem.Click
        Dim ctlgContainer As New CtrlEditManagerWpf
        ctlgContainer.AppContext = m_AppContext
        ctlgContainer.PerformLoad()
        Dim form As New FrmContainerWpf(ctlgContainer, False) With {
            .StartPosition = FormStartPosition.CenterParent,
            .Width = 600,
            .Height = 400
        }
        form.ShowDialog()
    End Sub
    ''' <summary>
    ''' This item and Item2018ToolStripMenu both forward to GereItem2018DepuisMDI and so open the
    ''' same screen.
    ''' </summary>
    Private Sub ElementALouerMenuItem_Click(sender As Object, e As EventArgs) Handles ElementALouerMenuItem.Click
        GereItem2018DepuisMDI()
        Return
    End Sub

    Private Sub Item2018ToolStripMenu_Click(sender As Object, e As EventArgs) Handles Item2018ToolStripMenu.Click
        GereItem2018DepuisMDI()
        Return
    End Sub

    ''' <summary>
    ''' Public entry to the attribute group screen; it checks no right. The control gets
    ''' m_AppContext, is loaded, filled by ShowObjetAttributGroupe, sized 450 by 600 and shown
    ''' modally in a WpfContainer.
    ''' </summary>
    Public Sub GereGroupeAttributBaseItemFromMDI()
        Dim ctrlObjetAttributGroupes As New CtrlObjetAttributGroupes
        ctrlObjetAttributGroupes.AppContext = m_AppContext
        ctrlObjetAttributGroupes.PerformLoad()
        ctrlObjetAttributGroupes.ShowObjetAttributGroupe()
        ctrlObjetAttributGroupes.Width = 450
        ctrlObjetAttributGroupes.Height = 600
        Dim frmC As New WpfContainer(ctrlObjetAttributGroupes)
        Dim res = frmC.ShowDialog()
        If Not res Then
            frmC.Close()
        End If
    End Sub

    ''' <summary>
    ''' Forwards the click to GereGroupeAttributBaseItemFromMDI.
    ''' </summary>
    Private Sub GroupeObjetAttributToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GroupeObjetAttributToolStripMenuItem.Click
        GereGroupeAttributBaseItemFromMDI()
        Return
    End Sub

    ''' <summary>
    ''' Forwards the click to GereAttributBaseItemFromMDI.
    ''' </summary>
    Private Sub ObjetAttributBaseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ObjetAttributBaseToolStripMenuItem.Click
        GereAttributBaseItemFromMDI()
        Return
    End Sub

    ''' <summary>
    ''' Same sequence as GereGroupeAttributBaseItemFromMDI, for single attributes filled by
    ''' ShowObjetAttributs in a 400 by 600 window; no right is checked.
    ''' </summary>
    Public Sub GereAttributBaseItemFromMDI()
        Dim ctrlObjetAttribut As New CtrlObjetAttributs
        ctrlObjetAttribut.AppContext = m_AppContext
        ctrlObjetAttribut.PerformLoad()
        ctrlObjetAttribut.ShowObjetAttributs()
        ctrlObjetAttribut.Width = 400
        ctrlObjetAttribut.Height = 600
        Dim frmC As New WpfContainer(ctrlObjetAttribut)
        Dim res = frmC.ShowDialog()
        If Not res Then
            frmC.Close()
        End If
    End Sub


    ''' <summary>
    ''' This handler and the next two forward the click to their Gere...DepuisMDI method, which
    ''' holds the screen logic.
    ''' </summary>
    Private Sub MaterielTPToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MaterielTPToolStripMenuItem.Click
        GereMaterielTPDepuisMDI()
    End Sub

    Private Sub GenericItemToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GenericItemToolStripMenuItem.Click
        GereItemGenericDepuisMDI()
    End Sub

    Private Sub ImmobilierToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImmobilierToolStripMenuItem.Click
        GereBienImmoDepuisMDI()
    End Sub


    ''' <summary>
    ''' Item returns require CanShowItem. The same right and m_AppContext are also passed to the
    ''' FrmContainer.
    ''' </summary>
    Private Sub GestionDesRetoursÉlémentsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GestionDesRetoursÉlémentsToolStripMenuItem.Click
        Try
            If (m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanShowItem, m_AppContext)) Then
                Dim ctrlItemEmpl As New CtrlItemEmplacements
                ctrlItemEmpl.AppContext = m_AppContext
                ' The control is loaded with the context before ShowItemEmplacements fills it.
                ctrlItemEmpl.Performload()
                ctrlItemEmpl.ShowItemEmplacements()
                Dim frmC As New FrmContainer(ctrlItemEmpl, UtilisateurDroitEnum.CanShowItem, m_AppContext, False)

                Dim f = frmC.ShowDialog()
                ' Only an OK result reloads item locations in the shared context, passing Date.Now
                ' as the moment; any other result skips the reload.
                If f = Windows.Forms.DialogResult.OK Then
                    m_helperAppContext.RefreshOrLoadEmplacmentItem(m_AppContext, Date.Now)
                End If
            Else
                Dim ex As String
                ex = UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanShowItem)
                MessageBox.Show(ex)
            End If

        Catch ex As Exception
            ' This handler shows ex.ToString, the full exception text with its stack trace, where
            ' most handlers here show only ex.Message.
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub ExitToolsStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Closing the MDI parent also closes its MDI children.
        Me.Close()
    End Sub

    Private Sub OpenFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click

        Dim OpenFileDialog As New OpenFileDialog()

        ' Both file dialogs start in the user's Documents folder.
        OpenFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        ' The filter lists text files first, so *.txt is the default choice, with an all-files
        ' entry as the second option.
        OpenFileDialog.Filter = "Fichiers texte (*.txt)|*.txt|Tous les fichiers (*.*)|*.*"

        If OpenFileDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim FileName As String = OpenFileDialog.FileName
        End If
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click

        Dim SaveFileDialog As New SaveFileDialog()

        SaveFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        SaveFileDialog.Filter = "Fichiers texte (*.txt)|*.txt|Tous les fichiers (*.*)|*.*"

        If SaveFileDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim FileName As String = SaveFileDialog.FileName
        End If
    End Sub

    Private Sub PériodesNonFacturableToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PériodesNonFacturableToolStripMenuItem.Click
        Try
            ' Non-billable periods require CanFactPeriodeNonFacturee. The control is loaded with
            ' m_AppContext, filled, then shown modeless, so each click opens a new window.
            If (m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanFactPeriodeNonFacturee, m_AppContext)) Then
                Dim ctrl As New CtrlPeriodeNonFacturables
                ctrl.AppContext = m_AppContext
                ctrl.Performload()
                ctrl.ShowPeriodeNonFacturables()
                Dim frmC As New FrmContainer(ctrl)
                frmC.Show()
            Else
                Dim ex As String
                ex = UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanFactPeriodeNonFacturee)
                MessageBox.Show(ex)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Gestion le formulaire Cautions
    ''' </summary>
    Private Sub CautionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CautionToolStripMenuItem.Click
        ' Cautions require CanFactCaution. The control is docked to fill its container, filled by
        ' ShowCautions and shown modeless.
        Try
            If (m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanFactCaution, m_AppContext)) Then
                Dim ctrlcautions As New CtrlCautions()
                ctrlcautions.TitreFormulaire = "Gestion des cautions ..."
                ctrlcautions.Dock = System.Windows.Forms.DockStyle.Fill
                ctrlcautions.ShowCautions()

                Dim formulMandat As New FrmContainer(ctrlcautions)
                formulMandat.Show()

            Else
                Dim ex As String
                ex = UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanFactCaution)
                MessageBox.Show(ex)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Gestion le formulaire Arrhes
    ''' </summary>
    Private Sub ArrhesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArrhesToolStripMenuItem.Click
        ' Arrhes are guarded by the same CanFactCaution right as cautions, so one right opens both
        ' screens.
        Try
            If (m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanFactCaution, m_AppContext)) Then
                Dim ctrl As New CtrlArrhess()
                ctrl.TitreFormulaire = "Gestion des arrhes ..."
                ctrl.Dock = System.Windows.Forms.DockStyle.Fill
                ctrl.ShowArrhess()

                Dim f As New FrmContainer(ctrl)
                f.Show()

            Else
                Dim ex As String
                ex = UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanFactCaution)
                MessageBox.Show(ex)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Gestion le formulaire Depot Garantie
    ''' </summary>
    Private Sub DepotDeGarantieToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DepotDeGarantieToolStripMenuItem.Click
        ' Deposits also use CanFactCaution and follow the same title, dock, fill and show steps as
        ' the cautions screen.
        Try
            If (m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanFactCaution, m_AppContext)) Then
                Dim ctrl As New CtrlDepotGaranties()
                ctrl.TitreFormulaire = "Gestion des dépôts de garantie ..."
                ctrl.Dock = System.Windows.Forms.DockStyle.Fill
                ctrl.ShowDepotGaranties()

                Dim f As New FrmContainer(ctrl)
                f.Show()

            Else
                Dim ex As String
                ex = UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanFactCaution)
                MessageBox.Show(ex)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Gestion le formulaire Acomptes
    ''' </summary>
    Private Sub AcomptesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AcomptesToolStripMenuItem.Click
        ' Acomptes use CanFactCaution as well, the fourth screen here behind that one right.
        Try
            If (m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanFactCaution, m_AppContext)) Then
                Dim ctrl As New CtrlAcomptes()
                ctrl.TitreFormulaire = "Gestion des acomptes ..."
                ctrl.Dock = System.Windows.Forms.DockStyle.Fill
                ctrl.ShowAcomptes()

                Dim f As New FrmContainer(ctrl)
                f.Show()

            Else
                Dim ex As String
                ex = UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanFactCaution)
                MessageBox.Show(ex)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Gestion le formulaire ModeleTarification
    ''' </summary>
    Private Sub ModeleTarificationLocationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Both pricing-model screens require CanFactTarifEvt and build CtrlModeleTarifications
        ' with a source value, Location here and Livraison in the handler below. The value is
        ' given to the constructor, before ShowModeleTarificationsBySourceModele fills the list.
        Try
            If (m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanFactTarifEvt, m_AppContext)) Then
                Dim ctrl As New CtrlModeleTarifications(SourceModeleTarificationEnum.Location)
                ctrl.AppContext = AppContext
                ctrl.Dock = System.Windows.Forms.DockStyle.Fill
                ctrl.ShowModeleTarificationsBySourceModele()
                Dim frmC As New FrmContainer(ctrl)
                frmC.Show()
            Else
                Dim ex As String
                ex = UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanFactTarifEvt)
                MessageBox.Show(ex)
            End If
        Catch ex As Exception
            ' Like the item-return handler, this shows the full exception text through
            ' ex.ToString.
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Gestion le formulaire ModeleTarification
    ''' </summary>
    Private Sub ModeleTarificationLivraisonToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModeleTarificationLivraisonToolStripMenuItem.Click
        ' Delivery pricing models: same steps as the Location handler, with
        ' SourceModeleTarificationEnum.Livraison passed to the constructor.
        Try
            If (m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanFactTarifEvt, m_AppContext)) Then
                Dim ctrl As New CtrlModeleTarifications(SourceModeleTarificationEnum.Livraison)
                ctrl.AppContext = AppContext
                ctrl.Dock = System.Windows.Forms.DockStyle.Fill
                ctrl.ShowModeleTarificationsBySourceModele()
                Dim frmC As New FrmContainer(ctrl)
                frmC.Show()
            Else
                Dim ex As String
                ex = UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanFactTarifEvt)
                MessageBox.Show(ex)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub LignesFacturationManuellesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LignesFacturationManuellesToolStripMenuItem.Click
        Try
            ' Manual invoice lines require CanFactLigneFactureManuelle. The control gets a title
            ' and fill docking and is shown modeless.
            If (m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanFactLigneFactureManuelle, m_AppContext)) Then
                Dim ctrl As New CtrlLignesComplementFacture
                ctrl.TitreFormulaire = "Gestion lignes factures manuelles ..."
                ctrl.Dock = DockStyle.Fill
                Dim frmC As New FrmContainer(ctrl)
                frmC.Show()
            Else
                Dim ex As String
                ex = UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanFactLigneFactureManuelle)
                MessageBox.Show(ex)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub DevisToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DevisToolStripMenuItem.Click
        GereDevisDepuisMDI()
    End Sub

    ''' <summary>
    ''' Quotes, invoices, down-payment invoices and credit notes all open CtrlFactures behind the
    ''' CanFact right. TypeFacture tells the shared control which kind of document it handles, and
    ''' each of the four methods sets its own title.
    ''' </summary>
    Public Sub GereDevisDepuisMDI()
        Try
            If (m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanFact, m_AppContext)) Then
                Dim ctrl As New CtrlFactures
                ' TypeFacture is set before Performload and ShowFactEntetes, so loading and
                ' filling both run for the chosen document type.
                ctrl.TypeFacture = FactureTypeEnum.Devis
                ctrl.AppContext = m_AppContext
                ctrl.Performload()

                ctrl.TitreFormulaire = "Gestion des Devis ..."
                ctrl.Dock = System.Windows.Forms.DockStyle.Fill
                ctrl.AppContext = m_AppContext
                ctrl.ShowFactEntetes()
                Dim frmC As New FrmContainer(ctrl)

                frmC.Show()
            Else
                Dim ex As String
                ex = UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanFact)
                MessageBox.Show(ex)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub FacturesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FacturesToolStripMenuItem.Click
        GereFarcturesDepuisMDI()
    End Sub

    Public Sub GereFarcturesDepuisMDI()
        Try

            ' Same path as GereDevisDepuisMDI with FactureTypeEnum.Facture: type, context, load,
            ' title, dock, fill, then a modeless container.
            If (m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanFact, m_AppContext)) Then
                Dim ctrl As New CtrlFactures
                ctrl.TypeFacture = FactureTypeEnum.Facture
                ctrl.AppContext = m_AppContext
                ctrl.Performload()
                ctrl.TitreFormulaire = "Gestion des Factures ..."
                ctrl.Dock = System.Windows.Forms.DockStyle.Fill
                ctrl.ShowFactEntetes()

                Dim frmC As New FrmContainer(ctrl)
                frmC.Show()
            Else
                Dim ex As String
                ex = UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanFact)
                MessageBox.Show(ex)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub FacturesDacompteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FacturesDacompteToolStripMenuItem.Click
        GereFarcturesAcompteDepuisMDI()
    End Sub
    Public Sub GereFarcturesAcompteDepuisMDI()
        Try
            ' Down-payment invoices: same path with FactureTypeEnum.FactureAcompte.
            If (m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanFact, m_AppContext)) Then
                Dim ctrl As New CtrlFactures
                ctrl.TypeFacture = FactureTypeEnum.FactureAcompte
                ctrl.AppContext = m_AppContext
                ctrl.Performload()
                ctrl.TitreFormulaire = "Edition des Factures d'acomptes ..."
                ctrl.Dock = System.Windows.Forms.DockStyle.Fill
                ctrl.ShowFactEntetes()

                Dim frmC As New FrmContainer(ctrl)
                frmC.Show()
            Else
                Dim ex As String
                ex = UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanFact)
                MessageBox.Show(ex)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub AvoirsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AvoirsToolStripMenuItem.Click
        GereAvoirsDepuisMDI()
    End Sub
    Public Sub GereAvoirsDepuisMDI()
        Try
            ' Credit notes: same path with FactureTypeEnum.Avoir.
            If (m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanFact, m_AppContext)) Then
                Dim ctrl As New CtrlFactures
                ctrl.TypeFacture = FactureTypeEnum.Avoir
                ctrl.AppContext = m_AppContext
                ctrl.Performload()
                ctrl.TitreFormulaire = "Gestion des Avoirs ..."
                ctrl.Dock = System.Windows.Forms.DockStyle.Fill
                ctrl.ShowFactEntetes()

                Dim frmC As New FrmContainer(ctrl)
                frmC.Show()
            Else
                Dim ex As String
                ex = UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanFact)
                MessageBox.Show(ex)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub ReglementsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReglementsToolStripMenuItem.Click
        GereReglementsDepuisMDI()
    End Sub
    Public Sub GereReglementsDepuisMDI()
        Try
            ' Payments are guarded by CanFact. AppContext is set before ShowReglements fills the
            ' list, which is then shown modeless.
            If (m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanFact, m_AppContext)) Then
                Dim ctrl As New CtrlReglements
                ctrl.TitreFormulaire = "Gestion des Règlements ..."
                ctrl.Dock = System.Windows.Forms.DockStyle.Fill
                ctrl.AppContext = m_AppContext
                ctrl.ShowReglements()
                Dim frmC As New FrmContainer(ctrl)
                frmC.Show()
            Else
                Dim ex As String
                ex = UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanFact)
                MessageBox.Show(ex)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub EcrituresComptablesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EcrituresComptablesToolStripMenuItem.Click
        GereEcrituresComptablesDepuisMDI()
    End Sub
    Public Sub GereEcrituresComptablesDepuisMDI()
        Try
            ' Accounting entries are guarded by CanFact and shown modeless once
            ' ShowEcritureComptables has filled the control.
            If (m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanFact, m_AppContext)) Then
                Dim ctrl As New CtrlEcritureComptables
                ctrl.Performload()
                ctrl.TitreFormulaire = "Gestion des Ecritures Comptables ..."
                ctrl.Dock = System.Windows.Forms.DockStyle.Fill
                ctrl.AppContext = m_AppContext
                ctrl.ShowEcritureComptables()
                Dim frmC As New FrmContainer(ctrl)
                frmC.Show()
            Else
                Dim ex As String
                ex = UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanFact)
                MessageBox.Show(ex)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ArticlesComptablesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ArticlesComptablesToolStripMenuItem.Click
        GereArticlesComptablesDepuisMDI()
    End Sub
    Public Sub GereArticlesComptablesDepuisMDI()
        Try
            ' Accounting articles are guarded by CanFact and, unlike the other billing screens,
            ' are shown modally with a close button enabled.
            If (m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanFact, m_AppContext)) Then
                Dim ctrl As New CtrlArticleComptables
                ctrl.AppContext = m_AppContext
                ctrl.TitreFormulaire = "Gestion des Articles Comptables ..."
                ctrl.Properties.AffichageBoutonFermer = True
                ctrl.Dock = System.Windows.Forms.DockStyle.Fill
                ctrl.AppContext = m_AppContext
                ctrl.ShowArticleComptables()
                Dim frmC As New FrmContainer(ctrl)
                ' On an OK result, UpdateAndSaveArticleComptableForContrat runs after the dialog
                ' has closed, on the control instance still held here; any other result saves
                ' nothing.
                If frmC.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ctrl.UpdateAndSaveArticleComptableForContrat()
                End If

            Else
                Dim ex As String
                ex = UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanFact)
                MessageBox.Show(ex)
            End If

        Catch ex As Exception
            ' The message box shows only the exception's Message.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ChiffreAffaireToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChiffreAffaireToolStripMenuItem.Click
        ' Forwards the click to GereChiffreAffaireFromMDI.
        GereChiffreAffaireFromMDI()
    End Sub
#End Region


End Class
