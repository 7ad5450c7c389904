Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.CoreStd

''' <summary>
''' Grid-based editor for mailing subscribers. The toolbar buttons and a double-click all resolve
''' the single selected row to its bound MailingSuscriber before calling Modifier or Supprimer. The
''' IContainable members give a host container the title, close-button flag, events and OK/closing
''' answers.
''' </summary>
Public Class CtrlMailingSuscribers
    Inherits UserControl
    Implements IContainable

    ''' <summary>
    ''' Replaced wholesale on each ShowSuscribers call and used directly as the grid's DataSource,
    ''' so the grid always shows the latest list fetched.
    ''' </summary>
    Private m_Suscribers As BindingList(Of MailingSuscriber)
    ''' <summary>
    ''' Created once in the constructor; ShowSuscribers relies on it being set.
    ''' </summary>
    Private svc As IServiceMailing

    Private _helper As New MailingHelper
#Region " Constructeur "

    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        svc = ServiceFactory.CreateServiceMailing()

        ' With auto-generation off, only the columns added by CreateColumns appear, even though
        ' the data source exposes other properties.
        DataGridView1.AutoGenerateColumns = False
        ' Turning off header visual styles lets custom header styling apply instead of the system
        ' theme.
        DataGridView1.EnableHeadersVisualStyles = False

        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' CreateColumns reads DataGridView1.Width, so it must run after InitializeComponent has
        ' sized the grid.
        CreateColumns()

    End Sub

#End Region

#Region "Gestion des événements de la toolStrip"

    Private Sub btnAjouter_Click(sender As Object, e As EventArgs) Handles btnAjouter.Click
        Try
            Ajouter()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Ajouter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnModifier_Click(sender As Object, e As EventArgs) Handles btnModifier.Click
        Try
            ' GetSelectedSuscriber gives Nothing unless exactly one row is selected, so zero or
            ' several selected rows do nothing.
            Dim tmpSuscriber As MailingSuscriber = GetSelectedSuscriber()
            If tmpSuscriber IsNot Nothing Then Modifier(tmpSuscriber)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnSupprimer_Click(sender As Object, e As EventArgs) Handles btnSupprimer.Click
        Try
            Dim tmpSuscriber As MailingSuscriber = GetSelectedSuscriber()
            If tmpSuscriber IsNot Nothing Then Supprimer(tmpSuscriber)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "Operations"

    Public Sub Ajouter()
    End Sub

    Public Sub Modifier(ByVal tmpSuscriber As MailingSuscriber)
    End Sub

    Public Sub Supprimer(ByVal tmpSuscriber As MailingSuscriber)

    End Sub

#End Region

#Region "Populate"

    Public Function CreateColumn(ByVal name As String, ByVal headerText As String, ByVal boundProperty As String) As DataGridViewTextBoxColumn
        Dim column As New DataGridViewTextBoxColumn()
        column.Name = name
        column.DataPropertyName = boundProperty
        column.HeaderText = headerText
        column.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells

        Return column

    End Function

    Dim colId As DataGridViewTextBoxColumn
    Dim colLibelle As DataGridViewTextBoxColumn

    Public Sub CreateColumns()

        colId = CreateColumn("colId", "N° Suscriber", "id_Suscriber")
        colLibelle = CreateColumn("colIdLibelle", "Libellé", "Libelle")

        ' Width is taken at creation time: a 600-pixel grid gives 200, and 301 gives 100.33, which
        ' CInt rounds to 100. Fill then lets this column take the remaining space.
        colLibelle.MinimumWidth = CInt(DataGridView1.Width / 3)
        colLibelle.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        DataGridView1.Columns.AddRange(colId, colLibelle)

    End Sub

    Private Function CreateCheckBoxColumn(ByVal name As String, ByVal headerText As String, ByVal boundProperty As String) As DataGridViewCheckBoxColumn
        Dim column As New DataGridViewCheckBoxColumn()
        column.Name = name
        column.DataPropertyName = boundProperty
        column.HeaderText = headerText
        column.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Return column
    End Function


    Public Sub ShowSuscribers()
        ' Wraps the list returned by the service in a new BindingList, and rebinding drops any
        ' previous list.
        m_Suscribers = New BindingList(Of MailingSuscriber)(svc.GetMailingSuscriberList())
        DataGridView1.DataSource = m_Suscribers
    End Sub

    Private Function GetSelectedSuscriber() As MailingSuscriber
        Dim tmpSuscriber As MailingSuscriber = Nothing
        ' Counts selected rows. Only when exactly one is selected is SelectedRows(0) read. A row
        ' without a bound item stays Nothing, and the CType throws if the item is another type,
        ' which the calling handlers catch.
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            Dim row As DataGridViewRow = DataGridView1.SelectedRows(0)
            If row.DataBoundItem IsNot Nothing Then
                tmpSuscriber = CType(row.DataBoundItem, MailingSuscriber)
            End If
        End If

        Return tmpSuscriber
    End Function

    Private Sub DataGridView_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        Try
            ' Shows the wait cursor while Modifier runs for the double-clicked selection.
            Cursor.Current = Cursors.WaitCursor
            Dim tmpSuscriber As MailingSuscriber = GetSelectedSuscriber()
            If tmpSuscriber IsNot Nothing Then Modifier(tmpSuscriber)

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        ' Uses the same exactly-one-row test as GetSelectedSuscriber, so the buttons are enabled
        ' only when a click would find a subscriber.
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            btnModifier.Enabled = True
            btnSupprimer.Enabled = True
        Else
            btnModifier.Enabled = False
            btnSupprimer.Enabled = False
        End If

    End Sub

#End Region

#Region "Methodes Interface"

    ''' <summary>
    ''' Always accepts OK, as PerformClosing always accepts closing.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return True

    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            ' A new instance is built on every read, so changes a caller makes to the returned
            ' object are not kept.
            Dim _ContainableProperties As New ContainableProperties

            _ContainableProperties.AffichageBoutonFermer = True
            _ContainableProperties.Title = "Gestion des Suscribers..."
            _ContainableProperties.AffichageBoutonFermer = True

            Return _ContainableProperties
        End Get

    End Property

    ''' <summary>
    ''' A single instance for the control's lifetime; every CustomEvents read returns this same
    ''' object.
    ''' </summary>
    Private myEvents As New ContainableEvents
    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get

    End Property

#End Region


End Class
