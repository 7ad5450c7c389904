' A user control that lists accounting accounts in a grid and lets the user add, edit and delete
' them. Each edit runs a CtrlCompteComptable inside a modal FrmContainer. ShowCompteComptables
' fetches the accounts from the service and binds them to the grid. After that, Ajouter, Modifier
' and Supprimer write through the service or the helper and then change the bound list in memory,
' so the grid follows without a full reload. Ajouter and Supprimer use m_CompteComptables, so
' ShowCompteComptables has to run first. The control also implements IContainable so a container
' form can host it, with TitreFormulaire as the window title.
Option Strict On
Option Explicit On

Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Text

Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd


Public Class CtrlCompteComptables
    Implements IContainable

    ''' <summary>
    ''' CustomEvents returns this same instance on every read.
    ''' </summary>
    Dim myEvents As New ContainableEvents

    ''' <summary>
    ''' Holds the SortableBindingList built in ShowCompteComptables and is replaced on each reload.
    ''' Add and Remove on this list are what make rows appear in or leave the grid.
    ''' </summary>
    Private m_CompteComptables As BindingList(Of CompteComptable)
    Private m_svcFact2018 As IServiceFacture2018
    ''' <summary>
    ''' Used for the delete check and the delete itself. Its AppContext is kept equal to
    ''' m_AppContext by the constructor and the AppContext setter.
    ''' </summary>
    Private m_helperFact2018 As New Facture2018Helper

    Private m_TitreFormulaire As String

    Private m_AppContext As ParametrageGeneral

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' m_AppContext is still Nothing here, so the helper holds Nothing until the AppContext
        ' property is set.
        m_helperFact2018.AppContext = m_AppContext

        ' Add any initialization after the InitializeComponent() call.
        m_svcFact2018 = ServiceFactory.CreateServiceFacture2018()

        'Style du datagridview
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DataGridView1.EnableHeadersVisualStyles = False
        Me.DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        Me.DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        ' AutoGenerateColumns is False, so the grid shows only the columns added here.
        CreateColumns()

    End Sub

    Public Property TitreFormulaire As String
        Get
            Return m_TitreFormulaire
        End Get
        Set(ByVal value As String)
            m_TitreFormulaire = value
        End Set
    End Property

    Public Property AppContext As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal value As ParametrageGeneral)
            m_AppContext = value
            ' Forwards the context so the helper's delete checks use the value set on this
            ' control.
            m_helperFact2018.AppContext = m_AppContext
        End Set
    End Property

#Region "Event Click Button"

    Private Sub btnAjouter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAjouter.Click
        Try
            Ajouter()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Ajouter", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnModifier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModifier.Click
        Try
            ' Returns Nothing unless exactly one bound row is selected, and then the click does
            ' nothing.
            Dim tmpCompteComptable As CompteComptable = Me.GetSelectedCompteComptable
            If Not tmpCompteComptable Is Nothing Then
                Modifier(tmpCompteComptable)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modifier", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnSupprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSupprimer.Click
        Try
            Dim tmpCompteComptable As CompteComptable = Me.GetSelectedCompteComptable
            If Not tmpCompteComptable Is Nothing Then
                Supprimer(tmpCompteComptable)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub Ajouter()
        Dim ctrl As New CtrlCompteComptable

        ' The edit control is loaded before it is hosted. In Ajouter no account is assigned, so it
        ' starts from whatever CurrentCompteComptable PerformLoad leaves.
        ctrl.PerformLoad()

        Using containForm = New FrmContainer(ctrl)
        Dim result As DialogResult = containForm.ShowDialog()

        If (result = Windows.Forms.DialogResult.OK) Then
            ' Reads the dialog values into the control before CurrentCompteComptable is read.
            ctrl.updateCompteComptable()

            Dim tmpCompteComptable As CompteComptable = ctrl.CurrentCompteComptable

            ' The insert returns the Id it gave the new row.
            tmpCompteComptable.Id = CShort(m_svcFact2018.InsertCompteComptable(tmpCompteComptable))

            ' The account is added to the bound list only after the insert returns. If the insert
            ' fails, or an Id outside the Short range makes CShort throw, the grid stays unchanged
            ' and btnAjouter_Click shows the message.
            m_CompteComptables.Add(tmpCompteComptable)
        End If
        End Using
    End Sub

    Public Sub Modifier(tmpCompteComptable As CompteComptable)
        Dim ctrl As New CtrlCompteComptable
        ctrl.PerformLoad()
        ' The grid's own bound object is passed in, so the dialog edits the displayed row
        ' directly.
        ctrl.CurrentCompteComptable = tmpCompteComptable
        ctrl.ShowCompteComptable()

        Using containForm = New FrmContainer(ctrl)

        Dim result As DialogResult = containForm.ShowDialog()

        If (result = Windows.Forms.DialogResult.OK) Then
            ctrl.updateCompteComptable()
            tmpCompteComptable = ctrl.CurrentCompteComptable
            Try
                m_svcFact2018.UpdateCompteComptable(tmpCompteComptable)
            Catch
                ' The bound item already holds the dialog values; reload so the grid matches the store.
                ShowCompteComptables()
                ' Rethrows after the reload so the caller's handler shows the error. The grid is
                ' now bound to a freshly fetched list.
                Throw
            End Try

            ' Repaints so the changed values of the edited item show in the existing row.
            Me.DataGridView1.Refresh()
        End If
        End Using
    End Sub

    Public Sub Supprimer(tmpCompteComptable As CompteComptable)
        If Not tmpCompteComptable Is Nothing Then
            Dim confirmationMessage As String = String.Format("Confirmez-vous la suppression du compte sélectionné ({0})?", tmpCompteComptable.CodeComptable)
            ' Button2 (No) is the default, so pressing Enter cancels the delete.
            Dim result As Integer = MessageBox.Show(confirmationMessage, "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

            If result = DialogResult.Yes Then
                Try
                    Dim sb As New StringBuilder
                    ' When deletion is refused, the helper fills sb with the reasons. The message
                    ' then shows the header, a blank line, and those reasons.
                    If Not m_helperFact2018.CheckIfSuppressionCompteComptablePossible(tmpCompteComptable, sb) Then
                        Dim errMessage As String = "Suppression impossible ou interdite: " & Environment.NewLine
                        If sb.Length > 0 Then
                            errMessage &= Environment.NewLine
                            errMessage &= sb.ToString
                        End If
                        MessageBox.Show(errMessage, "Suppression impossible", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        ' The row leaves the grid only after the stored record is deleted. If the
                        ' delete throws, the Catch below shows the error and the row stays in the
                        ' list.
                        m_helperFact2018.DeleteCompteComptable(tmpCompteComptable.Id)
                        m_CompteComptables.Remove(tmpCompteComptable)
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End If
    End Sub

#End Region

#Region "Datagridview"

    ''' <summary>
    ''' Builds a text column bound to boundProperty through DataPropertyName, sized to its cell
    ''' contents and centred.
    ''' </summary>
    Public Function CreateColumn(name As String, headerText As String, boundProperty As String) As DataGridViewTextBoxColumn
        Dim column As New DataGridViewTextBoxColumn()
        column.Name = name
        column.DataPropertyName = boundProperty
        column.HeaderText = headerText
        column.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Return column
    End Function

    Private colIdCompteComptable As DataGridViewTextBoxColumn
    Private colLibelle As DataGridViewTextBoxColumn
    Private colCodeComptable As DataGridViewTextBoxColumn

    Public Sub CreateColumns()
        colIdCompteComptable = CreateColumn("colIdCompteComptable", "n°", "Id")
        colLibelle = CreateColumn("colLibelle", "Libelle", "Libelle")
        colCodeComptable = CreateColumn("colCodeComptable", "Code comptable", "CodeComptable")

        colLibelle.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        colLibelle.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        ' The grid shows the label, which is left-aligned and takes the spare width, followed by
        ' the accounting code.
        Me.DataGridView1.Columns.AddRange(New DataGridViewColumn() {colLibelle, colCodeComptable})
    End Sub

#End Region

#Region "Loading / Displaying"

    Public Sub ShowCompteComptables()
        ' Each call fetches a new list from the service and rebinds, so any reference to the
        ' previous list no longer drives the grid.
        m_CompteComptables = New SortableBindingList(Of CompteComptable)(m_svcFact2018.GetCompteComptableList)
        Me.DataGridView1.DataSource = m_CompteComptables
    End Sub

    Private Function GetSelectedCompteComptable() As CompteComptable
        ' Zero or several selected rows both give Nothing. An unbound row, such as the new-row
        ' placeholder, also gives Nothing.
        If Me.DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            Dim row As DataGridViewRow = Me.DataGridView1.SelectedRows.Item(0)
            If Not row.DataBoundItem Is Nothing Then
                Return CType(row.DataBoundItem, CompteComptable)
            End If
        End If
        Return Nothing
    End Function

#End Region

#Region "Handles Events"

    Private Sub DataGridView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        Try
            ' Double-click follows the same path as the Modifier button. Errors here show
            ' ex.ToString, the full exception, rather than just the message.
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Dim tmpCompteComptable As CompteComptable = Me.GetSelectedCompteComptable
            If Not tmpCompteComptable Is Nothing Then
                Modifier(tmpCompteComptable)
            End If
            Windows.Forms.Cursor.Current = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        ' Uses the same exactly-one-row rule as GetSelectedCompteComptable, so the buttons are
        ' enabled only when their handlers would act.
        If Me.DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) = 1 Then
            Me.btnModifier.Enabled = True
            Me.btnSupprimer.Enabled = True
        Else
            Me.btnModifier.Enabled = False
            Me.btnSupprimer.Enabled = False
        End If
    End Sub

#End Region

#Region "Implémente IContainable"

    ''' <summary>
    ''' The list itself has nothing to validate, so both PerformOK and PerformClosing accept.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return True
    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            ' A new properties object is built on each read, so the title is whatever
            ' TitreFormulaire holds at that moment.
            Dim containProp As New ContainableProperties
            containProp.AffichageBoutonFermer = True
            containProp.Title = Me.TitreFormulaire
            Return containProp
        End Get
    End Property

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

#End Region

End Class
