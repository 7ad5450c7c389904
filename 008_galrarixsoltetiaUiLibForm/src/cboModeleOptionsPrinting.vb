' Wraps the combobox cbo in a WinForms control that lists ModeleOptionsPrinting items and raises
' ModeleOptionsPrintingSelected whenever the selected index changes. The parameterless
' ShowModeleOptionsPrintings fetches the list from the printing service only while the
' m_ModeleOptionsPrintings cache is Nothing. The list is then displayed through a copy, so the
' optional "Aucun" placeholder never enters the cache. ClearModeleOptionsPrintings empties the
' cache as well as the items, so the next display reloads from the service.
Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
''' <summary>
''' Combobox de selection d'un modele options printing
''' </summary>
<DefaultEvent("ModeleOptionsPrintingSelected")> _
Public Class cboModeleOptionsPrinting

    ''' <summary>
    ''' Carries no data; handlers read SelectedModeleOptionsPrinting. It can also fire from
    ''' SelectFirst, Unselect or the Select…By methods, not only from user clicks.
    ''' </summary>
    Public Event ModeleOptionsPrintingSelected As EventHandler

    Private Sub cbo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo.SelectedIndexChanged

        RaiseEvent ModeleOptionsPrintingSelected(Me, EventArgs.Empty)

    End Sub

    ''' <summary>
    ''' Propriété DropDownStyle de la combobox
    ''' </summary>
    <Browsable(True)>
    <DefaultValue(ComboBoxStyle.DropDownList)>
    Public Property DropDownStyle As ComboBoxStyle
        Get
            Return cbo.DropDownStyle
        End Get
        Set(value As ComboBoxStyle)
            cbo.DropDownStyle = value
        End Set
    End Property


    ''' <summary>
    ''' Cached list without the placeholder; Nothing means not loaded yet.
    ''' </summary>
    Private m_ModeleOptionsPrintings As ModeleOptionsPrintingList

    ''' <summary>
    ''' liste des modele options printing à afficher
    ''' </summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property ModeleOptionsPrintings() As ModeleOptionsPrintingList
        Get
            Return m_ModeleOptionsPrintings
        End Get
        Set(value As ModeleOptionsPrintingList)
            m_ModeleOptionsPrintings = value
        End Set
    End Property

    ''' <summary>
    ''' Only Libelle is set on the placeholder, and index 0 puts it first, so SelectFirst then
    ''' selects it.
    ''' </summary>
    Private Sub AddElementAucun(ByVal lst As ModeleOptionsPrintingList)
        If Me.m_ShowElementAucun Then
            Dim elementAucun As New ModeleOptionsPrinting
            With elementAucun
                .Libelle = "Aucun"
            End With
            lst.Insert(0, elementAucun)
        End If

    End Sub


    ''' <summary>
    ''' On by default.
    ''' </summary>
    Private m_ShowElementAucun As Boolean = True

    ''' <summary>
    ''' Indique s'il faut ajouter l'élement "aucun" en  debut de liste
    ''' </summary>

    <ComponentModel.Description("Indique s'il faut ajouter l'élement ""aucun"" en  debut de liste")>
    Public Property ShowElementAucun() As Boolean
        Get
            Return m_ShowElementAucun
        End Get
        Set(value As Boolean)
            m_ShowElementAucun = value
        End Set
    End Property

    ''' <summary>
    ''' Whatever the service returns is cached; a Nothing result becomes an empty list in the
    ''' display overload.
    ''' </summary>
    Private Sub LoadModeleOptionsPrintings()

        Dim mySrv = ServiceFactory.CreateServicePrinting()
        m_ModeleOptionsPrintings = mySrv.GetModeleOptionsPrintingList

    End Sub

    Public Sub ShowModeleOptionsPrintings()


        ' Lazy load: after the first call the cached list is reused until
        ' ClearModeleOptionsPrintings resets it.
        If Me.m_ModeleOptionsPrintings Is Nothing Then LoadModeleOptionsPrintings()
        ShowModeleOptionsPrintings(m_ModeleOptionsPrintings)

    End Sub

    Private Sub ShowModeleOptionsPrintings(ByVal lst As ModeleOptionsPrintingList)
        If lst Is Nothing Then lst = New ModeleOptionsPrintingList

        m_ModeleOptionsPrintings = lst
        ' The placeholder is added to this copy only when the copy has items. For example, 3
        ' models give 4 entries with "Aucun" first, while an empty list shows nothing at all.
        Dim lstCopy As New ModeleOptionsPrintingList(m_ModeleOptionsPrintings)
        If lstCopy.Count > 0 Then AddElementAucun(lstCopy)

        With cbo
            .Items.Clear()
            .Items.AddRange(lstCopy.ToArray)
            .DisplayMember = "Libelle"
            ' The combobox holds the objects themselves, so the text comes from Libelle and the
            ' value from IdModele.
            .ValueMember = "IdModele"
        End With
    End Sub

    ''' <summary>
    ''' Selectionne un item par son idModeleOptionsPrinting
    ''' </summary>
    ''' <param name="idModeleOptionsPrinting">IdModeleOptionsPrinting à selectionner</param>
    ''' <remarks></remarks>
    Public Sub SelectModeleOptionsPrintingById(idModeleOptionsPrinting As Integer)

        For Each p As ModeleOptionsPrinting In cbo.Items
            ' Linear scan; the first match wins, and an unknown id leaves the current selection
            ' unchanged.
            If idModeleOptionsPrinting = p.IdModele Then cbo.SelectedItem = p : Exit Sub
        Next

    End Sub

    Public Sub SelectModeleOptionsPrintingByLibelle(nomModeleOptionsPrinting As String)

        For Each p As ModeleOptionsPrinting In cbo.Items
            ' The placeholder is also in Items, so passing "Aucun" selects it when it is shown.
            If nomModeleOptionsPrinting = p.Libelle Then cbo.SelectedItem = p : Exit Sub
        Next

    End Sub

    <Browsable(False)>
    <DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property SelectedModeleOptionsPrinting As ModeleOptionsPrinting
        Get
            ' Returns Nothing when no item is selected.
            Return CType(cbo.SelectedItem, ModeleOptionsPrinting)
        End Get
        Set(value As ModeleOptionsPrinting)
            cbo.SelectedItem = value
        End Set
    End Property

    ''' <summary>
    ''' Sélectionne le premier item de la liste 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SelectFirst()
        If Me.cbo.Items.Count > 0 Then cbo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Deselectionne les item de la liste 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Unselect()
        cbo.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Met à blanc la liste 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearModeleOptionsPrintings()
        ' Resetting the cache forces the service call on the next ShowModeleOptionsPrintings().
        Me.m_ModeleOptionsPrintings = Nothing
        Me.cbo.Items.Clear()
        Me.cbo.SelectedIndex = -1
    End Sub


End Class
