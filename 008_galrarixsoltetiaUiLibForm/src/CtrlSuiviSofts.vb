' Shows follow-up records (SuiviSoft) in a grid and lets the user add, edit or delete them through
' a per-record editor control hosted in a generic container dialog. Each change is saved through a
' service obtained from ServiceFactory, and adds and deletes are also applied to a BindingList
' field. The grid columns are built in code and bound to record properties by name. The row
' selection decides which buttons are enabled: edit and delete act only on a single selected row.
' The control implements IContainable so the container form can host it, and it can email a report
' through whichever of two SMTP servers answers first.
Imports System.ComponentModel
Imports System.Net.Mail
Imports System.Net
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

Public Class CtrlSuiviSofts
    Implements IContainable

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        svc = ServiceFactory.CreateServiceSuiviSoft

        ' Automatic column generation is turned off so the grid shows only the columns built by
        ' CreateColumns, not one column for each public property of the bound items.
        DataGridView1.AutoGenerateColumns = False
        CreateColumns()

    End Sub

    ''' <summary>
    ''' The same instance is returned on every read of CustomEvents, so the container always works
    ''' with one events object.
    ''' </summary>
    Private myEvents As New ContainableEvents
    ' Section Propriétés
    Private m_SuiviSofts As BindingList(Of SuiviSoft)
    ''' <summary>
    ''' Set once in the constructor, and used for every insert, update and delete.
    ''' </summary>
    Private svc As ServiceStd.IServiceSuiviSoft
    Private m_AppContext As ParametrageGeneral
    ''' <summary>
    ''' Read by Properties as the container's title.
    ''' </summary>
    Private m_TitreFormulaire As String
    Public Property AppContext As ParametrageGeneral

        Get
            Return m_AppContext
        End Get
        Set(value As ParametrageGeneral)
            m_AppContext = value
        End Set

    End Property
    Public Property TitreFormulaire As String
        Get
            Return m_TitreFormulaire
        End Get
        Set(value As String)
            m_TitreFormulaire = value
        End Set
    End Property
    ''' <summary>
    ''' Each button handler wraps its action in Try, so a service or dialog exception is shown in a
    ''' message box titled after the action instead of escaping the event.
    ''' </summary>
    Private Sub btnAjouter_Click(sender As Object, e As EventArgs) Handles btnAjouter.Click
        Try
            Ajouter()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Ajouter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub btnModifier_Click(sender As Object, e As EventArgs) Handles btnModifier.Click
        Try
            ' Nothing comes back unless exactly one row is selected, so a click with no row or
            ' several rows selected does nothing.
            Dim tmpSuiviSoft As SuiviSoft = GetSelectedSuiviSoft()
            If tmpSuiviSoft IsNot Nothing Then
                Modifier(tmpSuiviSoft)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub btnSupprimer_Click(sender As Object, e As EventArgs) Handles btnSupprimer.Click
        Try
            Dim tmpSuiviSoft As SuiviSoft = GetSelectedSuiviSoft()
            If tmpSuiviSoft IsNot Nothing Then
                Supprimer(tmpSuiviSoft)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub Ajouter()
        Dim ctrl As CtrlSuiviSoft = New CtrlSuiviSoft
        ctrl.PerformLoad()
        Using frm As FrmContainer = New FrmContainer(ctrl)

        If frm.ShowDialog = DialogResult.OK Then
            ctrl.updateSuiviSoft()
            Dim tmpSuiviSoft As SuiviSoft = ctrl.CurrentSuiviSoft
            ' The Id returned by the insert is stored on the object before it goes into the list,
            ' so later edits and deletes of this object carry that Id.
            tmpSuiviSoft.Id = svc.InsertSuiviSoft(tmpSuiviSoft)
            m_SuiviSofts.Add(tmpSuiviSoft)
        End If
        End Using

    End Sub
    ''' <summary>
    ''' The editor is loaded first, then given the record and told to display it before the dialog
    ''' opens; if the dialog is cancelled, nothing is saved.
    ''' </summary>
    Public Sub Modifier(tmpSuiviSoft As SuiviSoft)
        Dim ctrl As CtrlSuiviSoft = New CtrlSuiviSoft
        ctrl.PerformLoad()
        ctrl.CurrentSuiviSoft = tmpSuiviSoft
        ctrl.ShowSuiviSoft()
        Using frm As FrmContainer = New FrmContainer(ctrl)

        If frm.ShowDialog = DialogResult.OK Then
            ctrl.updateSuiviSoft()
            tmpSuiviSoft = ctrl.CurrentSuiviSoft
            svc.UpdateSuiviSoft(tmpSuiviSoft)
            ' The list itself is not changed here; Refresh only repaints the grid from the items
            ' it already holds.
            DataGridView1.Refresh()
        End If
        End Using

    End Sub
    Public Sub Supprimer(tmpSuiviSoft As SuiviSoft)

        Dim msg As String = String.Format("Confirmez-vous la suppression de la Caution sélectionnée ({0})?", tmpSuiviSoft.Libelle)
        ' The default button is No (Button2), so pressing Enter does not delete. The service call
        ' comes before the list removal, so if the delete throws, the item stays listed and the
        ' click handler shows the error.
        If MessageBox.Show(msg, "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            svc.DeleteSuiviSoft(tmpSuiviSoft)
            m_SuiviSofts.Remove(tmpSuiviSoft)
        End If

    End Sub
    ''' <summary>
    ''' DataPropertyName ties each cell to a property of the row's bound object. Every column is
    ''' centred and sized to fit all of its cells.
    ''' </summary>
    Public Function CreateColumn(name As String, headerText As String, boundProperty As String) As DataGridViewTextBoxColumn
        Dim result As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        result.Name = name
        result.DataPropertyName = boundProperty
        result.HeaderText = headerText
        result.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        result.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Return result
    End Function
    ''' <summary>
    ''' The columns are added in display order. Remarque fills the remaining width instead of sizing
    ''' to its content, and Descriptif cannot be edited in the grid.
    ''' </summary>
    Public Sub CreateColumns()

        colIdSuivi = CreateColumn("colIdSuivi", "Id SuiviSoft", "Id")
        colCategorie = CreateColumn("colCategorie", "Catégorie", "Categorie")
        colEtat = CreateColumn("colEtat", "Etat avancement", "Etat")
        colLibelle = CreateColumn("colLibelle", "Libellé", "Libelle")
        colDescriptif = CreateColumn("colDescriptif", "Déscriptif", "Descriptif")
        colDateSaisie = CreateColumn("colDateSaisie", "Date demande", "DateSaisie")
        colDateFinTravaux = CreateColumn("colDateFinTravaux", "Date fin travaux", "DateFinTravaux")
        colDatePrevisionDebut = CreateColumn("colDatePrevisionDebut", "Début travaux prévisionnel", "DatePrevisionDebutTravaux")
        colDatePrevisionFin = CreateColumn("colDatePrevisionFin", "Fin travaux prévisionnel", "DatePrevisionFinTravaux")
        colDemandeur = CreateColumn("colDemandeur", "Origine Demande", "Demandeur")
        colRealiserPar = CreateColumn("colRealiserPar", "Réaliser Par", "RealiserPar")
        colRemarque = CreateColumn("colRemarque", "Remarque", "Remarque")
        colRemarque.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        colDescriptif.ReadOnly = True
        DataGridView1.Columns.AddRange(New DataGridViewColumn() {colIdSuivi, colCategorie, colEtat, colLibelle, colDescriptif, colDateSaisie, colDateFinTravaux, colDatePrevisionDebut, colDatePrevisionFin, colDemandeur, colRealiserPar, colRemarque})

    End Sub
    Public Sub ShowSuiviSofts()
    End Sub
    Private Function GetSelectedSuiviSoft() As SuiviSoft

        ' GetRowCount counts only the selected rows. DataBoundItem is Nothing for a row with no
        ' bound object, and such a row also gives Nothing.
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            Dim row As DataGridViewRow = DataGridView1.SelectedRows(0)
            If row.DataBoundItem IsNot Nothing Then
                Return CType(row.DataBoundItem, SuiviSoft)
            End If
        End If

        Return Nothing
    End Function
    Private Sub DataGridView_CellValueNeeded(sender As Object, e As DataGridViewCellValueEventArgs) Handles DataGridView1.CellValueNeeded

    End Sub
    ''' <summary>
    ''' This uses the same one-row rule as GetSelectedSuiviSoft: with 0 or 2 rows selected, both
    ''' buttons are disabled.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged

        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            btnModifier.Enabled = True
            btnSupprimer.Enabled = True
        Else
            btnModifier.Enabled = False
            btnSupprimer.Enabled = False
        End If

    End Sub
    'Implémentation de l'interface de Contenu IContainable par ce UserControl (Permet l'usage du formulaire de container générique)
    'Interface de container
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK

    End Function
    ''' <summary>
    ''' Always returns True, so the container never blocks closing this control.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function
    ''' <summary>
    ''' A new ContainableProperties is built on each read, so the title reflects TitreFormulaire at
    ''' the moment of the read. The close button is shown, and there is no accept button.
    ''' </summary>
    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Dim cont As New ContainableProperties
            cont.AffichageBoutonFermer = True
            cont.Title = m_TitreFormulaire
            cont.NoAcceptBouton = True
            Return cont
        End Get
    End Property
    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    ''' <summary>
    ''' The primary server is probed first and the secondary only if the primary's port does not
    ''' answer. The sender address and credentials come from whichever server is used, and SSL is
    ''' always enabled. The Using block disposes the message and any attachment.
    ''' </summary>
    Private Sub btnMail_Click(sender As Object, e As EventArgs) Handles btnMail.Click
        Dim LaPieceJointe As String = "C:\test.txt"
        Try
            Using aMessage As New MailMessage

            Dim sendeTo As New MailAddress("support@editeur-logiciel.example")
            aMessage.To.Add(sendeTo)

            aMessage.Subject = "Un signalement de bug vient d'être envoyer du logiciel"
            aMessage.IsBodyHtml = True
            aMessage.Body = "Ceci est le descriptif de la demande"
            ' Attachment opens the file when it is created, so the file is attached only when it
            ' exists, as EnvoiBugTracking does; without it the message goes without the file.
            If System.IO.File.Exists(LaPieceJointe) Then
                aMessage.Attachments.Add(New System.Net.Mail.Attachment(LaPieceJointe))
            End If

            ' Supplies the host, port, login and password for both servers.
            Dim paramMail As ServeurSmtp = New ServeurSmtp

            'ON TEST D'ABORD SUR LE PREMIER SERVEUR
            If (Me.TestOuverturePort(paramMail.SmtpHost, paramMail.SmtpPort)) Then

                Dim sendFrom As New MailAddress(paramMail.SmtpLogin)
                aMessage.From = sendFrom

                Using aClient As New SmtpClient(paramMail.SmtpHost, paramMail.SmtpPort)
                aClient.EnableSsl = True
                aClient.Credentials = New NetworkCredential(paramMail.SmtpLogin, paramMail.SmtpPassword)

                aClient.Send(aMessage)
                End Using
            ElseIf (Me.TestOuverturePort(paramMail.SmtpHost_2, paramMail.SmtpPort_2)) Then

                Dim sendFrom As New MailAddress(paramMail.SmtpLogin_2)
                aMessage.From = sendFrom

                Using aClient As New SmtpClient(paramMail.SmtpHost_2, paramMail.SmtpPort_2)
                aClient.EnableSsl = True
                aClient.Credentials = New NetworkCredential(paramMail.SmtpLogin_2, paramMail.SmtpPassword_2)

                aClient.Send(aMessage)
                End Using
            Else
                ' Thrown inside the Using block, so the message is disposed before the Catch shows
                ' this text.
                Throw New Exception("Aucun serveur de messagerie n'est joignable")
            End If
            End Using

            ' Reached only when Send returned without an exception.
            MsgBox("Message envoyé")

        Catch ex As Exception
            MsgBox("Exception : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Any exception from Connect, such as an unknown host, a refused connection or a timeout,
    ''' turns into False. Finally closes the socket on both paths. Connect blocks, so the UI waits
    ''' out the connection timeout when a server is unreachable.
    ''' </summary>
    Public Function TestOuverturePort(_ipOuNameServeur As String, _numPort As Integer) As Boolean
        Dim socket As New System.Net.Sockets.TcpClient
        Try
            socket.Connect(_ipOuNameServeur, _numPort)
            Return True
        Catch e As Exception
            Return False
        Finally
            socket.Close()
        End Try
    End Function

    ''' <summary>
    ''' Filled by CreateColumns and kept as fields so single columns can be adjusted after creation,
    ''' as with colRemarque and colDescriptif.
    ''' </summary>
    Private colIdSuivi As DataGridViewTextBoxColumn
    Private colCategorie As DataGridViewTextBoxColumn
    Private colEtat As DataGridViewTextBoxColumn
    Private colLibelle As DataGridViewTextBoxColumn
    Private colDescriptif As DataGridViewTextBoxColumn
    Private colDateSaisie As DataGridViewTextBoxColumn
    Private colDateFinTravaux As DataGridViewTextBoxColumn
    Private colDatePrevisionDebut As DataGridViewTextBoxColumn
    Private colDatePrevisionFin As DataGridViewTextBoxColumn
    Private colDemandeur As DataGridViewTextBoxColumn
    Private colRealiserPar As DataGridViewTextBoxColumn
    Private colRemarque As DataGridViewTextBoxColumn
End Class
