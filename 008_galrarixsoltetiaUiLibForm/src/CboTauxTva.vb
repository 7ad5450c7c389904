' Combo box for picking a TauxTVA that signals each selection change through TauxTvaSelected.
' LoadTauxTvas fetches rates from the IServiceFacture2018 service into m_TauxTvas. ShowTauxTvas
' then puts them into the combo with an optional placeholder first, and each entry shows its
' Taux2Decimal value. Call a Show overload before selecting, because the select methods search
' only the combo's items.
Imports galrarix.soltetia.CoreStd
Imports System.ComponentModel
Imports galrarix.soltetia.ServiceStd

''' <summary>
''' Control de saisie de select taux TVA
''' </summary>
<DefaultEvent("TauxTvaSelected")> Public Class CboTauxTva

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

    ''' <summary>
    ''' Also fires when code changes the selection, so handlers may run during SelectFirst or
    ''' Unselect.
    ''' </summary>
    Private Sub cbo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbo.SelectedIndexChanged
        RaiseEvent TauxTvaSelected(Me, EventArgs.Empty)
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

    ''' <summary>
    ''' Shared by LoadTauxTvas and both Show overloads; Nothing means the list has not been loaded
    ''' yet.
    ''' </summary>
    Private m_TauxTvas As TauxTVAList
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property TauxTvas() As TauxTVAList
        Get
            Return Me.m_TauxTvas
        End Get
        Set(ByVal value As TauxTVAList)
            Me.m_TauxTvas = value
        End Set
    End Property

    ''' <summary>
    ''' Apart from its Libelle, the placeholder keeps whatever values New TauxTVA() gives it.
    ''' </summary>
    Private Sub AddElementAucun(ByVal lst As TauxTVAList)
        If Me.m_ShowElementAucun = False Then Exit Sub

        Dim itm As New TauxTVA()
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

    Public Sub LoadTauxTvas()
        Dim srvr As IServiceFacture2018

        srvr = ServiceFactory.CreateServiceFacture2018

        Me.m_TauxTvas = srvr.GetTauxTVAList
    End Sub
    Public Sub ShowTauxTvas()
        ' Only the first call reaches the service, unless LoadTauxTvas is called again or the
        ' cache is reset to Nothing.
        If Me.m_TauxTvas Is Nothing Then LoadTauxTvas()
        ShowTauxTvas(Me.m_TauxTvas)
    End Sub
    Public Sub ShowTauxTvas(ByVal lst As TauxTVAList)
        If lst Is Nothing Then lst = New TauxTVAList()
        Me.m_TauxTvas = lst
        ' The placeholder is added to lstItems, which is built from m_TauxTvas; m_TauxTvas itself
        ' is not passed to AddElementAucun.
        Dim lstItems As New TauxTVAList(Me.m_TauxTvas)
        AddElementAucun(lstItems)
        With Cbo
            .Items.Clear()
            .Items.AddRange(lstItems.ToArray)
            .DisplayMember = "Taux2Decimal"
            .ValueMember = "Id"
        End With

    End Sub

    Public Sub ClearTauxTvas()
        Cbo.Items.Clear()
    End Sub

#End Region

#Region " Select "

    ''' <summary>
    ''' Scans the items in order and stops at the first matching Id; a miss leaves the selection as
    ''' it was.
    ''' </summary>
    Public Sub SelectTauxTvaById(ByVal idTauxTva As Int16)
        For Each itm As TauxTVA In Cbo.Items
            If idTauxTva = itm.Id Then
                Cbo.SelectedItem = itm
                Return
            End If
        Next
    End Sub

    Public Event TauxTvaSelected As EventHandler

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedTauxTva() As TauxTVA
        Get
            ' Returns Nothing when no item is selected, and the placeholder object when the
            ' placeholder is selected.
            Return CType(Cbo.SelectedItem, TauxTVA)
        End Get
        Set(ByVal value As TauxTVA)
            Cbo.SelectedItem = value
        End Set
    End Property

    ''' <summary>
    ''' Does nothing on an empty combo, so no out-of-range index is ever set.
    ''' </summary>
    Public Sub SelectFirst()
        If Me.Cbo.Items.Count > 0 Then
            Cbo.SelectedIndex = 0
        End If
    End Sub

    Public Sub Unselect()
        Cbo.SelectedIndex = -1
    End Sub
#End Region

End Class
