' A WinForms user control that lists messages in a grid with alternating row colours and lets the
' user edit one by double-clicking it. The constructor gets a message service from ServiceFactory
' and builds the columns. ShowMessages loads messages through that service and binds them to the
' grid. Two unbound columns get their text from the bound Message in CellValueNeeded. After an
' edit is confirmed and saved through the same service, the grid is refreshed and
' MessagesAlerteChanged is raised.
Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

Public Class CtrlGridMessages

    ' *** Events ***
    Public Event MessagesAlerteChanged As EventHandler

#Region "Champ / Propriétés"
    ' *********** Proprietes ************
#Region "Champ / Propriétés"
    ' *********** Proprietes ************
    Private m_Messages As BindingList(Of Message)

    ' *** Services ***
    Private svc As IServiceMessage

#End Region


#End Region


#Region "Constructeurs"

    Sub New()
        InitializeComponent()

        ' The same service instance is used both to load the list and to save edits.
        Me.svc = ServiceFactory.CreateServiceMessage()

        ' Only the columns added in CreateColumns are shown; without this, binding would also add
        ' a column for each public Message property.
        DataGridView1.AutoGenerateColumns = False
        DataGridView1.EnableHeadersVisualStyles = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        CreateColumns()
    End Sub

#End Region

#Region "Méthodes privées"
    ''' <summary>
    ''' Binds the column to boundProperty through DataPropertyName. An empty name leaves the column
    ''' unbound, so its cell text has to be set in CellValueNeeded.
    ''' </summary>
    Public Function CreateColumn(ByVal name As String, ByVal headerText As String, ByVal boundProperty As String) As DataGridViewTextBoxColumn
        ' Create column containing items' names
        Dim column As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn()
        column.Name = name
        column.DataPropertyName = boundProperty
        column.HeaderText = headerText
        column.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Return column
    End Function

    ''' <summary>
    ''' Same as CreateColumn, but builds a check box column for a Boolean property.
    ''' </summary>
    Private Function CreateCheckBoxColumn(ByVal name As String, ByVal headerText As String, ByVal boundProperty As String) As DataGridViewCheckBoxColumn
        ' Create column containing items' names
        Dim column As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn()
        column.Name = name
        column.DataPropertyName = boundProperty
        column.HeaderText = headerText
        column.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Return column
    End Function

    ''' <summary>
    ''' The columns are kept in fields so that CellValueNeeded can compare e.ColumnIndex with their
    ''' Index.
    ''' </summary>
    Private colIdMessage As DataGridViewTextBoxColumn

    Private colLibelle As DataGridViewTextBoxColumn
    Private colStatutAffichage As DataGridViewCheckBoxColumn

    Private colDateEvt As DataGridViewTextBoxColumn
    Private colTypeMessage As DataGridViewTextBoxColumn

    Private colDebutAffichage As DataGridViewTextBoxColumn
    Private colFinAffichage As DataGridViewTextBoxColumn


    Sub CreateColumns()
        colIdMessage = CreateColumn("colIdMessage", "Id Message", "IdMessage")
        colStatutAffichage = CreateCheckBoxColumn("colStatutAffichage", "Affichage", "StatutAffichage")
        colLibelle = CreateColumn("colLibelle", "Descriptif", "Titre")
        ' No bound property here or for the type column; both are filled from the Message in
        ' CellValueNeeded.
        colDateEvt = CreateColumn("colDateEvt", "Date evenement", "")
        colTypeMessage = CreateColumn("colTypeMessage", "Type message", "")
        colDebutAffichage = CreateColumn("colDebutAffichage", "Début affichage", "DebutAffichage")
        colFinAffichage = CreateColumn("colFinAffichage", "Fin affichage", "FinAffichage")
        colLibelle.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        ' Add columns to grid
        colStatutAffichage.ReadOnly = True
        ' The array order sets the display order: date, description, type.
        DataGridView1.Columns.AddRange(New DataGridViewColumn() _
        {colDateEvt, colLibelle, colTypeMessage})
    End Sub

#End Region

#Region "Méthodes publiques"
    Public Shadows Sub ShowMessages()
        ' The period bounds are today at midnight and tomorrow at midnight, whatever the current
        ' time. For example, at 15:30 the call passes today 00:00 and tomorrow 00:00. A new list
        ' replaces the data source on each call.
        Me.m_Messages = New SortableBindingList(Of Message)(svc.GetMessagesByStatutAndPeriodeAffichage(True, DateTime.Now.Date, DateTime.Now.AddDays(1).Date))
        Me.DataGridView1.DataSource = Me.m_Messages
    End Sub

#Region "Event Handler"
    Private Function GetSelectedMessage() As Message
        ' Returns a message only when exactly one row is selected and that row has a bound item.
        ' No selection or several selected rows give Nothing.
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            Dim row As DataGridViewRow = DataGridView1.SelectedRows(0)
            If IsNothing(row.DataBoundItem) = False Then
                Return CType(row.DataBoundItem, Message)
            End If
        End If

        Return Nothing
    End Function
#End Region
#End Region

#Region "Events handler"
    Private Sub DataGridView_CellValueNeeded(sender As Object, e As DataGridViewCellValueEventArgs) Handles DataGridView1.CellValueNeeded
        Try
            ' TypeMessage is a Short, so it is cast to MessageTypeEnum to get its label. Two
            ' spaces are added on each side of the label.
            If e.ColumnIndex = colTypeMessage.Index Then
                If TypeOf DataGridView1.Rows(e.RowIndex).DataBoundItem Is Message Then
                    Dim row As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
                    Dim typemessage As Short = CType(row.DataBoundItem, Message).TypeMessage
                    e.Value = "  " & MessageTypeEnumTools.GetLibelle(CType(typemessage, MessageTypeEnum)) & "  "
                End If
            End If
            ' Concatenating the DateTime converts it with the current culture's default date and
            ' time format.
            If e.ColumnIndex = colDateEvt.Index Then
                If TypeOf DataGridView1.Rows(e.RowIndex).DataBoundItem Is Message Then
                    Dim row As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
                    Dim laDate As DateTime = (CType(row.DataBoundItem, Message).DateEvt)
                    e.Value = "  " & laDate & "  "
                End If
            End If
        Catch ex As Exception
            ' Any error is shown to the user instead of being rethrown from the grid event.
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub DataGridView_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        Try

            Dim theMessage As Message = GetSelectedMessage()
            If IsNothing(theMessage) = False Then
                ' The control is loaded before CurrentMessage is set, and ShowMessage runs after
                ' it so the new message is displayed.
                Dim theCtrl As New CtrlMessage()
                theCtrl.PerformLoad()
                theCtrl.CurrentMessage = theMessage
                theCtrl.ShowMessage()
                Using theFrm As New FrmContainer(theCtrl)
                ' Nothing is saved unless the dialog returns OK.
                If theFrm.ShowDialog = DialogResult.OK Then
                    theCtrl.updateMessage()
                    theMessage = theCtrl.CurrentMessage
                    Try
                        Me.svc.UpdateMessage(theMessage)
                    Catch
                        ' The bound item already holds the dialog values; reload so the grid matches the store.
                        ShowMessages()
                        ' The rethrow reaches the outer Catch, which shows the error, so Refresh
                        ' and the change event are skipped.
                        Throw
                    End Try
                    Me.DataGridView1.Refresh()
                    ' This is raised only after UpdateMessage succeeds, so listeners see saved
                    ' data.
                    RaiseEvent MessagesAlerteChanged(Me, EventArgs.Empty)
                End If
                End Using

            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

End Class
