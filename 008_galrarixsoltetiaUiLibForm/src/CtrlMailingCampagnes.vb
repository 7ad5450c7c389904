' A user control that shows mailing campaigns in a grid and sends the one selected campaign to
' add, modify or delete handlers, which are reached through buttons or a double-click. The
' constructor gets the mailing service and builds the grid's fixed columns. The grid stays empty
' until ShowCampagnes loads the campaign list from that service and binds it. Add, modify and
' delete errors are caught and shown in a message box. Selection changes switch the modify and
' delete buttons on or off, and the IContainable members let a host get this control's title,
' options and events.
Imports System.ComponentModel
Public Class CtrlMailingCampagnes
  Implements IContainable

#Region "Declaration"
  ''' <summary>
  ''' Replaced on each ShowCampagnes call, and the grid rows bind to its items, so
  ''' GetSelectedCampagne hands back these same objects.
  ''' </summary>
  Private m_Campagnes As BindingList(Of CoreStd.MailingCampagne)
  ''' <summary>
  ''' Set once in the constructor and used by ShowCampagnes to fetch the campaign list.
  ''' </summary>
  Private svc As ServiceStd.IServiceMailing
  Private _helper As New ServiceStd.MailingHelper
#End Region

#Region "New()"
  Public Sub New()

    ' Cet appel est requis par le concepteur.
    InitializeComponent()

    ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
    svc = ServiceStd.ServiceFactory.CreateServiceMailing
    ' Turned off so only the columns built by CreateColumns appear, not one for each public
    ' property of the bound campaign type.
    DataGridView1.AutoGenerateColumns = False
    DataGridView1.EnableHeadersVisualStyles = False
    DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
    DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
    CreateColumns()
  End Sub

#End Region

  Private Sub btnAjouter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAjouter.Click
    Try
      Ajouter()
    Catch ex As Exception
      MessageBox.Show(ex.Message, "Ajouter", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
  End Sub

  Private Sub btnModifier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModifier.Click
    Try
      Dim tmpCampagne As CoreStd.MailingCampagne = GetSelectedCampagne()
      If tmpCampagne IsNot Nothing Then
        Modifier(tmpCampagne)
      End If
    Catch ex As Exception
      MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
  End Sub

  Private Sub btnSupprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSupprimer.Click
    Try
      Dim tmpCampagne As CoreStd.MailingCampagne = GetSelectedCampagne()
      If tmpCampagne IsNot Nothing Then
        Supprimer(tmpCampagne)
      End If
    Catch ex As Exception
      MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
  End Sub

  Public Sub Ajouter()
  End Sub

  Public Sub Modifier(ByVal tmpCampagne As CoreStd.MailingCampagne)
  End Sub

  Public Sub Supprimer(ByVal tmpCampagne As CoreStd.MailingCampagne)
  End Sub

  ''' <summary>
  ''' Each cell shows the bound item's property named by boundProperty, through DataPropertyName,
  ''' and AllCells sizes the column to fit its header and its values.
  ''' </summary>
  Public Function CreateColumn(ByVal name As String, ByVal headerText As String, ByVal boundProperty As String) As DataGridViewTextBoxColumn
    Dim tmpCol As New DataGridViewTextBoxColumn
    tmpCol.Name = name
    tmpCol.DataPropertyName = boundProperty
    tmpCol.HeaderText = headerText
    tmpCol.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
    Return tmpCol
  End Function

  Private colId As DataGridViewTextBoxColumn
  Private colLibelle As DataGridViewTextBoxColumn

  Public Sub CreateColumns()
    colId = CreateColumn("colId", "N° Campagne", "id_campagne")
    colLibelle = CreateColumn("colIdLibelle", "Libellé", "Libelle")
    ' Width is read during construction, so the minimum is a third of the grid's designer width; a
    ' 600 px grid gives 200 px.
    colLibelle.MinimumWidth = CInt(DataGridView1.Width / 3)
    ' Fill gives this column whatever width colId leaves after it sizes to its content.
    colLibelle.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    DataGridView1.Columns.AddRange(New DataGridViewColumn() {colId, colLibelle})
  End Sub

  Private Function CreateCheckBoxColumn(ByVal name As String, ByVal headerText As String, ByVal boundProperty As String) As DataGridViewCheckBoxColumn
    Dim tmpCol As New DataGridViewCheckBoxColumn
    tmpCol.Name = name
    tmpCol.DataPropertyName = boundProperty
    tmpCol.HeaderText = headerText
    tmpCol.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
    tmpCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
    Return tmpCol
  End Function

  Public Sub ShowCampagnes()
    m_Campagnes = New BindingList(Of CoreStd.MailingCampagne)(svc.GetMailingCampagneList)
    ' Each call replaces the data source, so rows from an earlier load are dropped.
    DataGridView1.DataSource = m_Campagnes
  End Sub

  Private Function GetSelectedCampagne() As CoreStd.MailingCampagne
    ' Returns Nothing unless exactly one row is selected, or if that row has no bound item, so the
    ' callers then do nothing.
    If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
      Dim tmpRow As DataGridViewRow = DataGridView1.SelectedRows(0)
      If tmpRow.DataBoundItem IsNot Nothing Then
        Return DirectCast(tmpRow.DataBoundItem, CoreStd.MailingCampagne)
      End If
    End If
    Return Nothing
  End Function

  Private Sub DataGridView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
    Try
      ' Shows a wait cursor while Modifier runs on the selected campaign.
      Cursor.Current = Cursors.WaitCursor
      Dim tmpCampagne As CoreStd.MailingCampagne = GetSelectedCampagne()
      If tmpCampagne IsNot Nothing Then
        Modifier(tmpCampagne)
      End If
      Cursor.Current = Cursors.Default
    Catch ex As Exception
      ' Unlike the button handlers, this shows the full exception text, not just its message.
      MessageBox.Show(ex.ToString)
    End Try

  End Sub

  Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
    ' Same exactly-one-row rule as GetSelectedCampagne, so the buttons are off whenever zero rows
    ' or several rows are selected.
    If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
      btnModifier.Enabled = True
      btnSupprimer.Enabled = True
    Else
      btnModifier.Enabled = False
      btnSupprimer.Enabled = False
    End If
  End Sub

  ''' <summary>
  ''' One instance for the control's whole life, returned by CustomEvents on every read.
  ''' </summary>
  Private myEvents As New ContainableEvents
  ''' <summary>
  ''' Both return True, so the host is never stopped from confirming or closing.
  ''' </summary>
  Public Function PerformOK() As Boolean Implements IContainable.PerformOK
    Return True
  End Function
  Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
    Return True
  End Function
  Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
    Get
      ' A new properties object is built on every read, holding the title and the close-button
      ' flag.
      Dim tmpProp As New ContainableProperties
      tmpProp.AffichageBoutonFermer = True
      tmpProp.Title = "Gestion des campagnes..."
      tmpProp.AffichageBoutonFermer = True
      Return tmpProp
    End Get
  End Property
  Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
    Get
      Return myEvents
    End Get
  End Property

End Class
