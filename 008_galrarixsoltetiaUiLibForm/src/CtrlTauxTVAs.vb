' Shows TauxTVA items in a grid and lets the user add, edit and delete them. ShowTauxTVAs loads
' the list from the Facture2018 service into a sortable binding list that the grid is bound to.
' Add and edit open a CtrlTauxTVA entry control in a modal FrmContainer and write the result
' through the service. Delete goes through Facture2018Helper after a confirmation. Ajouter, and
' Supprimer when it reaches Remove, use m_TauxTVAs, so ShowTauxTVAs must have run first.
Imports System.ComponentModel
Imports galrarix.soltetia
Imports galrarix.soltetia.CoreStd

Imports galrarix.soltetia.ServiceStd

Public Class CtrlTauxTVAs
    Implements IContainable

    ''' <summary>
    ''' The same instance is returned on every read of CustomEvents, so a host always subscribes to
    ''' one object.
    ''' </summary>
    Private myEvents As New ContainableEvents
    ''' <summary>
    ''' Stays Nothing until ShowTauxTVAs runs. Because the grid is bound to it, Add and Remove here
    ''' add or remove grid rows.
    ''' </summary>
    Private m_TauxTVAs As BindingList(Of TauxTVA)
    ''' <summary>
    ''' Used only by Supprimer, for the deletion check and the delete itself.
    ''' </summary>
    Private m_helperFact2018 As New Facture2018Helper
    ''' <summary>
    ''' Listing, insert and update go through this service.
    ''' </summary>
    Private m_svcFact2018 As IServiceFacture2018
    Private m_TitreFormulaire As String

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' The service is created here so it exists before any load, add or edit.
        m_svcFact2018 = ServiceFactory.CreateServiceFacture2018

        ' With auto-generation off, binding the list shows only the columns from CreateColumns,
        ' not one per public property.
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DataGridView1.EnableHeadersVisualStyles = False
        Me.DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        Me.DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        CreateColumns()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
    End Sub

    Public Property TitreFormulaire As String
        Get
            Return m_TitreFormulaire
        End Get
        Set(value As String)
            m_TitreFormulaire = value
        End Set
    End Property

    Public Property AppContext As ParametrageGeneral

    ''' <summary>
    ''' The insert happens before the list add, so if the insert throws, the error is shown and no
    ''' row is added.
    ''' </summary>
    Private Sub btnAjouter_Click(sender As Object, e As EventArgs) Handles btnAjouter.Click
        Try
            Ajouter()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Ajouter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' When the selection is not exactly one bound row, GetSelectedTauxTVA returns Nothing and the
    ''' click does nothing.
    ''' </summary>
    Private Sub btnModifier_Click(sender As Object, e As EventArgs) Handles btnModifier.Click
        Try
            Dim tmpTauxTVA As TauxTVA = GetSelectedTauxTVA()
            If tmpTauxTVA IsNot Nothing Then
                Modifier(tmpTauxTVA)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnSupprimer_Click(sender As Object, e As EventArgs) Handles btnSupprimer.Click
        Try
            Dim tmpTauxTVA As TauxTVA = GetSelectedTauxTVA()
            If tmpTauxTVA IsNot Nothing Then
                Supprimer(tmpTauxTVA)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' If the dialog closes with any result other than OK, neither the store nor the list changes.
    ''' </summary>
    Public Sub Ajouter()
        Dim ctrlSaisie = New CtrlTauxTVA()
        ctrlSaisie.PerformLoad()
        Using dlg As New FrmContainer(ctrlSaisie)
        Dim res = dlg.ShowDialog()
        If res = Windows.Forms.DialogResult.OK Then
            ctrlSaisie.updateTauxTVA()
            Dim tmpTauxTVA As TauxTVA = ctrlSaisie.CurrentTauxTVA
            ' The Id is the one the insert gave the new row.
            tmpTauxTVA.Id = m_svcFact2018.InsertTauxTva(tmpTauxTVA)
            Me.m_TauxTVAs.Add(tmpTauxTVA)
        End If
        End Using
    End Sub

    ''' <summary>
    ''' A failed update is rethrown after the reload. The button handler shows ex.Message, while the
    ''' double-click handler shows ex.ToString.
    ''' </summary>
    Public Sub Modifier(tmpTauxTVA As TauxTVA)
        Dim ctrlSaisie = New CtrlTauxTVA()
        ctrlSaisie.PerformLoad()
        ctrlSaisie.CurrentTauxTVA = tmpTauxTVA
        ctrlSaisie.ShowTauxTVA()
        Using dlg As New FrmContainer(ctrlSaisie)
        Dim res = dlg.ShowDialog()
        If res = Windows.Forms.DialogResult.OK Then
            ctrlSaisie.updateTauxTVA()
            tmpTauxTVA = ctrlSaisie.CurrentTauxTVA
            Try
                m_svcFact2018.UpdateTauxTva(tmpTauxTVA)
            Catch
                ' The bound item already holds the dialog values; reload so the grid matches the store.
                ShowTauxTVAs()
                Throw
            End Try
            ' Repaints the grid so it shows the edited values without fetching the list again.
            DataGridView1.Refresh()
        End If
        End Using
    End Sub

    ''' <summary>
    ''' The confirmation defaults to No (Button2). Errors are shown here and not rethrown to the
    ''' caller.
    ''' </summary>
    Public Sub Supprimer(tmpTauxTVA As TauxTVA)
        If tmpTauxTVA Is Nothing Then Exit Sub

        Dim messageConfirm As String = String.Format("Confirmez-vous la suppression du taux de Tva sélectionné ({0})?", tmpTauxTVA.Libelle)
        If MessageBox.Show(messageConfirm, "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            Try
                Dim message As New System.Text.StringBuilder
                ' When the check refuses, its reasons are appended to message and shown under the
                ' fixed heading, and nothing is deleted.
                If Not m_helperFact2018.CheckIfSuppressionTvaPossible(tmpTauxTVA, message) Then
                    Dim totalMessage As String = "Suppression impossible ou interdite: " & System.Environment.NewLine
                    If message.Length > 0 Then
                        totalMessage &= System.Environment.NewLine
                        totalMessage &= message.ToString
                    End If
                    MessageBox.Show(totalMessage, "Suppression impossible", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End If
                ' The delete comes before Remove, so if the delete throws, the row stays in the
                ' grid.
                m_helperFact2018.DeleteTauxTva(CInt(tmpTauxTVA.Id))
                m_TauxTVAs.Remove(tmpTauxTVA)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Every column is bound by DataPropertyName, sized to its cells and centred; callers can
    ''' override these settings afterwards.
    ''' </summary>
    Public Function CreateColumn(name As String, headerText As String, boundProperty As String) As DataGridViewTextBoxColumn
        Dim col As New DataGridViewTextBoxColumn
        col.Name = name
        col.DataPropertyName = boundProperty
        col.HeaderText = headerText
        col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Return col
    End Function

    Private colIdTauxTVA As DataGridViewTextBoxColumn
    Private colLibelle As DataGridViewTextBoxColumn
    Private colTaux As DataGridViewTextBoxColumn
    Private colCompte As DataGridViewTextBoxColumn

    ''' <summary>
    ''' Only three columns are added to the grid. Libelle fills the remaining width, and the other
    ''' two stay sized to their cells.
    ''' </summary>
    Public Sub CreateColumns()
        colIdTauxTVA = CreateColumn(NameOf(colIdTauxTVA), "n°", NameOf(TauxTVA.Id))
        colLibelle = CreateColumn(NameOf(colLibelle), "Libelle", NameOf(TauxTVA.Libelle))
        colTaux = CreateColumn("colLibelleCourt", "Libelle court", NameOf(TauxTVA.Taux))
        colCompte = CreateColumn(NameOf(colCompte), "Compte", NameOf(TauxTVA.CodeComptable))
        colLibelle.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        ' The rate column stays bound, so it sorts; its two decimals come from this format.
        colTaux.DefaultCellStyle.Format = "0.00"
        DataGridView1.Columns.AddRange(
            colLibelle, colTaux, colCompte
        )
    End Sub

    ''' <summary>
    ''' Each call builds a new list and rebinds the grid. Any earlier reference to m_TauxTVAs no
    ''' longer drives the grid.
    ''' </summary>
    Public Sub ShowTauxTVAs()
        m_TauxTVAs = New SortableBindingList(Of TauxTVA)(m_svcFact2018.GetTauxTVAList())
        DataGridView1.DataSource = m_TauxTVAs
    End Sub

    ''' <summary>
    ''' If zero rows or two or more rows are selected, this returns Nothing, as it does for a
    ''' selected row with no bound item.
    ''' </summary>
    Private Function GetSelectedTauxTVA() As TauxTVA
        If DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            Dim selectedRow = DataGridView1.SelectedRows(0)
            If selectedRow.DataBoundItem IsNot Nothing Then
                Return CType(selectedRow.DataBoundItem, TauxTVA)
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' A double-click follows the same path as the Modifier button, with a wait cursor shown while
    ''' it runs.
    ''' </summary>
    Private Sub DataGridView_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim tmpTauxTVA As TauxTVA = GetSelectedTauxTVA()
            If tmpTauxTVA IsNot Nothing Then
                Me.Modifier(tmpTauxTVA)
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' This applies the same exactly-one-row rule as GetSelectedTauxTVA. For example, two selected
    ''' rows disable both buttons.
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

    ''' <summary>
    ''' Always returns True, so the host is never blocked from accepting.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return True
    End Function

    ''' <summary>
    ''' Always returns True, so closing is never refused.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    ''' <summary>
    ''' A new object is built on each read, so the title reflects the current TitreFormulaire and
    ''' the close button is requested.
    ''' </summary>
    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Dim props As New ContainableProperties
            props.AffichageBoutonFermer = True
            props.Title = m_TitreFormulaire
            Return props
        End Get
    End Property

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

End Class
