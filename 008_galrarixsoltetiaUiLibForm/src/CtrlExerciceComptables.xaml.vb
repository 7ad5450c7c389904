' Shows the list of accounting periods in a DataGrid and lets the user add, edit, delete and mark
' the current period, saving each change through the invoice service. The grid columns are built
' in code at construction, and ShowExerciceComptables fills a BindingList from the service and
' copies it into an ObservableCollection that the grid binds to. The two lists hold the same
' objects, so adds and deletes touch both. Ajouter and Modifier open CtrlExerciceComptable in a
' modal FrmContainerWpf. In-grid edits and check-box clicks are saved straight away, and the grid
' rows are then rebuilt from its current items.
Imports System.ComponentModel
Imports System.Windows.Markup
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Collections.ObjectModel
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.CoreStd


Public Class CtrlExerciceComptables
    Implements IContainable
    Implements INotifyPropertyChanged
#Region "IContainable"
    ''' <summary>
    ''' One instance is created per control and handed out by CustomEvents on every read, so all
    ''' subscribers share the same events object.
    ''' </summary>
    Dim myEvents As New ContainableEvents
    ''' <summary>
    ''' Always returns True, so the hosting container never blocks OK on this control.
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

    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            ' A new ContainableProperties is built on every read, so the title comes from whatever
            ' TitreFormulaire holds at that moment. Set the title before the container reads
            ' Properties.
            Dim prop As New ContainableProperties
            prop.AffichageBoutonFermer = True
            prop.Title = m_TitreFormulaire
            Return prop
        End Get
    End Property

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

#End Region
#Region "Event"
    ' implémentation de l'interface observateur
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    'La méthode "NotifyPropertyChanged" déclanche la notification de la propriété modifiée
    Protected Sub NotifyPropertyChanged(ByVal _nomProperty As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(_nomProperty))
    End Sub
#End Region
#Region "Properties"

    ''' <summary>
    ''' Created in the constructor by ServiceFactory and used for every load, insert, update and
    ''' delete.
    ''' </summary>
    Private m_svcFact2018 As IServiceFacture2018
    ''' <summary>
    ''' Stays Nothing until ShowExerciceComptables runs. Ajouter adds to it, so
    ''' ShowExerciceComptables must be called first.
    ''' </summary>
    Private m_ExerciceComptables As BindingList(Of ExerciceComptable)
    ''' <summary>
    ''' The grid's ItemsSource. Ajouter and ShowExerciceComptables replace it with a new instance,
    ''' and RefreshAndGetAllRowItem refills it in place.
    ''' </summary>
    Private m_lstLigneGridCollection As New ObservableCollection(Of ExerciceComptable)
    Private m_TitreFormulaire As String
    Private m_AppContext As ParametrageGeneral

    Private colId As DataGridTextColumn
    Private colLibelle As DataGridTextColumn
    Private colDateDebut As DataGridTextColumn
    Private colDateFin As DataGridTextColumn
    ''' <summary>
    ''' A template column rather than a check-box column, so each cell's CheckBox can carry the
    ''' Click handler CheckBox_Clicked.
    ''' </summary>
    Private colEstExerciceCourant As DataGridTemplateColumn

    Public Property TitreFormulaire As String
        Get
            Return m_TitreFormulaire
        End Get
        Set(value As String)
            m_TitreFormulaire = value
        End Set
    End Property

    Public Property AppContext As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property
#End Region
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        ' CreateColumns runs after InitializeComponent because DataGridView1 and the style
        ' resources only exist once the XAML is loaded.
        m_svcFact2018 = ServiceFactory.CreateServiceFacture2018

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        CreateColumns()
    End Sub

    Sub Performload()

    End Sub
    Function CreateTextBoxColumn(ByVal headerText As String, ByVal boundProperty As String) As DataGridTextColumn
        Dim textBoxColumn As New DataGridTextColumn
        textBoxColumn.Binding = New Binding(boundProperty)
        textBoxColumn.Header = headerText
        Return textBoxColumn
    End Function

    Function CreateCheckBoxColumn(ByVal headerText As String, ByVal boundProperty As String) As DataGridCheckBoxColumn
        Dim checkBoxColumn As New DataGridCheckBoxColumn
        checkBoxColumn.Binding = New Binding(boundProperty)
        checkBoxColumn.Header = headerText
        Return checkBoxColumn
    End Function
    ''' <summary>
    ''' Créer une colonne de checkboxes compatibles avec le style appliqué
    ''' aux lignes du datagrid.
    ''' </summary>
    ''' <param name="headerText"></param>
    ''' <param name="boundProperty"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function CreateCustomCheckBoxColumn(ByVal headerText As String, ByVal boundProperty As String) As DataGridTemplateColumn
        Dim customCheckBoxColumn As New DataGridTemplateColumn
        customCheckBoxColumn.Header = headerText

        ' The factory builds one CheckBox per cell. IsChecked binds two-way by default, so a click
        ' writes the flag back to the row object before the Click handler runs.
        Dim checkBxFactory As New FrameworkElementFactory(GetType(CheckBox))
        Dim binding As New Binding(boundProperty)
        checkBxFactory.SetBinding(CheckBox.IsCheckedProperty, binding)
        checkBxFactory.SetValue(HorizontalAlignmentProperty, HorizontalAlignment.Center)
        ' Each generated CheckBox routes its Click to CheckBox_Clicked, which saves the new
        ' current period.
        checkBxFactory.AddHandler(CheckBox.ClickEvent, New RoutedEventHandler(AddressOf CheckBox_Clicked))

        Dim checkBxTemplate As New DataTemplate
        checkBxTemplate.VisualTree = checkBxFactory

        customCheckBoxColumn.CellTemplate = checkBxTemplate

        Return customCheckBoxColumn
    End Function
    Function CreateShortDateColumn(ByVal headerText As String, ByVal boundProperty As String) As DataGridTextColumn
        Dim textBoxColumn As New DataGridTextColumn
        textBoxColumn.Binding = New Binding(boundProperty)
        ' The display format matches the dd/MM/yyyy pattern that CellEditEnding passes to
        ' ParseExact, so an edited cell parses back in the same form.
        textBoxColumn.Binding.StringFormat = "dd/MM/yyyy"
        textBoxColumn.Header = headerText

        Return textBoxColumn
    End Function


    Sub CreateColumns()
        colId = CreateTextBoxColumn("Id", "Id")
        ' TryFindResource returns Nothing when the key is absent, so a missing style leaves the
        ' default look instead of throwing.
        colId.HeaderStyle = TryFindResource("GridHeaderCenter")
        colId.CellStyle = TryFindResource("GridCellCenter")

        colLibelle = CreateTextBoxColumn("Libelle", "Libelle")
        ' The star width lets the label column take the space left after the fixed-width columns.
        colLibelle.Width = New DataGridLength(100, DataGridLengthUnitType.Star)
        colLibelle.HeaderStyle = TryFindResource("GridHeaderCenter")
        colLibelle.CellStyle = TryFindResource("GridCellCenter")

        colDateDebut = CreateShortDateColumn("Date", "DateDebut")
        colDateDebut.Width = 80
        colDateDebut.HeaderStyle = TryFindResource("GridHeaderCenter")
        colDateDebut.CellStyle = TryFindResource("GridCellCenter")

        colDateFin = CreateShortDateColumn("Date", "DateFin")
        colDateFin.Width = 80
        colDateFin.HeaderStyle = TryFindResource("GridHeaderCenter")
        colDateFin.CellStyle = TryFindResource("GridCellCenter")

        ' This column gets only a header style; its cells are laid out by the centred CheckBox
        ' from the template.
        colEstExerciceCourant = CreateCustomCheckBoxColumn("Exercice Courant", "EstExerciceCourant")
        colEstExerciceCourant.HeaderStyle = TryFindResource("GridHeaderCenter")

        DataGridView1.Columns.Add(colId)
        DataGridView1.Columns.Add(colLibelle)
        DataGridView1.Columns.Add(colDateDebut)
        DataGridView1.Columns.Add(colDateFin)
        DataGridView1.Columns.Add(colEstExerciceCourant)
    End Sub

    Public Sub ShowExerciceComptables()
        ' Reloads from the service, replacing both lists and rebinding the grid. The rows then
        ' match the store, discarding any unsaved changes on the old objects.
        m_ExerciceComptables = New BindingList(Of ExerciceComptable)(m_svcFact2018.GetExerciceComptableList())
        ' The ObservableCollection constructor copies the element references, so later changes to
        ' one list are not seen in the other.
        m_lstLigneGridCollection = New ObservableCollection(Of ExerciceComptable)(m_ExerciceComptables) 'Collection utiliser dans la grid
        DataGridView1.ItemsSource = m_lstLigneGridCollection
    End Sub


    Private Sub BtnAjouter_Click(sender As Object, e As RoutedEventArgs) Handles BtnAjouter.Click
        Try
            Ajouter()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Ajouter", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try
    End Sub

    Private Sub BtnModifier_Click(sender As Object, e As RoutedEventArgs) Handles BtnModifier.Click
        Try
            ' Nothing happens when no row is selected or the selection is not an
            ' ExerciceComptable.
            Dim tmpExerciceComptable As ExerciceComptable = TryCast(DataGridView1.SelectedItem, ExerciceComptable)
            If tmpExerciceComptable IsNot Nothing Then
                Modifier(tmpExerciceComptable)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Modifier", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try
    End Sub

    Private Sub BtnSupprimer_Click(sender As Object, e As RoutedEventArgs) Handles BtnSupprimer.Click
        Try
            Dim tmpExerciceComptable As ExerciceComptable = TryCast(DataGridView1.SelectedItem, ExerciceComptable)
            If tmpExerciceComptable IsNot Nothing Then
                Supprimer(tmpExerciceComptable)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Supprimer", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Opens an empty editor dialog; nothing is saved unless the dialog returns OK.
    ''' </summary>
    Public Sub Ajouter()
        Dim ctrl As New CtrlExerciceComptable
        ctrl.PerformLoad()
        'Display the User Control
        Using frmCont As New FrmContainerWpf(ctrl, False)
        If frmCont.ShowDialog = Forms.DialogResult.OK Then
            ' Copies the dialog fields into CurrentExercice before the object is read and
            ' inserted.
            ctrl.updateExerciceComptable()
            Dim tmpExerciceComptable As ExerciceComptable = ctrl.CurrentExercice
            ' The service returns the new key, which is stored on the object before it joins the
            ' lists, so later updates and deletes use that Id.
            tmpExerciceComptable.Id = m_svcFact2018.InsertExerciceComptable(tmpExerciceComptable)
            m_ExerciceComptables.Add(tmpExerciceComptable)
            ' A new collection is built from the BindingList and the ItemsSource is reassigned,
            ' because the added item is not in the old grid collection.
            m_lstLigneGridCollection = New ObservableCollection(Of ExerciceComptable)(m_ExerciceComptables) 'Collection utiliser dans la grid
            DataGridView1.ItemsSource = m_lstLigneGridCollection
        End If
        End Using
    End Sub

    Public Sub Modifier(tmpExerciceComptable As ExerciceComptable)
        Dim ctrl As New CtrlExerciceComptable
        ctrl.PerformLoad()
        ' The row object is handed to the editor before ShowExerciceComptable, so the dialog opens
        ' with that row's values.
        ctrl.CurrentExercice = tmpExerciceComptable
        ctrl.ShowExerciceComptable()
        'Display the User Control
        Using frmCont As New FrmContainerWpf(ctrl, False)
        If frmCont.ShowDialog = Forms.DialogResult.OK Then
            ctrl.updateExerciceComptable()
            tmpExerciceComptable = ctrl.CurrentExercice
            Try
                m_svcFact2018.UpdateExerciceComptable(tmpExerciceComptable)
            Catch
                ' The bound item already holds the dialog values; reload so the grid matches the store.
                ShowExerciceComptables()
                ' Rethrows after the reload, so BtnModifier_Click shows the service error message.
                Throw
            End Try
            ' Redraws the rows so the grid shows the values that were just saved.
            DataGridView1.Items.Refresh()
        End If
        End Using
    End Sub
    Private Sub Supprimer(tmpExerciceComptable As ExerciceComptable)

        If tmpExerciceComptable Is Nothing Then Exit Sub

        Dim msgtext As String = $"Confirmez-vous la suppression de l'exercice sélectionné ({tmpExerciceComptable.Libelle})? "
        ' Button2 (No) is the default, so pressing Enter cancels the delete.
        Dim reply As DialogResult = Windows.Forms.MessageBox.Show(msgtext, "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        If reply = DialogResult.Yes Then

            Try

                ' The current period is refused only after the user has confirmed, and Exit Sub
                ' returns before the service is called.
                If (tmpExerciceComptable.EstExerciceCourant) Then
                    msgtext = "La suppression de l'exercice comptable courant est interdite"
                    Windows.Forms.MessageBox.Show(msgtext, "Suppression non autorisée", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                ' The row leaves the lists only after the service delete. If the delete throws,
                ' it stays in both.
                m_svcFact2018.DeleteExerciceComptableById(tmpExerciceComptable.Id)
                m_ExerciceComptables.Remove(tmpExerciceComptable)
                ' The item is removed from both lists because each holds its own copy of the
                ' references.
                m_lstLigneGridCollection.Remove(tmpExerciceComptable)

            Catch ex As Exception
                Windows.Forms.MessageBox.Show(ex.Message, "Supprimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Saves a single in-grid edit to the service. It handles only committed edits and checks the
    ''' new value before writing it to the selected row object.
    ''' </summary>
    Private Sub DataGridView1_CellEditEnding(sender As Object, e As DataGridCellEditEndingEventArgs) Handles DataGridView1.CellEditEnding

        Try
            ' Cancelled edits (Escape) leave without saving.
            If e.EditAction <> DataGridEditAction.Commit Then Return

            Dim tmpExerciceComptable As ExerciceComptable = TryCast(DataGridView1.SelectedItem, ExerciceComptable)

            If tmpExerciceComptable IsNot Nothing Then
                ' The edited column is found by comparing DisplayIndex with the stored column
                ' objects.
                If e.Column.DisplayIndex = colLibelle.DisplayIndex Then

                    Dim tb As TextBox = TryCast(e.EditingElement, System.Windows.Controls.TextBox)
                    If tb IsNot Nothing Then
                        ' An empty label is ignored, so the old Libelle stays on the object.
                        If tb.Text <> "" Then
                            tmpExerciceComptable.Libelle = tb.Text
                        End If
                    End If

                End If

                If e.Column.DisplayIndex = colDateDebut.DisplayIndex Then

                    Dim tb As TextBox = TryCast(e.EditingElement, System.Windows.Controls.TextBox)
                    If tb IsNot Nothing Then
                        If tb.Text <> "" Then
                            Try
                                ' The cell text is read in the displayed dd/MM/yyyy form.
                                ' Text that does not convert throws, and the inner Catch leaves
                                ' DateDebut unchanged without any message.
                                Dim tempDateValue = Date.ParseExact(tb.Text, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)

                                ' New Date is 01/01/0001, so that input is ignored rather than
                                ' stored.
                                If tempDateValue <> New Date Then
                                    ' The start is kept only if it is strictly before DateFin.
                                    ' Typing the same value as DateFin leaves DateDebut unchanged.
                                    If (tempDateValue < tmpExerciceComptable.DateFin) Then
                                        tmpExerciceComptable.DateDebut = tempDateValue
                                    End If

                                End If
                            Catch ex As Exception
                            End Try

                        End If
                    End If

                End If

                If e.Column.DisplayIndex = colDateFin.DisplayIndex Then

                    Dim tb As TextBox = TryCast(e.EditingElement, System.Windows.Controls.TextBox)
                    If tb IsNot Nothing Then
                        If tb.Text <> "" Then
                            Try
                                Dim tempDateValue = Date.ParseExact(tb.Text, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)

                                If tempDateValue <> New Date Then
                                    ' The end is kept only if it is strictly after DateDebut,
                                    ' which mirrors the start-date check so start stays before
                                    ' end.
                                    If (tempDateValue > tmpExerciceComptable.DateDebut) Then
                                        tmpExerciceComptable.DateFin = tempDateValue
                                    End If

                                End If
                            Catch ex As Exception
                            End Try
                        End If
                    End If

                End If

                ' The update is sent after any committed cell edit, including Id edits and rejected
                ' dates, with whatever the object holds at that point.
                m_svcFact2018.UpdateExerciceComptable(tmpExerciceComptable)

                ' Rebuilds the grid collection from its current items so the rows redraw with the
                ' saved values.
                RefreshAndGetAllRowItem()
            End If
        Catch ex As Exception
            ' Any failure here, including a service update error, shows this single conversion
            ' message.
            MessageBox.Show("une erreur s'est produite dans la conversion de valeurs de la grille")
        End Try
    End Sub

    ''' <summary>
    ''' CHeching the current selected row column and set other row to False
    ''' </summary>
    ''' <param name="_IdExercieEncourdeModification"></param>
    ''' <remarks></remarks>
    Private Sub DesctiveOldExerciceCourant(Optional ByVal _IdExercieEncourdeModification As Integer = 0)

        ' Clears the flag on every other row marked current and saves each one, leaving only the
        ' row being changed marked current. With the default of 0, any current row whose Id is not
        ' 0 is cleared.
        Dim tmpExerciceComptable As ExerciceComptable
        If DataGridView1.Items IsNot Nothing AndAlso DataGridView1.Items.Count > 0 Then
            For Each ObjItem In DataGridView1.Items
                tmpExerciceComptable = TryCast(ObjItem, ExerciceComptable)
                If tmpExerciceComptable IsNot Nothing Then
                    If tmpExerciceComptable.EstExerciceCourant Then 'Si Exerciece est courant
                        ' For example, with row Id 1 current and row Id 3 clicked, row 1 is set to
                        ' False and updated, and row 3 is skipped.
                        If Not tmpExerciceComptable.Id = _IdExercieEncourdeModification Then 'Si ce n'est pas l'exercice en cours de modification on Desactive les autres
                            tmpExerciceComptable.EstExerciceCourant = False
                            m_svcFact2018.UpdateExerciceComptable(tmpExerciceComptable)
                        End If
                    End If
                End If
            Next
        End If

    End Sub
    ''' <summary>
    ''' Récupérer et charger à nouveau toutes les lignes s'il ya une modification 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreshAndGetAllRowItem()

        ' The items are copied into a separate list first, because DataGridView1.Items reflects
        ' m_lstLigneGridCollection. Clearing that collection while looping over Items would empty
        ' the source mid-loop.
        Dim tmplstExerciceComptable As New ExerciceComptableList
        Dim tmpExerciceComptable As ExerciceComptable

        If DataGridView1.Items IsNot Nothing AndAlso DataGridView1.Items.Count > 0 Then
            For Each ObjItem In DataGridView1.Items
                tmpExerciceComptable = TryCast(ObjItem, ExerciceComptable)
                If tmpExerciceComptable IsNot Nothing Then
                    tmplstExerciceComptable.Add(tmpExerciceComptable)
                End If
            Next
        End If

        ' Clearing and re-adding the same objects makes the grid regenerate every row, so changed
        ' flags and values show without replacing the collection.
        m_lstLigneGridCollection.Clear()
        If tmplstExerciceComptable IsNot Nothing AndAlso tmplstExerciceComptable.Count > 0 Then
            For Each ObjExercice In tmplstExerciceComptable
                m_lstLigneGridCollection.Add(ObjExercice)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Makes the clicked row the single current period. The check box's DataContext is the row
    ''' object it is bound to.
    ''' </summary>
    Public Sub CheckBox_Clicked(sender As Object, e As RoutedEventArgs)
        Try
            Dim checkBox As CheckBox = TryCast(sender, CheckBox)
            If checkBox IsNot Nothing Then
                Dim tmpExerciceComptable As ExerciceComptable = TryCast(checkBox.DataContext, ExerciceComptable)
                If tmpExerciceComptable IsNot Nothing Then
                    Dim EstExerciceCourant As Boolean? = checkBox.IsChecked
                    ' Only a check is saved; the two-way binding has already set the row's flag
                    ' when Click fires. Unchecking saves nothing here and only refreshes the rows.
                    If EstExerciceCourant IsNot Nothing AndAlso EstExerciceCourant = True Then
                        tmpExerciceComptable.EstExerciceCourant = True
                        ' Other rows are cleared and saved before this row is saved, so every row
                        ' the loop changes is written to the service.
                        DesctiveOldExerciceCourant(tmpExerciceComptable.Id) ' Pour ne pas desactiver l'exercice modifier 
                        m_svcFact2018.UpdateExerciceComptable(tmpExerciceComptable)
                    End If

                    ' Runs for both check and uncheck so the other rows' cleared check boxes
                    ' redraw. Exceptions here are swallowed without any message.
                    RefreshAndGetAllRowItem()
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub


End Class
