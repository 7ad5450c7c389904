' Shows the lines of one invoice in a grid and lets the user add, edit or delete the selected
' line. The service comes from ServiceFactory at construction, and every read and write goes
' through it. A Show method wraps the fetched lines in a SortableBindingList, which serves both as
' m_FactLignes and as the grid's DataSource, so adding to or removing from that list changes the
' grid directly. Adding and editing open a CtrlFactLigne inside a FrmContainer dialog and save
' only when it returns OK. Ajouter and Supprimer change m_FactLignes, so a Show method must have
' run before them.
Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

Public Class CtrlFactLignes : Implements IContainable

    ''' <summary>
    ''' One instance is created with the control and returned by every read of CustomEvents.
    ''' </summary>
    Private myEvents As New ContainableEvents

    ''' <summary>
    ''' Replaced on every Show call, so it holds only the rows of the last fetch.
    ''' </summary>
    Private m_FactLignes As BindingList(Of FactLigne)
    Private svcFactLigne As IServiceFactLigne

    ''' <summary>
    ''' Read by Properties each time the container asks for it, so it must be set before the
    ''' container reads the properties.
    ''' </summary>
    Private m_TitreFormulaire As String

    ''' <summary>
    ''' Filled by CreateColumns from the constructor.
    ''' </summary>
    Private colNumLigne As DataGridViewTextBoxColumn
    Private colNumFact As DataGridViewTextBoxColumn
    Private colLibelleLigne As DataGridViewTextBoxColumn
    Private colMontantUnitaire As DataGridViewTextBoxColumn
    Private colQuantite As DataGridViewTextBoxColumn
    Private colTva As DataGridViewTextBoxColumn

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        InitialiseInterface()

        ' With automatic generation off, the grid shows only the six columns from CreateColumns
        ' and not one column per FactLigne property.
        DataGridView1.AutoGenerateColumns = False
        DataGridView1.EnableHeadersVisualStyles = False
        ' Rows alternate between Bisque and Beige.
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        ' Columns are added before any DataSource is set, and they bind later by DataPropertyName.
        CreateColumns()

    End Sub

    Private Sub InitialiseInterface()

        svcFactLigne = ServiceFactory.CreateServiceFactLigne

    End Sub

    Public Property TitreFormulaire As String
        Get
            Return m_TitreFormulaire
        End Get
        Set(ByVal value As String)
            m_TitreFormulaire = value
        End Set
    End Property

    Private Sub btnAjouter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAjouter.Click
        Try
            ' The selected line supplies only its invoice header id for the new line. With no
            ' single selection, the click does nothing.
            Dim myFactLigne As FactLigne = GetSelectedFactLigne()

            If Not myFactLigne Is Nothing Then
                Ajouter(myFactLigne)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Ajouter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnModifier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModifier.Click
        Try
            Dim myFactLigne As FactLigne = GetSelectedFactLigne()

            If Not myFactLigne Is Nothing Then
                Modifier(myFactLigne)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnSupprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSupprimer.Click
        Try
            Dim myFactLigne As FactLigne = GetSelectedFactLigne()

            If Not myFactLigne Is Nothing Then
                Supprimer(myFactLigne)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnAfficher_Click(sender As Object, e As EventArgs) Handles btnAfficher.Click
        AfficheListeFactLigne()
    End Sub

    Private Sub AfficheListeFactLigne()

        ' Empty or non-numeric text keeps the current grid and flags the box instead. The text
        ' is parsed as an Integer before it reaches ShowFactLignesByNumFac.
        Try
            Dim numFacture As Integer
            If Integer.TryParse(txtNumFacture.Text, numFacture) Then
                ShowFactLignesByNumFac(numFacture)
            Else
                ErrorProvider1.SetError(txtNumFacture, "N° facture obligatoire")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Afficher", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub txtNumFacture_KeyUp(sender As Object, e As KeyEventArgs) Handles txtNumFacture.KeyUp
        ' KeyUp on Enter runs the same path as the Afficher button.
        If e.KeyCode = Keys.Enter Then
            AfficheListeFactLigne()
        End If

    End Sub

    Private Sub txtNumFacture_TextChanged(sender As Object, e As EventArgs) Handles txtNumFacture.TextChanged
        ' Any edit of the number clears the flag that AfficheListeFactLigne sets for empty or
        ' non-numeric text.
        ErrorProvider1.SetError(txtNumFacture, String.Empty)
    End Sub

    ''' <summary>
    ''' Opens the line dialog on a new line tied to the same invoice header as _ligne. Nothing is
    ''' saved unless the dialog returns OK.
    ''' </summary>
    Public Sub Ajouter(ByVal _ligne As FactLigne)

        ' Ajouter and Modifier prepare the dialog in the same order: PerformLoad, then
        ' CurrentFactLigne, then ShowFactLigne, then the container.
        Dim myFormControl As New CtrlFactLigne
        myFormControl.PerformLoad()

        Dim tmpFactLigne As New FactLigne
        tmpFactLigne.IdFactEntete = _ligne.IdFactEntete
        ' Besides the header id, the new line starts with both linked-event fields at 0.
        tmpFactLigne.IdEvtLie = 0
        tmpFactLigne.TypeEvtLie = 0

        tmpFactLigne.IdFactEntete = _ligne.IdFactEntete

        myFormControl.CurrentFactLigne = tmpFactLigne
        myFormControl.ShowFactLigne()

        ' Using disposes the dialog whether it returns OK or not. On any other result, nothing is
        ' inserted and the list is unchanged.
        Using myForm As New FrmContainer(myFormControl)

        If myForm.ShowDialog() = DialogResult.OK Then

            ' updateFactLigne runs before CurrentFactLigne is read back and sent to the service.
            myFormControl.updateFactLigne()
            tmpFactLigne = myFormControl.CurrentFactLigne

            ' The id is only known after the insert, which returns the id it gave the new row.
            tmpFactLigne.IdLigne = svcFactLigne.InsertFactLigne(tmpFactLigne)

            ' Adding to the bound list makes the row appear in the grid without a new fetch.
            m_FactLignes.Add(tmpFactLigne)

        End If
        End Using

    End Sub

    ''' <summary>
    ''' tmpFactLigne is the grid row's own bound object, so an update changes no list membership.
    ''' Only a save through the service and a repaint follow OK.
    ''' </summary>
    Public Sub Modifier(ByVal tmpFactLigne As FactLigne)

        Dim myFormControl As New CtrlFactLigne

        myFormControl.PerformLoad()

        myFormControl.CurrentFactLigne = tmpFactLigne
        myFormControl.ShowFactLigne()

        Using myForm As New FrmContainer(myFormControl)

        If myForm.ShowDialog = DialogResult.OK Then

            myFormControl.updateFactLigne()
            tmpFactLigne = myFormControl.CurrentFactLigne

            svcFactLigne.UpdateFactLigne(tmpFactLigne)
            ' The list raises no change for this edit, so the grid is repainted by hand.
            DataGridView1.Refresh()

        End If
        End Using

    End Sub

    Public Sub Supprimer(ByVal tmpFactLigne As FactLigne)

        ' For a line whose LibelleLigne is "Port", the question ends with "(Port)?".
        Dim message As String = String.Format("Confirmez-vous la suppression de la ligne de facture sélectionnée ({0})?", tmpFactLigne.LibelleLigne)

        ' The second button, No, is the default, so pressing Enter does not delete.
        If MessageBox.Show(message, "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

            ' The service delete runs before the list removal. If it throws, the row stays in the
            ' grid and the caller's Catch shows the message.
            svcFactLigne.DeleteFactLigne(tmpFactLigne)
            m_FactLignes.Remove(tmpFactLigne)

        End If

    End Sub

    ''' <summary>
    ''' Builds an unattached text column bound by DataPropertyName to boundProperty, sized to all
    ''' its cells and centred.
    ''' </summary>
    Public Function CreateColumn(ByVal name As String, ByVal headerText As String, ByVal boundProperty As String) As DataGridViewTextBoxColumn

        Dim myColumn As New DataGridViewTextBoxColumn

        myColumn.Name = name
        myColumn.DataPropertyName = boundProperty
        myColumn.HeaderText = headerText
        myColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        myColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Return myColumn

    End Function

    Public Sub CreateColumns()

        ' Création des colonnes

        colNumLigne = CreateColumn("colNumLigne", "Num Ligne", "NumLigne")
        colNumFact = CreateColumn("colNumFact", "N° Facture", "NumFacture")
        colLibelleLigne = CreateColumn("colLibelleLigne", "Descriptif", "LibelleLigne")
        colMontantUnitaire = CreateColumn("colMontantUnitaire", "Montant Unitaire", "MontantUnitaire")
        colQuantite = CreateColumn("colQuantite", "Quantité", "Quantite")
        colTva = CreateColumn("colTva", "Taux TVA", "TauxTva")


        ' The description column alone takes up the remaining width; the other columns fit their
        ' contents.
        colLibelleLigne.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        ' The array order is the display order, from line number to VAT rate.
        DataGridView1.Columns.AddRange(New DataGridViewTextBoxColumn() {colNumLigne, colNumFact, colLibelleLigne, colMontantUnitaire, colQuantite, colTva})

    End Sub

    Public Sub ShowFactLignes()

        ' Fetches every line with no invoice filter. A new list each time drops earlier rows and
        ' any sort.
        m_FactLignes = New SortableBindingList(Of FactLigne)(svcFactLigne.GetFactLigneList())
        DataGridView1.DataSource = m_FactLignes

    End Sub

    Public Sub ShowFactLignesByNumFac(ByVal _numFacture As Integer)

        ' The invoice number has already been parsed as an Integer by AfficheListeFactLigne.
        m_FactLignes = New SortableBindingList(Of FactLigne)(svcFactLigne.GetFactLigneListByNumFacture(_numFacture))
        DataGridView1.DataSource = m_FactLignes
    End Sub

    Private Function GetSelectedFactLigne() As FactLigne

        ' Returns Nothing unless exactly one row is selected. It also returns Nothing for a row
        ' with no bound item, such as the grid's new-row placeholder.
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            Dim row As DataGridViewRow = DataGridView1.SelectedRows(0)
            If row.DataBoundItem IsNot Nothing Then
                Return CType(row.DataBoundItem, FactLigne)
            Else
                Return Nothing
            End If

        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' A double-click is a shortcut to Modifier on the single selected row, with the wait cursor
    ''' shown while the dialog runs.
    ''' </summary>
    Private Sub DataGridView_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        Try

            Cursor.Current = Cursors.WaitCursor

            Dim myFactLigne As FactLigne = GetSelectedFactLigne()
            If Not myFactLigne Is Nothing Then
                Modifier(myFactLigne)
            End If

            Cursor.Current = Cursors.Default

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        ' All three buttons are enabled together only while exactly one row is selected, matching
        ' the check in GetSelectedFactLigne.
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            btnAjouter.Enabled = True
            btnModifier.Enabled = True
            btnSupprimer.Enabled = True
        Else
            btnAjouter.Enabled = False
            btnModifier.Enabled = False
            btnSupprimer.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Every line is saved as soon as its own dialog closes, so there is nothing left to check or
    ''' save on OK.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK

        Return True

    End Function

    ''' <summary>
    ''' Builds a new object on each read, with the close button shown and the current
    ''' TitreFormulaire as the title.
    ''' </summary>
    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get

            Dim prm As New ContainableProperties
            prm.AffichageBoutonFermer = True
            prm.Title = m_TitreFormulaire

            Return prm
        End Get
    End Property

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing

        Return True

    End Function

    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

End Class
