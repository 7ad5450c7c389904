' Wraps the combo box cbo to list client types, either passed in or read from
' ClientTypeEnumTools.GetClientTypes. ShowClientTypes stores the given list in m_ClientTypes and
' shows a copy with an optional "Aucun" entry prepended, so the stored list stays unchanged.
' Selection changes raise ClientTypeSelected, and two colour properties set the inner combo's
' background and the control's own.
Option Strict Off
<System.ComponentModel.DefaultEvent("ClientTypeSelected")> _
Public Class CboClientType
    Public Event ClientTypeSelected As EventHandler

    Private Sub cbo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo.SelectedIndexChanged
        ' Carries no data, so listeners read SelectedClientType; SelectFirst and Unselect raise it
        ' too.
        RaiseEvent ClientTypeSelected(Me, EventArgs.Empty)
    End Sub

    <System.ComponentModel.Browsable(True), _
     System.ComponentModel.DefaultValue(ComboBoxStyle.DropDownList)> _
    Public Property DropDownStyle() As ComboBoxStyle
        Get
            Return cbo.DropDownStyle
        End Get

        Set(ByVal Value As ComboBoxStyle)
            cbo.DropDownStyle = Value
        End Set
    End Property

    ''' <summary>
    ''' Sets the inner combo's background, not this control's; CustomCboBackColor below sets the
    ''' control's own BackColor. The DefaultValue only affects designer serialization.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
     System.ComponentModel.DefaultValue(GetType(Color), "Window")> _
    Public Property CustomControlBackColor() As Color
        Get
            Return cbo.BackColor
        End Get
        Set(value As Color)
            cbo.BackColor = value
        End Set
    End Property


    <System.ComponentModel.Browsable(True), _
       System.ComponentModel.DefaultValue(GetType(Color), "Control")> _
       Public Property CustomCboBackColor() As Color
        Get
            Return Me.BackColor
        End Get
        Set(value As Color)
            Me.BackColor = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the list as last shown, without "Aucun"; setting it directly does not refresh the
    ''' combo.
    ''' </summary>
    Private m_ClientTypes As galrarix.soltetia.CoreStd.ClientTypeList

    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property ClientTypes() As galrarix.soltetia.CoreStd.ClientTypeList
        Get
            Return m_ClientTypes
        End Get

        Set(ByVal Value As galrarix.soltetia.CoreStd.ClientTypeList)
            m_ClientTypes = Value
        End Set
    End Property
    ''' <summary>
    ''' Inserted at index 0; its IdClientType is not set here.
    ''' </summary>
    Private Sub AddElementAucun(ByVal lst As galrarix.soltetia.CoreStd.ClientTypeList)
        If m_ShowElementAucun Then
            Dim oTmp As New galrarix.soltetia.CoreStd.ClientType
            oTmp.Libelle = "Aucun"
            lst.Insert(0, oTmp)
        End If
    End Sub
    Private m_ShowElementAucun As Boolean = True
    <System.ComponentModel.Description("Indique s'il faut ajouter l'élement ""aucun"" en  debut de liste")> _
  Public Property ShowElementAucun() As Boolean
        Get
            Return m_ShowElementAucun
        End Get

        Set(ByVal Value As Boolean)
            m_ShowElementAucun = Value
        End Set
    End Property


    Public Sub ShowClientTypes()
        ' Nothing is cached: every call reads GetClientTypes again and rebuilds the items.
        ShowClientTypes(galrarix.soltetia.CoreStd.ClientTypeEnumTools.GetClientTypes())
    End Sub

    Public Sub ShowClientTypes(ByVal lst As galrarix.soltetia.CoreStd.ClientTypeList)
        ' Nothing becomes an empty list, so the combo then shows at most the "Aucun" entry.
        If lst Is Nothing Then lst = New galrarix.soltetia.CoreStd.ClientTypeList
        m_ClientTypes = lst
        ' Building a new list keeps "Aucun" out of m_ClientTypes, so repeated calls do not add it
        ' twice.
        Dim lstTmp As New galrarix.soltetia.CoreStd.ClientTypeList(m_ClientTypes)
        AddElementAucun(lstTmp)
        With cbo
            ' Replacing the items drops any current selection.
            .Items.Clear()
            .Items.AddRange(lstTmp.ToArray)
            .DisplayMember = "libelle"
            .ValueMember = "IdClientType"
        End With

 
    End Sub

    Public Sub ClearClientTypes()
        ' Only empties the combo; m_ClientTypes keeps the last list.
        cbo.Items.Clear()
    End Sub

    Public Sub SelectClientTypeById(ByVal idClientType As Short)
        Dim oClientType As galrarix.soltetia.CoreStd.ClientType
        For Each oClientType In cbo.Items
            ' Stops at the first item with the id; with no match the selection is left as it was.
            If idClientType = oClientType.IdClientType Then
                cbo.SelectedItem = oClientType
                Exit For
            End If
        Next
    End Sub

    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedClientType() As galrarix.soltetia.CoreStd.ClientType
        Get
            ' Option Strict Off lets the Object item be returned as ClientType; the result is
            ' Nothing when nothing is selected.
            Return cbo.SelectedItem
        End Get
        Set(ByVal value As galrarix.soltetia.CoreStd.ClientType)
            cbo.SelectedItem = value
        End Set
    End Property

    Public Sub SelectFirst()
        ' Index 0 is "Aucun" when ShowElementAucun is on.
        If cbo.Items.Count > 0 Then cbo.SelectedIndex = 0
    End Sub
    Public Sub Unselect()
        cbo.SelectedIndex = -1
    End Sub
End Class
