' Combo box for choosing a SensOperationComptable, with an optional "Aucun" entry first. Its list
' comes from SensOperationComptableEnumTools rather than from a service. The Show overload caches
' the list it is given in m_SensOperationComptables and puts it into the combo's items. Each
' selection change raises SensOperationComptableSelected, and the select methods only see items
' already shown.
Imports galrarix.soltetia.CoreStd
Imports System.ComponentModel
Imports galrarix.soltetia.ServiceStd

<DefaultEvent("SensOperationComptableSelected")> Public Class CboSensOperationComptable

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

    ''' <summary>
    ''' The sender is this control, not the inner combo, and the arguments carry no selection data.
    ''' </summary>
    Private Sub Cbo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbo.SelectedIndexChanged
        RaiseEvent SensOperationComptableSelected(Me, EventArgs.Empty)
    End Sub

#Region " Propriétés "

    <DefaultValue(ComboBoxStyle.DropDownList)> _
    <Browsable(True)> _
    Public Property DropDownStyle() As ComboBoxStyle
        Get
            Return Cbo.DropDownStyle
        End Get
        Set(ByVal value As ComboBoxStyle)
            Cbo.DropDownStyle = value
        End Set
    End Property

    Private m_SensOperationComptables As SensOperationComptableList

    ''' <summary>
    ''' The parameterless Show never reads this and always rebuilds from the enum tools; assigning
    ''' it does not refresh the combo.
    ''' </summary>
    Public Property SensOperationComptables() As SensOperationComptableList
        Get
            Return Me.m_SensOperationComptables
        End Get
        Set(ByVal value As SensOperationComptableList)
            Me.m_SensOperationComptables = value
        End Set
    End Property

    ''' <summary>
    ''' Inserting at index 0 of the display list shifts every real entry down by one position.
    ''' </summary>
    Private Sub AddElementAucun(ByVal lst As SensOperationComptableList)
        If Me.m_ShowElementAucun = False Then Exit Sub

        Dim itm As New SensOperationComptable()
        itm.Libelle = "Aucun"
        lst.Insert(0, itm)
    End Sub

    Private m_ShowElementAucun As Boolean = True

    <Description("Indique s'il faut ajouter l'élement ""aucun"" en  debut de liste")> _
    Public Property ShowElementAucun() As Boolean
        Get
            Return Me.m_ShowElementAucun
        End Get
        Set(ByVal value As Boolean)
            Me.m_ShowElementAucun = value
        End Set
    End Property

#End Region

#Region "Chargement"

    Public Sub ShowSensOperationComptables()
        ' There is no cache check: each call fetches a fresh list from
        ' SensOperationComptableEnumTools and replaces m_SensOperationComptables.
        ShowSensOperationComptables(SensOperationComptableEnumTools.GetSensOperationComptables)
    End Sub
    Public Sub ShowSensOperationComptables(ByVal lst As SensOperationComptableList)
        ' Nothing is treated as an empty list, so the combo holds at most the placeholder.
        If lst Is Nothing Then lst = New SensOperationComptableList()
        Me.m_SensOperationComptables = lst
        Dim lstItems As New SensOperationComptableList(Me.m_SensOperationComptables)
        AddElementAucun(lstItems)
        ' Clearing first means repeated Show calls replace the items instead of adding duplicates.
        With Cbo
            .Items.Clear()
            .Items.AddRange(lstItems.ToArray)
            .DisplayMember = "libelle"
            .ValueMember = "Id"
        End With

    End Sub

    Public Sub ClearSensOperationComptables()
        Cbo.Items.Clear()
    End Sub

#End Region

#Region " Select "

    ''' <summary>
    ''' Returns at the first Id match; if none matches, the selection stays as it was.
    ''' </summary>
    Public Sub SelectSensOperationComptableById(ByVal idSensOperationComptable As Int16)
        For Each itm As SensOperationComptable In Cbo.Items
            If idSensOperationComptable = itm.Id Then
                Cbo.SelectedItem = itm
                Return
            End If
        Next
    End Sub

    Public Event SensOperationComptableSelected As EventHandler

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedSensOperationComptable() As SensOperationComptable
        Get
            Return CType(Cbo.SelectedItem, SensOperationComptable)
        End Get
        Set(ByVal value As SensOperationComptable)
            Cbo.SelectedItem = value
        End Set
    End Property

    Public Sub SelectFirst()
        If Me.Cbo.Items.Count > 0 Then
            Cbo.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Setting -1 clears the choice, and SelectedSensOperationComptable then returns Nothing.
    ''' </summary>
    Public Sub Unselect()
        Cbo.SelectedIndex = -1
    End Sub
#End Region

End Class
