''' <summary>
''' Lists messages from a message service in a grid and lets the user add, modify or delete them
''' through a CtrlMessage editor shown in a modal FrmContainer, sending each change to the service
''' and then to the bound list. ShowMessages must run before adding or deleting, because it creates
''' the binding list that the grid and those actions share; the constructor only builds the columns.
''' An edit or delete target exists only when exactly one row is selected, and the same rule enables
''' the buttons. As an IContainable it gives its host a title and a close button and accepts every
''' OK or close request.
''' </summary>
Public Class CtrlMessages
    Implements galrarix.soltetia.UiLibForm.IContainable

    ''' <summary>
    ''' The same instance is returned on every read of CustomEvents.
    ''' </summary>
    Private myEvents As New ContainableEvents

#Region "attributes"
    ''' <summary>
    ''' This is the grid's data source, and ShowMessages replaces it whole; adding to or removing
    ''' from it updates the grid without a reload.
    ''' </summary>
    Private m_Messages As System.ComponentModel.BindingList(Of galrarix.soltetia.CoreStd.Message)
    Private svc As ServiceStd.IServiceMessage
    ''' <summary>
    ''' Properties reads this on every access, so the host sees the value set most recently before
    ''' it asks.
    ''' </summary>
    Private m_TitreFormulaire As String

#End Region

#Region "properties"
    Public Property TitreFormulaire As String
        Get
            Return m_TitreFormulaire
        End Get
        Set(value As String)
            m_TitreFormulaire = value
        End Set
    End Property
#End Region

#Region "constructors"
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' One service instance per control, used by every load, insert, update and delete.
        svc = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceMessage
        ' Turned off so that only the columns from CreateColumns appear, instead of one column per
        ' bound property of Message.
        DataGridView1.AutoGenerateColumns = False

        ' Initialiser la grille
        DataGridView1.EnableHeadersVisualStyles = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        ' The columns are created before any data source is set, so ShowMessages binds to them
        ' through DataPropertyName.
        Me.CreateColumns()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

#Region "Evènements déclenchés par les infragistics"

    Private Sub btnAjouter_Click(sender As Object, e As EventArgs) Handles btnAjouter.Click
        ' A failure in Ajouter, including one from the service, shows in a box titled with the
        ' action instead of escaping the click.
        Try
            Me.Ajouter()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Ajouter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Sub btnModifier_Click(sender As Object, e As EventArgs) Handles btnModifier.Click
        Try
            ' Gives Nothing unless exactly one bound row is selected, in which case the click does
            ' nothing.
            Dim tmpMessage = Me.GetSelectedMessage
            If tmpMessage IsNot Nothing Then Me.Modifier(tmpMessage)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub
    Private Sub btnSupprimer_Click(sender As Object, e As EventArgs) Handles btnSupprimer.Click
        Try
            Dim tmpMessage = Me.GetSelectedMessage
            If tmpMessage IsNot Nothing Then Me.Supprimer(tmpMessage)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
#End Region


#Region "methods"
    Sub Ajouter()


        Dim myCtrlMessage As New CtrlMessage
        ' The editor is loaded before the container shows it.
        myCtrlMessage.PerformLoad()
        Using myFrmContainer As New FrmContainer(myCtrlMessage)

        If myFrmContainer.ShowDialog = DialogResult.OK Then
            ' Copies the editor's values into CurrentMessage before that object is read.
            myCtrlMessage.updateMessage()

            Dim tmpMessage = myCtrlMessage.CurrentMessage
            ' The id returned by the insert is stored on the object before it is added, so the new
            ' row shows that id.
            tmpMessage.IdMessage = svc.InsertMessage(tmpMessage)

            m_Messages.Add(tmpMessage)
        End If
        End Using


    End Sub
    Sub Modifier(tmpMessage As galrarix.soltetia.CoreStd.Message)

        Dim myCtrlMessage As New CtrlMessage
        myCtrlMessage.PerformLoad()
        ' tmpMessage is the grid's bound item, so the editor works on that same instance.
        myCtrlMessage.CurrentMessage = tmpMessage
        myCtrlMessage.ShowMessage()
        Using myFrmContainer As New FrmContainer(myCtrlMessage)

        If myFrmContainer.ShowDialog = DialogResult.OK Then
            myCtrlMessage.updateMessage()
            tmpMessage = myCtrlMessage.CurrentMessage

            Try
                ' The bound item already holds the edits, so success needs only a Refresh below to
                ' redraw the row.
                svc.UpdateMessage(tmpMessage)
            Catch
                ' The bound item already holds the dialog values; reload so the grid matches the store.
                ShowMessages()
                ' Rethrown so the caller's handler reports the failure.
                Throw
            End Try
            Me.DataGridView1.Refresh()
        End If
        End Using

    End Sub
    Sub Supprimer(tmpMessage As galrarix.soltetia.CoreStd.Message)
        Dim msg As String = String.Format("Confirmez-vous la suppression du Message sélectionné ({0})?", tmpMessage.Titre)
        ' Button2 (No) is the default, so pressing Enter does not delete.
        If MessageBox.Show(msg, "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            ' The service delete runs first; if it throws, the row stays in the list.
            svc.DeleteMessage(tmpMessage)
            m_Messages.Remove(tmpMessage)
        End If

    End Sub
    Function CreateColumn(name As String, headerText As String, boundProperty As String) As DataGridViewTextBoxColumn
        Dim ret As New DataGridViewTextBoxColumn
        With ret
            .Name = name
            .DataPropertyName = boundProperty
            .HeaderText = headerText
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With

        Return ret

    End Function
    Private Function CreateCheckBoxColumn(name As String, headerText As String, boundProperty As String) As DataGridViewCheckBoxColumn
        Dim ret As New DataGridViewCheckBoxColumn
        With ret
            .Name = name
            .DataPropertyName = boundProperty
            .HeaderText = headerText
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With

        Return ret

    End Function
    Public Sub CreateColumns()

        With Me
            .colIdMessage = .CreateColumn("colIdMessage", "Id Message", "IdMessage")
            .colStatutAffichage = .CreateCheckBoxColumn("colStatutAffichage", "Affichage", "StatutAffichage")
            .colLibelle = .CreateColumn("colLibelle", "Titre", "Titre")

            .colDateEvt = .CreateColumn("colDateEvt", "Date evenement", "DateEvt")
            ' An empty DataPropertyName leaves this column unbound; its text comes from
            ' DataGridView_CellValueNeeded.
            .colTypeMessage = .CreateColumn("colTypeMessage", "Type message", "")
            .colDebutAffichage = .CreateColumn("colDebutAffichage", "Début affichage", "DebutAffichage")
            .colFinAffichage = .CreateColumn("colFinAffichage", "Fin affichage", "FinAffichage")
            ' The title column takes the width the other columns leave.
            .colLibelle.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .colStatutAffichage.ReadOnly = True

            ' The order in this array sets the display order: Id, Type, Titre, Date, Affichage,
            ' Début, Fin, which is not the order in which the columns were created.
            .DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colIdMessage, Me.colTypeMessage, Me.colLibelle, Me.colDateEvt, Me.colStatutAffichage, Me.colDebutAffichage, Me.colFinAffichage})



        End With
    End Sub
    Public Sub ShowMessages()
        ' Each call builds a new list from the service, discarding any local list and rebinding
        ' the grid.
        m_Messages = New CoreStd.SortableBindingList(Of CoreStd.Message)(svc.GetMessageList)


        Me.DataGridView1.DataSource = m_Messages

    End Sub
#End Region

    Private Function GetSelectedMessage() As galrarix.soltetia.CoreStd.Message
        Dim ret As galrarix.soltetia.CoreStd.Message = Nothing

        ' Zero or several selected rows give Nothing, so callers must handle a Nothing result.
        If Me.DataGridView1.Rows.GetRowCount(Windows.Forms.DataGridViewElementStates.Selected) = 1 Then

            Dim row As DataGridViewRow = Me.DataGridView1.SelectedRows(0)
            ' A row with no bound item gives Nothing rather than a failed cast.
            If row.DataBoundItem IsNot Nothing Then
                ret = CType(row.DataBoundItem, galrarix.soltetia.CoreStd.Message)
            End If
        End If


        Return ret

    End Function

    Private Sub DataGridView_CellValueNeeded(sender As Object, e As DataGridViewCellValueEventArgs) Handles DataGridView1.CellValueNeeded

        Try
            ' Only the unbound type column is filled here; the other columns get their values
            ' through binding.
            If e.ColumnIndex = Me.colTypeMessage.Index Then

                If TypeOf (Me.DataGridView1.Rows(e.RowIndex).DataBoundItem) Is galrarix.soltetia.CoreStd.Message Then

                    Dim r As DataGridViewRow = Me.DataGridView1.Rows(e.RowIndex)
                    ' The stored TypeMessage is cast to MessageTypeEnum, and GetLibelle turns it
                    ' into the text shown in the cell.
                    Dim tmpType = CType(CType(r.DataBoundItem, CoreStd.Message).TypeMessage, CoreStd.MessageTypeEnum)
                    e.Value = CoreStd.MessageTypeEnumTools.GetLibelle(tmpType)

                End If
            End If

        Catch ex As Exception
            ' Errors while a cell value is supplied show in a box instead of propagating.
            MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub DataGridView_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        Try
            ' The wait cursor stays up while the editor for the selected message opens.
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

            Dim tmpMessage = Me.GetSelectedMessage
            If tmpMessage IsNot Nothing Then Me.Modifier(tmpMessage)

            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Dim colIdMessage As System.Windows.Forms.DataGridViewTextBoxColumn
    Dim colLibelle As System.Windows.Forms.DataGridViewTextBoxColumn
    Dim colStatutAffichage As System.Windows.Forms.DataGridViewCheckBoxColumn
    Dim colDateEvt As System.Windows.Forms.DataGridViewTextBoxColumn
    Dim colTypeMessage As System.Windows.Forms.DataGridViewTextBoxColumn
    Dim colDebutAffichage As System.Windows.Forms.DataGridViewTextBoxColumn
    Dim colFinAffichage As System.Windows.Forms.DataGridViewTextBoxColumn

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged

        ' Uses the same exactly-one-row test as GetSelectedMessage, so the buttons are enabled
        ' only when a target exists.
        If Me.DataGridView1.Rows.GetRowCount(Windows.Forms.DataGridViewElementStates.Selected) = 1 Then
            Me.btnModifier.Enabled = True
            Me.btnSupprimer.Enabled = True
        Else
            Me.btnModifier.Enabled = False
            Me.btnSupprimer.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Nothing is checked or saved here, so the host's OK always goes ahead.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return True
    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    ''' <summary>
    ''' A new ContainableProperties is built on every read and picks up the current title.
    ''' </summary>
    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Dim ret As New ContainableProperties
            ret.AffichageBoutonFermer = True
            ret.Title = m_TitreFormulaire
            ' The host shows no accept button for this list, only the close button.
            ret.NoAcceptBouton = True


            Return ret
        End Get
    End Property

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property
End Class
