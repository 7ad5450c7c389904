' Wraps a combo box named Cbo and re-raises its selection changes as CautionTypeSelected.
' ShowCautionTypes stores the given list, or the list from CautionTypeEnumTools when called
' without arguments, and loads it into the combo, optionally with an "Aucun" entry added first.
' The selection helpers then work on whatever items are loaded. ShowElementAucun only takes effect
' on the next ShowCautionTypes call.
Option Explicit On
Option Strict On
Option Infer Off
<System.ComponentModel.DefaultEvent("CautionTypeSelected")> _
Public Class CboTypeCaution
    Public Event CautionTypeSelected As EventHandler

    ''' <summary>
    ''' This fires whenever the index actually changes, including changes made by SelectFirst,
    ''' Unselect, SelectCautionTypeById and the SelectedCautionType setter. Handlers therefore
    ''' cannot tell a user's pick from one made in code.
    ''' </summary>
    Private Sub cbo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbo.SelectedIndexChanged
        RaiseEvent CautionTypeSelected(Me, EventArgs.Empty)
    End Sub

    <System.ComponentModel.DefaultValue(ComboBoxStyle.DropDownList)> _
    <System.ComponentModel.Browsable(True)> _
    Public Property DropDownStyle() As ComboBoxStyle
        Get
            Return Cbo.DropDownStyle
        End Get
        Set(ByVal value As ComboBoxStyle)
            Cbo.DropDownStyle = value
        End Set
    End Property

    Private m_CautionTypes As galrarix.soltetia.CoreStd.CautionTypeList
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property CautionTypes() As galrarix.soltetia.CoreStd.CautionTypeList
        Get
            Return m_CautionTypes
        End Get
        Set(ByVal value As galrarix.soltetia.CoreStd.CautionTypeList)
            ' This only stores the list, and the combo items stay as they are until
            ' ShowCautionTypes is called.
            m_CautionTypes = value
        End Set
    End Property

    Private Sub AddElementAucun(ByVal lst As galrarix.soltetia.CoreStd.CautionTypeList)
        If m_ShowElementAucun Then
            Dim elementAucun As New galrarix.soltetia.CoreStd.CautionType
            elementAucun.Libelle = "Aucun"
            ' The entry is inserted at index 0 of the list being loaded, so it becomes the first
            ' combo item and SelectFirst picks it.
            lst.Insert(0, elementAucun)
        End If
    End Sub

    Private m_ShowElementAucun As Boolean = True
    <System.ComponentModel.Description("Indique s'il faut ajouter l'élement ""aucun"" en  debut de liste")> _
    Public Property ShowElementAucun() As Boolean
        Get
            Return m_ShowElementAucun
        End Get
        Set(ByVal value As Boolean)
            m_ShowElementAucun = value
        End Set
    End Property
    Public Sub ShowCautionTypes()
        ShowCautionTypes(galrarix.soltetia.CoreStd.CautionTypeEnumTools.GetCautionTypes)
    End Sub
    Public Sub ShowCautionTypes(ByVal lst As galrarix.soltetia.CoreStd.CautionTypeList)
        ' A Nothing list becomes an empty one, so the combo holds only the "Aucun" entry when
        ' ShowElementAucun is True.
        If lst Is Nothing Then lst = New galrarix.soltetia.CoreStd.CautionTypeList
        m_CautionTypes = lst
        Dim tmp As New galrarix.soltetia.CoreStd.CautionTypeList(Me.m_CautionTypes)
        AddElementAucun(tmp)
        With Cbo
            .Items.Clear()
            .Items.AddRange(tmp.ToArray)
            .DisplayMember = "libelle"
            .ValueMember = "IdCautionType"
        End With
    End Sub
    Public Sub ClearCautionTypes()
        ' Only the combo items are removed, so CautionTypes still returns the last list given to
        ' ShowCautionTypes.
        Cbo.Items.Clear()
    End Sub
    Public Sub SelectCautionTypeById(ByVal idCautionType As Short)
        ' The first item whose IdCautionType equals the argument is selected. If none matches, the
        ' current selection is left unchanged.
        For Each elt As galrarix.soltetia.CoreStd.CautionType In Cbo.Items
            If idCautionType = elt.IdCautionType Then
                Cbo.SelectedItem = elt
                Return
            End If
        Next
    End Sub

    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedCautionType() As galrarix.soltetia.CoreStd.CautionType
        Get
            ' Returns Nothing when no item is selected.
            Return DirectCast(Cbo.SelectedItem, galrarix.soltetia.CoreStd.CautionType)
        End Get
        Set(ByVal value As galrarix.soltetia.CoreStd.CautionType)
            Cbo.SelectedItem = value
        End Set
    End Property
    Public Sub SelectFirst()
        If Cbo.Items.Count > 0 Then
            Cbo.SelectedIndex = 0
        End If
    End Sub
    Public Sub Unselect()
        ' Setting -1 clears the selection and, if an item was selected, raises
        ' CautionTypeSelected.
        Cbo.SelectedIndex = -1
    End Sub
End Class
