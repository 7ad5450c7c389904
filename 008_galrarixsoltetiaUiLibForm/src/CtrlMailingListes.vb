' A user control that lists mailing lists in a grid, lets the user pick one for editing or
' deletion, and plugs into a container window through IContainable. The constructor gets the
' mailing service, styles the grid and builds its two columns. ShowListes must be called to load
' and bind the data. Grid selection drives the buttons: they are enabled only when exactly one row
' is selected. GetSelectedListe returns that row's item, which the click and double-click handlers
' pass on, showing any exception in a message box.
Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Public Class CtrlMailingListes
    Implements IContainable

#Region "Declaration des Services"
    ''' <summary>
    ''' Holds the rows shown in the grid; it is Nothing until ShowListes runs and is replaced on
    ''' each call.
    ''' </summary>
    Private m_Listes As BindingList(Of MailingListe)
    ''' <summary>
    ''' Created once in the constructor; ShowListes reads the lists from it.
    ''' </summary>
    Dim svc As IServiceMailing
    Private _helper As MailingHelper = New MailingHelper

#End Region

#Region "Declararion des Columns"
    ''' <summary>
    ''' Kept as fields so CreateColumns can adjust them after they are built.
    ''' </summary>
    Dim colId As DataGridViewTextBoxColumn
    Dim colLibelle As DataGridViewTextBoxColumn

#End Region

#Region "Constructeur"
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        svc = ServiceFactory.CreateServiceMailing
        ' With auto-generation off, only the two columns added by CreateColumns appear, whatever
        ' other properties MailingListe exposes.
        DataGridView1.AutoGenerateColumns = False
        DataGridView1.EnableHeadersVisualStyles = False
        ' Rows alternate between Bisque and Beige.
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Columns are added here before any data is bound; ShowListes only sets DataSource.
        CreateColumns()
    End Sub
#End Region

#Region "Gestion des Menus"
    Private Sub btnAjouter_Click(sender As Object, e As EventArgs) Handles btnAjouter.Click
        Try
            Ajouter()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Ajouter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Sub btnModifier_Click(sender As Object, e As EventArgs) Handles btnModifier.Click
        Try
            ' Nothing when zero or several rows are selected, so the click then does nothing.
            Dim tmpListe1 As MailingListe = GetSelectedListe()
            If tmpListe1 IsNot Nothing Then
                Modifier(tmpListe1)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub btnSupprimer_Click(sender As Object, e As EventArgs) Handles btnSupprimer.Click
        Try
            Dim tmpListe2 As MailingListe = GetSelectedListe()
            If tmpListe2 IsNot Nothing Then
                Supprimer(tmpListe2)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    'Zone d interface CRUD
    Public Sub Ajouter()
    End Sub

    Public Sub Modifier(ByVal tmpListe As MailingListe)
    End Sub

    Public Sub Supprimer(ByVal tmpListe As MailingListe)
    End Sub

#End Region

#Region "Columns gestion"
    ''' <summary>
    ''' DataPropertyName links the column to a property of the bound item by name; a name matching
    ''' no property leaves the column blank.
    ''' </summary>
    Public Function CreateColumn(ByVal name As String, ByVal headerText As String, ByVal boundProperty As String) As DataGridViewTextBoxColumn
        Dim newCol As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn()
        newCol.Name = name
        newCol.DataPropertyName = boundProperty
        newCol.HeaderText = headerText
        newCol.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Return newCol
    End Function
    Public Sub CreateColumns()
        colId = CreateColumn("colId", "N° Liste", "id_Liste")
        colLibelle = CreateColumn("colIdLibelle", "Libellé", "Libelle")
        ' The grid width is read once, at construction. For example, a 500-pixel grid gives 500 /
        ' 3 = 166.67, which CInt rounds to 167.
        colLibelle.MinimumWidth = CInt(DataGridView1.Width / 3)
        ' Fill gives this column the width left over by the Id column, while MinimumWidth stops it
        ' shrinking below a third of the grid.
        colLibelle.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        DataGridView1.Columns.AddRange(New DataGridViewColumn() {colId, colLibelle})
    End Sub
    Private Function CreateCheckBoxColumn(ByVal name As String, ByVal headerText As String, ByVal boundProperty As String) As DataGridViewCheckBoxColumn
        Dim newCol As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn()
        newCol.Name = name
        newCol.DataPropertyName = boundProperty
        newCol.HeaderText = headerText
        newCol.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        newCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Return newCol
    End Function
#End Region

#Region "Selection de liste et Dev enclancher par intéraction"
    Public Sub ShowListes()
        ' Wrapping the service result in a BindingList lets the grid reflect items added or
        ' removed through it; each call rebinds a new list.
        m_Listes = New BindingList(Of MailingListe)(svc.GetMailingListeList())
        DataGridView1.DataSource = m_Listes
    End Sub
    Private Function GetSelectedListe() As MailingListe
        ' Exactly one selected row is required, the same test SelectionChanged uses to enable the
        ' buttons; an unbound row also yields Nothing.
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            Dim currentRow As DataGridViewRow = DataGridView1.SelectedRows(0)
            If currentRow.DataBoundItem IsNot Nothing Then
                ' DirectCast throws if the bound item is not a MailingListe, and the calling
                ' handlers' Try blocks catch that.
                Return DirectCast(currentRow.DataBoundItem, MailingListe)
            End If
        End If
        Return Nothing
    End Function
    Private Sub DataGridView_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim tmpListe As MailingListe = GetSelectedListe()
            If tmpListe IsNot Nothing Then
                Modifier(tmpListe)
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ' Unlike the button handlers, this shows the full exception text, including the stack
            ' trace.
            MessageBox.Show(ex.ToString())
        End Try

    End Sub
    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        ' Keeps Modifier and Supprimer usable only when GetSelectedListe can return an item.
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            btnModifier.Enabled = True
            btnSupprimer.Enabled = True
        Else
            btnModifier.Enabled = False
            btnSupprimer.Enabled = False
        End If
    End Sub
#End Region

#Region "Interface conteneur"
    ''' <summary>
    ''' Methode pour activer depuis les outils de l'interface conteneur
    ''' Renvoi true si tout se passe bien pour pouvoir fermer les fenetres modales
    ''' par exemple (fenetres avec bouton OK)
    ''' </summary>
    ''' <returns>Renvoi true si tout se passe bien</returns>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        ' Returning True lets the container close a modal window without any check here.
        Return True
    End Function
    ''' <summary>
    ''' Utilisé pour retraiter les fermetures
    ''' de l'interface conteneur : Verif avant fermeture par example
    ''' </summary>
    ''' <returns>True si tous se passe bien </returns>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function
    ''' <summary>
    ''' Ensemble de propriété pour adapter l'interface 
    ''' conteneur ex titre et afficahge d un bouton 
    ''' fermer dans la Tilebar
    ''' </summary>
    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            ' A new object is built on every read, so changes the container makes to a returned
            ' instance are not kept.
            Dim objProperties As New ContainableProperties
            objProperties.AffichageBoutonFermer = True
            objProperties.Title = "Gestion des Listes..."
            objProperties.AffichageBoutonFermer = True
            Return objProperties
        End Get
    End Property
    ''' <summary>
    ''' Permet de définir un evenement depuis le user control
    ''' vers le form conteneur 
    ''' </summary>
    Private myEvents As New ContainableEvents
    ''' <summary>
    ''' Returns the same instance on every read, so the container and this control share one event
    ''' object.
    ''' </summary>
    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property
#End Region

End Class
