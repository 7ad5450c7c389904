Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
''' <summary>
''' Combobox de selection d'un modele doc printing
''' </summary>
<DefaultEvent("ModeleDocPrintingSelected")> _
Public Class cboModeleDocPrinting

    Public Event ModeleDocPrintingSelected As EventHandler

    Private Sub cbo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo.SelectedIndexChanged

        ' Raised for every index change, including changes made from code through SelectFirst,
        ' Unselect, SelectModeleDocPrintingById and SelectedModeleDocPrinting.
        RaiseEvent ModeleDocPrintingSelected(Me, EventArgs.Empty)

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


    Private m_ModeleDocPrintings As ModeleDocPrintingList

    ''' <summary>
    ''' liste des modele doc printing à afficher
    ''' </summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property ModeleDocPrintings() As ModeleDocPrintingList
        Get
            Return m_ModeleDocPrintings
        End Get
        Set(value As ModeleDocPrintingList)
            m_ModeleDocPrintings = value
        End Set
    End Property


    Private Sub AddElementAucun(ByVal lst As ModeleDocPrintingList)
        ' The flag is read only here, so changing ShowElementAucun takes effect at the next
        ' ShowModeleDocPrintings call.
        If Me.m_ShowElementAucun Then
            Dim elementAucun As New ModeleDocPrinting
            With elementAucun
                .Libelle = "Aucune"
            End With
            lst.Insert(0, elementAucun)
        End If

    End Sub


    ''' <summary>
    ''' Off by default here, whereas the other printing combos show their "none" entry by default.
    ''' </summary>
    Private m_ShowElementAucun As Boolean = False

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
    ''' Affichage de la liste 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowModeleDocPrintings()

        ShowModeleDocPrintings(ModeleDocPrintingEnumTools.GetModeleDocPrintings)

    End Sub

    Public Sub ShowModeleDocPrintings(ByVal lst As ModeleDocPrintingList)
        ' Nothing is shown as an empty list; the combobox then holds only the "Aucune" entry, or
        ' nothing when ShowElementAucun is off.
        If lst Is Nothing Then lst = New ModeleDocPrintingList
        m_ModeleDocPrintings = lst
        Dim lstCopy As New ModeleDocPrintingList(m_ModeleDocPrintings)
        ' The "Aucune" entry goes into lstCopy, the list handed to the combobox;
        ' m_ModeleDocPrintings is never passed to AddElementAucun.
        AddElementAucun(lstCopy)
        With cbo
            .Items.Clear()
            .Items.AddRange(lstCopy.ToArray)
            .DisplayMember = "Libelle"
            .ValueMember = "Id"
        End With
    End Sub

    ''' <summary>
    ''' Met à blanc la liste 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearModeleDocPrintings()

        ' Only the displayed items go; ModeleDocPrintings still holds the last list shown.
        cbo.Items.Clear()

    End Sub

    ''' <summary>
    ''' Selectionne un item par son idModeleDocPrinting
    ''' </summary>
    ''' <param name="idModeleDocPrinting">IdModeleDocPrinting à selectionner</param>
    ''' <remarks></remarks>
    Public Sub SelectModeleDocPrintingById(idModeleDocPrinting As Short)

        ' The first item with a matching id is selected; with no match the current selection is
        ' kept.
        For Each p As ModeleDocPrinting In cbo.Items
            If idModeleDocPrinting = p.id Then cbo.SelectedItem = p : Exit Sub
        Next

    End Sub



    <Browsable(False)>
    <DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property SelectedModeleDocPrinting As ModeleDocPrinting
        Get
            ' Nothing when no item is selected; can also be the "Aucune" entry built by
            ' AddElementAucun.
            Return CType(cbo.SelectedItem, ModeleDocPrinting)
        End Get
        Set(value As ModeleDocPrinting)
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


End Class
