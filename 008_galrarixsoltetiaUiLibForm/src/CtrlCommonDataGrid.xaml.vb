' Shows either invoice headers (FactEntete2018) or payments (Reglement) in DataGrid1 and rebuilds
' the columns in code for each kind. ShowGridInfos fetches each list from the services, keeps it
' in an m_all* cache and binds a fresh ObservableCollection copy to the grid, so the cache and the
' displayed copy change separately. Adding, editing and deleting invoices go through
' CtrlFactureWpf shown in a FrmContainerWpf and through Facture2018Helper, which gets the
' AppContext each time the property is set. FiltreFactureData filters the header cache and rebinds
' the result.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Markup
Imports System.Windows.Media
Imports System.Windows.Data

Imports galrarix.soltetia.CoreStd
Imports System.Collections.ObjectModel
Imports System.Windows.Input

''' <summary>
''' Interaction logic for CtrlCommonDataGrid.xaml
''' </summary>
Partial Public Class CtrlCommonDataGrid
    Inherits System.Windows.Controls.UserControl

    Public m_typeObjet As Object

    Private m_Agences As AgenceList
    Private m_Clients As ClientList
    Private m_svcFact2018 As galrarix.soltetia.ServiceStd.IServiceFacture2018
    Private m_svcAgence As galrarix.soltetia.ServiceStd.IServiceAgence
    Private m_svcClient As galrarix.soltetia.ServiceStd.IServiceClient
    Private m_helperFact2018 As New galrarix.soltetia.ServiceStd.Facture2018Helper

    Private m_AppContext As ParametrageGeneral
    Public Property AppContext As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As ParametrageGeneral)
            m_AppContext = value
            ' The helper is kept on the same context, so saves and deletes use the context most
            ' recently set on this control.
            m_helperFact2018.AppContext = value
        End Set
    End Property

    Public Property LstTextColumn As List(Of DataGridTextBoxColumn)

    ''' <summary>
    ''' Each kind pairs a cache loaded from the service with the ObservableCollection actually bound
    ''' to DataGrid1. The grid sees only changes made to the collection.
    ''' </summary>
    Public m_allReglements As ReglementList
    Public m_lstCollectionReglement As ObservableCollection(Of Reglement)

    Public m_allEntetes As FactEntete2018List
    Public m_lstCollectionEntetes As ObservableCollection(Of FactEntete2018)

    ''' <summary>
    ''' These fields are reassigned on every rebuild, so they refer only to the columns of the most
    ''' recent kind.
    ''' </summary>
    Private colHeaderCheckbox As DataGridCheckBoxColumn
    Private colLibelle, colId, colNumFacture, colIdEvt, colClient, colStatut, colAgence As DataGridTextColumn
    Private colDateCreation, colDateEdition As DataGridTextColumn
    Private colMontantFacture, colMontantRegler As DataGridTextColumn
    Private colModeReglement, colDateReglement, colIdFactentete, colMontant As DataGridTextColumn

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        m_helperFact2018.AppContext = Me.m_AppContext
        m_svcFact2018 = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceFacture2018
        m_svcAgence = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceAgence
        m_svcClient = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceClient

    End Sub
    ''' <summary>
    ''' A cache that is Nothing or empty is fetched again, so an empty service result is requested
    ''' anew on each call, while a non-empty cache is reused without going back to the service. Any
    ''' value other than Facture or Reglement leaves the grid untouched.
    ''' </summary>
    Public Sub ShowGridInfos(ByVal _typeObjet As Int16)
        Select Case _typeObjet
            Case Fact2018TypeElementEnum.Facture
                If m_Clients Is Nothing OrElse m_Clients.Count = 0 Then
                    m_Clients = m_svcClient.GetClientList()
                End If
                If m_Agences Is Nothing OrElse m_Agences.Count = 0 Then
                    m_Agences = m_svcAgence.GetAgenceList()
                End If
                If m_allEntetes Is Nothing OrElse m_allEntetes.Count = 0 Then
                    m_allEntetes = m_svcFact2018.GetFactEntete2018List
                End If
                ' The displayed collection is a fresh copy of m_allEntetes. Items removed from a
                ' previous displayed collection are not carried over.
                m_lstCollectionEntetes = New ObservableCollection(Of FactEntete2018)(m_allEntetes)
                ' Columns are rebuilt before ItemsSource is set, so the new source appears with
                ' the columns of its own kind.
                Me.CreateColumnsFactententete()
                Me.DataGrid1.ItemsSource = m_lstCollectionEntetes

            Case Fact2018TypeElementEnum.Reglement
                If m_allReglements Is Nothing OrElse m_allReglements.Count = 0 Then
                    m_allReglements = m_svcFact2018.GetReglementList
                End If
                m_lstCollectionReglement = New ObservableCollection(Of Reglement)(m_allReglements)
                Me.CreateColumnsReglement()
                Me.DataGrid1.ItemsSource = m_lstCollectionReglement

        End Select
    End Sub
    ' Method for creating a DataGridTextBoxColumn/DataGridCheckBoxColumn and returning 
    ' it to the caller method.
    Public Function CreateTextBoxColumn(ByVal headerText As String, ByVal _boundProperty As String, ByVal Optional _width As String = Nothing) As DataGridTextColumn
        Dim textColumn As New DataGridTextColumn()
        textColumn.Header = headerText

        ' Create a data binding for the column.
        Dim b As New System.Windows.Data.Binding(_boundProperty)
        textColumn.Binding = b
        If Not _width Is Nothing AndAlso _width <> "" Then
            textColumn.Width = _width
        End If
        Return textColumn
    End Function
    Public Function CreateCheckBoxColumn(ByVal headerText As String, ByVal _boundProperty As String, ByVal Optional _width As String = Nothing) As DataGridCheckBoxColumn
        Dim checkColumn As New DataGridCheckBoxColumn()
        checkColumn.Header = headerText

        ' Create a data binding for the column.
        Dim myBinding As New System.Windows.Data.Binding(_boundProperty)
        checkColumn.Binding = myBinding
        ' The user toggles only between checked and unchecked; the null state is not offered.
        checkColumn.IsThreeState = False
        If Not _width Is Nothing AndAlso _width <> "" Then
            checkColumn.Width = _width
        End If
        Return checkColumn

    End Function


    Private Sub CreateColumnsFactententete()
        ' Clearing first keeps the other kind's columns from piling up when the grid switches
        ' between invoices and payments.
        If Not Me.DataGrid1.Columns Is Nothing Then Me.DataGrid1.Columns.Clear()
        colHeaderCheckbox = CreateCheckBoxColumn("", "IsSelected", "")
        colId = CreateTextBoxColumn("Id", "Id", "")
        colNumFacture = CreateTextBoxColumn("N° Facture", "NumFacture", "")
        colIdEvt = CreateTextBoxColumn("N° Contrat", "IdMasterEvt", "")
        colStatut = CreateTextBoxColumn("Statut", "Statut", "")
        ' Client and Agence show the raw IdClient and IdAgence values.
        colClient = CreateTextBoxColumn("Client", "IdClient", "")
        colAgence = CreateTextBoxColumn("Agence", "IdAgence", "")
        colDateCreation = CreateTextBoxColumn("Date Création", "DateCreation", "")
        colDateEdition = CreateTextBoxColumn("Date Edition", "DateEdition", "")
        colMontantFacture = CreateTextBoxColumn("Montant", "TotalTTC", "")
        colMontantRegler = CreateTextBoxColumn("Restant à regler", "MontantRegler", "")
        ' The order of the Add calls sets the on-screen order: Id, invoice number, contract,
        ' status, client, agency, the two dates, then the two amounts.
        Me.DataGrid1.Columns.Add(colId)
        Me.DataGrid1.Columns.Add(colNumFacture)
        Me.DataGrid1.Columns.Add(colIdEvt)
        Me.DataGrid1.Columns.Add(colStatut)
        Me.DataGrid1.Columns.Add(colClient)
        Me.DataGrid1.Columns.Add(colAgence)
        Me.DataGrid1.Columns.Add(colDateCreation)
        Me.DataGrid1.Columns.Add(colDateEdition)
        Me.DataGrid1.Columns.Add(colMontantFacture)
        Me.DataGrid1.Columns.Add(colMontantRegler)

    End Sub
    Private Sub CreateColumnsReglement()
        If Not Me.DataGrid1.Columns Is Nothing Then Me.DataGrid1.Columns.Clear()
        colHeaderCheckbox = CreateCheckBoxColumn("", "IsSelected", "")
        colId = CreateTextBoxColumn("Id", "IdReglement", "")
        colIdFactentete = CreateTextBoxColumn("Id Entete", "IdFactEntete", "")
        colModeReglement = CreateTextBoxColumn("Mode Règlement", "ModeReglement.LibelleCourt", "")
        colLibelle = CreateTextBoxColumn("Libellé", "Libelle", "")
        colMontant = CreateTextBoxColumn("Montant", "Montant", "")
        colDateReglement = CreateTextBoxColumn("Date", "DateReglement", "")
        ' Display order differs from creation order here: Libellé comes second, ahead of the
        ' header id.
        Me.DataGrid1.Columns.Add(colId)
        Me.DataGrid1.Columns.Add(colLibelle)
        Me.DataGrid1.Columns.Add(colIdFactentete)
        Me.DataGrid1.Columns.Add(colModeReglement)
        Me.DataGrid1.Columns.Add(colDateReglement)
        Me.DataGrid1.Columns.Add(colMontant)

    End Sub

    ''' <summary>
    ''' This menu entry always creates a plain invoice, never a credit note.
    ''' </summary>
    Private Sub ContextMenu_AjouterFacture(sender As Object, e As RoutedEventArgs)
        Me.AjouterFacture(FactureTypeEnum.Facture)
    End Sub

    ''' <summary>
    ''' Any type other than FactureTypeEnum.Facture gets the "Avoir..." title. The invoice is read
    ''' back and saved only when ShowDialog returns DialogResult.Cancel. Whatever the result, the
    ''' Using block disposes the form afterwards.
    ''' </summary>
    Public Sub AjouterFacture(ByVal _TypeFacture As Short)
        Dim tmpCtrlFact As New CtrlFactureWpf
        tmpCtrlFact.TypeFacture = _TypeFacture
        If (_TypeFacture = FactureTypeEnum.Facture) Then
            tmpCtrlFact.TitreFormulaire = "Facture..."
        Else
            tmpCtrlFact.TitreFormulaire = "Avoir..."
        End If
        tmpCtrlFact.AppContext = Me.m_AppContext
        tmpCtrlFact.PerformLoad()
        Using frm As New FrmContainerWpf(tmpCtrlFact, True)
        ' 1280 pixels wide by 850 high.
        frm.MinimumSize = New System.Drawing.Size(1280, 850)
        If frm.ShowDialog = DialogResult.Cancel Then
            tmpCtrlFact.UpdateFacture()
            If Not tmpCtrlFact.CurrentFacture2018 Is Nothing Then
                Dim tmpId As Integer = Me.m_helperFact2018.SaveFacture(tmpCtrlFact.CurrentFacture2018)
                ' Only a positive id from SaveFacture is taken as saved. The header then receives
                ' that id and is added to m_allEntetes and to the displayed collection when loaded.
                If (tmpId > 0) Then
                    tmpCtrlFact.CurrentFacture2018.FactEntete.Id = tmpId
                    If Not m_allEntetes Is Nothing Then m_allEntetes.Add(tmpCtrlFact.CurrentFacture2018.FactEntete)
                    If Not m_lstCollectionEntetes Is Nothing Then m_lstCollectionEntetes.Add(tmpCtrlFact.CurrentFacture2018.FactEntete)
                End If
            End If
        End If
        End Using

    End Sub
    ''' <summary>
    ''' TryCast gives Nothing when no row is selected or when the row is a payment, and then nothing
    ''' opens.
    ''' </summary>
    Private Sub ContextMenu_EditFacture(sender As Object, e As RoutedEventArgs)
        Dim tmpFactEntete As FactEntete2018
        tmpFactEntete = TryCast(DataGrid1.SelectedItem, FactEntete2018)

        If Not tmpFactEntete Is Nothing Then
            ModifierFacture(tmpFactEntete)
        End If
    End Sub
    ''' <summary>
    ''' Only headers with a positive Id open. The header object from the grid becomes the FactEntete
    ''' of a new Facture2018, and PerformLoad runs before ShowFacture. After UpdateFacture, a status
    ''' of FactureDesactivee or AvoirAutoForDesactiveFacture blocks the save with a message; any
    ''' other status is saved through the helper.
    ''' </summary>
    Public Sub ModifierFacture(ByVal _tmpFactEntete As FactEntete2018)

        If Not _tmpFactEntete Is Nothing AndAlso _tmpFactEntete.Id > 0 Then
            Dim tmpCtrlFact As New CtrlFactureWpf
            If (_tmpFactEntete.TypeFacture = FactureTypeEnum.Facture) Then
                tmpCtrlFact.TitreFormulaire = "Facture..."
            Else
                tmpCtrlFact.TitreFormulaire = "Avoir..."
            End If
            tmpCtrlFact.CurrentFacture2018 = New Facture2018
            tmpCtrlFact.AppContext = Me.m_AppContext
            tmpCtrlFact.CurrentFacture2018.FactEntete = _tmpFactEntete
            tmpCtrlFact.PerformLoad()
            tmpCtrlFact.ShowFacture()
            Using frm As New FrmContainerWpf(tmpCtrlFact, True)
            frm.MinimumSize = New System.Drawing.Size(1280, 850)
            If frm.ShowDialog = DialogResult.Cancel Then
                tmpCtrlFact.UpdateFacture()
                If Not tmpCtrlFact.CurrentFacture2018 Is Nothing Then
                    If tmpCtrlFact.CurrentFacture2018.FactEntete.Statut = StatutFactureEnum.FactureDesactivee Then
                        System.Windows.Forms.MessageBox.Show("Modification interdite : impossible de modifier une facture ayant le statut 'désactivé' ")
                    ElseIf tmpCtrlFact.CurrentFacture2018.FactEntete.Statut = StatutFactureEnum.AvoirAutoForDesactiveFacture Then
                        System.Windows.Forms.MessageBox.Show("Modification interdite : impossible de modifier une facture ayant le statut 'avoir automatique' ")
                    Else
                        Dim tmpId As Integer = Me.m_helperFact2018.SaveFacture(tmpCtrlFact.CurrentFacture2018)
                    End If
                End If
            End If
            End Using
            ' This runs whatever the dialog returned. Because m_allEntetes is already filled, the
            ' cache is reused rather than fetched again: the grid gets a fresh copy of the cached
            ' headers with rebuilt columns, and any filter from FiltreFactureData is dropped.
            Me.ShowGridInfos(Fact2018TypeElementEnum.Facture)
        End If
    End Sub
    'Supprimer facture
    Private Sub ContextMenu_DeleteFacture(sender As Object, e As RoutedEventArgs)

        ' The runtime type of the selected row picks the branch. With no selection neither branch
        ' matches and nothing happens.
        If TypeOf (DataGrid1.SelectedItem) Is FactEntete2018 Then
            Dim tmpItmFactEntete As FactEntete2018
            tmpItmFactEntete = TryCast(DataGrid1.SelectedItem, FactEntete2018)
            If Not tmpItmFactEntete Is Nothing Then
                ' Only the OK button of the confirmation continues. The prompt shows the invoice
                ' number.
                If (System.Windows.Forms.MessageBox.Show("Etes vous certain de vouloir supprimer la facture : " & tmpItmFactEntete.NumFacture, "", System.Windows.Forms.MessageBoxButtons.OKCancel) = DialogResult.OK) Then
                    If (Not tmpItmFactEntete Is Nothing) Then
                        ' As in CtrlFactures, the deletion is checked first; a refusal shows the
                        ' reasons and keeps the row. The cached list loses the row too, so a
                        ' rebuild of the grid does not bring it back.
                        Dim rapport As New Text.StringBuilder
                        If m_helperFact2018.CheckIfSuppressionFacturePossible(tmpItmFactEntete.Id, rapport) Then
                            m_helperFact2018.DeleteFactureByIdEntete(tmpItmFactEntete.Id)
                            m_allEntetes.Remove(tmpItmFactEntete)
                            m_lstCollectionEntetes.Remove(tmpItmFactEntete)
                        Else
                            System.Windows.Forms.MessageBox.Show(rapport.ToString(), "Suppression impossible")
                        End If
                    End If
                End If
            End If
        ElseIf TypeOf (DataGrid1.SelectedItem) Is Reglement Then
            Dim tmpItmFactReglement As Reglement
            tmpItmFactReglement = TryCast(DataGrid1.SelectedItem, Reglement)
            If Not tmpItmFactReglement Is Nothing Then
                ' For payments the prompt shows IdReglement.
                If (System.Windows.Forms.MessageBox.Show("Etes vous certain de vouloir supprimer le règlement : " & tmpItmFactReglement.IdReglement, "", System.Windows.Forms.MessageBoxButtons.OKCancel) = DialogResult.OK) Then
                    If (Not tmpItmFactReglement Is Nothing) Then
                        ' Only the displayed collection loses this row. No service call is made
                        ' and m_allReglements keeps it, so the next ShowGridInfos for payments
                        ' shows it again.
                        m_lstCollectionReglement.Remove(tmpItmFactReglement)
                    End If
                End If
            End If
        End If


    End Sub
    ''' <summary>
    ''' Does nothing when the cache is Nothing or empty. The filter runs over the whole cache rather
    ''' than over what is shown, so calls in a row do not narrow each other: each result depends
    ''' only on its own filter.
    ''' </summary>
    Public Sub FiltreFactureData(ByVal _f As FactEntete2018Filtre)
        If Not m_allEntetes Is Nothing AndAlso m_allEntetes.Count > 0 Then
            Dim tmp As FactEntete2018List = m_allEntetes.GetByFiltre(_f)
            ' The filtered result replaces the displayed collection, so rows removed only from the
            ' displayed collection come back.
            m_lstCollectionEntetes = New ObservableCollection(Of FactEntete2018)(tmp)
            Me.DataGrid1.ItemsSource = m_lstCollectionEntetes
            Me.DataGrid1.Items.Refresh()
        End If
    End Sub

    Private Sub DataGrid1_CurrentCellChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub DataGrid1_MouseRightButtonUp(sender As Object, e As MouseButtonEventArgs) Handles DataGrid1.MouseRightButtonUp

    End Sub

    Private Sub DataGrid1_GotFocus(sender As Object, e As RoutedEventArgs) Handles DataGrid1.GotFocus

    End Sub
End Class
