' Wraps a combo box for picking a JournalComptable and reports each selection change through
' JournalComptableSelected. LoadJournalComptables fetches journals from the IServiceFacture2018
' service that ServiceFactory creates and stores them in m_JournalComptables. A Show overload then
' puts them into the combo's items, with an optional "Aucun" entry first. The select methods only
' search items already shown, so call a Show overload first.
Imports galrarix.soltetia.CoreStd
Imports System.ComponentModel
Imports galrarix.soltetia.ServiceStd

''' <summary>
''' Control de saisie de select journal comptable
''' </summary>
<DefaultEvent("JournalComptableSelected")> _
Public Class CboJournalComptable

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

    ''' <summary>
    ''' Passes Me as the sender with empty arguments, so handlers must read SelectedJournalComptable
    ''' to learn what was chosen.
    ''' </summary>
    Private Sub cbo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbo.SelectedIndexChanged
        RaiseEvent JournalComptableSelected(Me, EventArgs.Empty)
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

    Private m_JournalComptables As JournalComptableList

    ''' <summary>
    ''' Setting this only replaces the cached list; the combo keeps its current items until a Show
    ''' overload runs.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property JournalComptables() As JournalComptableList
        Get
            Return Me.m_JournalComptables
        End Get
        Set(ByVal value As JournalComptableList)
            Me.m_JournalComptables = value
        End Set
    End Property

    ''' <summary>
    ''' With three journals and this flag on, the combo holds four items and index 0 is the
    ''' placeholder labelled "Aucun".
    ''' </summary>
    Private Sub AddElementAucun(ByVal lst As JournalComptableList)
        If Me.m_ShowElementAucun = False Then Exit Sub

        Dim itm As New JournalComptable()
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

    Public Sub LoadJournalComptables()
        Dim srvr As IServiceFacture2018

        srvr = ServiceFactory.CreateServiceFacture2018

        Me.m_JournalComptables = srvr.GetJournalComptableList
    End Sub
    Public Sub ShowJournalComptables()
        ' Later calls reuse the cached list, so call LoadJournalComptables first to reload from
        ' the service.
        If Me.m_JournalComptables Is Nothing Then LoadJournalComptables()
        ShowJournalComptables(Me.m_JournalComptables)
    End Sub
    Public Sub ShowJournalComptables(ByVal lst As JournalComptableList)
        ' A Nothing argument is cached as an empty list, so a later parameterless call will not
        ' reach the service.
        If lst Is Nothing Then lst = New JournalComptableList()
        Me.m_JournalComptables = lst
        Dim lstItems As New JournalComptableList(Me.m_JournalComptables)
        AddElementAucun(lstItems)
        With Cbo
            .Items.Clear()
            .Items.AddRange(lstItems.ToArray)
            .DisplayMember = "LibelleCbo"
            .ValueMember = "Id"
        End With

    End Sub

    Public Sub ClearJournalComptables()
        Cbo.Items.Clear()
    End Sub

#End Region

#Region " Select "

    ''' <summary>
    ''' The first match wins, so the placeholder at index 0 is taken if its Id matches; with no
    ''' match the selection stays unchanged.
    ''' </summary>
    Public Sub SelectJournalComptableById(ByVal idJournalComptable As Int16)
        For Each itm As JournalComptable In Cbo.Items
            If idJournalComptable = itm.Id Then
                Cbo.SelectedItem = itm
                Return
            End If
        Next
    End Sub

    Public Event JournalComptableSelected As EventHandler

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedJournalComptable() As JournalComptable
        Get
            ' When "Aucun" is selected this returns the placeholder object, not Nothing; after
            ' Unselect it returns Nothing.
            Return CType(Cbo.SelectedItem, JournalComptable)
        End Get
        Set(ByVal value As JournalComptable)
            Cbo.SelectedItem = value
        End Set
    End Property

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
