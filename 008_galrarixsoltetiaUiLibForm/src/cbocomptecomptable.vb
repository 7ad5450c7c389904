' Provides a Windows Forms combo box of CompteComptable items loaded from the invoice service.
' ShowCompteComptables keeps the given or loaded list as its cache. It fills Cbo from a separate
' list to which optional "Tous les éléments " and "Aucun" entries are added first. Every index
' change raises CompteComptableSelected, and SelectedCompteComptable gives the current item.
Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

<DefaultEvent("CompteComptableSelected")> _
Public Class CboCompteComptable


	Public Sub New()

		' Cet appel est requis par le concepteur.
		InitializeComponent()

		' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

	End Sub

	Public Event CompteComptableSelected As EventHandler

	''' <summary>
	''' This is raised for every index change, including Unselect. Handlers must therefore accept
	''' SelectedCompteComptable being Nothing.
	''' </summary>
	Private Sub cbo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbo.SelectedIndexChanged
		RaiseEvent CompteComptableSelected(Me, EventArgs.Empty)
	End Sub

	<Browsable(True), System.ComponentModel.DefaultValue(ComboBoxStyle.DropDownList)> _
	Public Property DropDownStyle() As System.Windows.Forms.ComboBoxStyle
		Get
			Return Me.Cbo.DropDownStyle
		End Get
		Set(ByVal Value As System.Windows.Forms.ComboBoxStyle)
			Me.Cbo.DropDownStyle = Value
		End Set
	End Property

	Private m_CompteComptables As CompteComptableList
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Property CompteComptables As CompteComptableList
		Get
			Return m_CompteComptables
		End Get
		Set(ByVal value As CompteComptableList)
			m_CompteComptables = value
		End Set
	End Property

	Private m_ShowElementAucun As Boolean = True
	Private Sub AddElementAucun(ByVal lst As CompteComptableList)
		If m_ShowElementAucun = True Then
			Dim _NewCompteComptable As New CompteComptable
			_NewCompteComptable.CodeComptable = "Aucun"
			lst.Insert(0, _NewCompteComptable)
		End If
	End Sub


	<Description("Indique s'il faut ajouter l'élement ""aucun"" en  debut de liste")> _
	Public Property ShowElementAucun As Boolean
		Get
			Return m_ShowElementAucun
		End Get
		Set(value As Boolean)
			m_ShowElementAucun = value
		End Set
	End Property

	Private m_ShowTousLesElements As Boolean = False
	Private Sub AddTousLesElements(ByVal lst As CompteComptableList)
		If m_ShowTousLesElements = True Then
			Dim _NewCompteComptable As New CompteComptable
			_NewCompteComptable.CodeComptable = "Tous les éléments "
			lst.Insert(0, _NewCompteComptable)
		End If
	End Sub

	<Description("Indique s'il faut ajouter l'élement ""tous les éléments"" en  debut de liste")> _
	Public Property ShowTousLesElements As Boolean
		Get
			Return m_ShowTousLesElements
		End Get
		Set(value As Boolean)
			m_ShowTousLesElements = value
		End Set
	End Property


	''' <summary>
	''' Each call creates a new service instance and replaces the cache.
	''' </summary>
	Public Sub LoadCompteComptables()

		m_CompteComptables = ServiceFactory.CreateServiceFacture2018().GetCompteComptableList()

	End Sub

	Public Sub ShowCompteComptables()
		' Only a Nothing cache triggers a load. An empty list that was loaded or passed in earlier
		' is shown as it is, without calling the service again.
		If m_CompteComptables Is Nothing Then LoadCompteComptables()

		ShowCompteComptables(m_CompteComptables)

	End Sub

	Public Sub ShowCompteComptables(ByVal lst As CompteComptableList)

		If lst Is Nothing Then lst = New CompteComptableList

		' The caller's list becomes the cache, while the placeholders go only into _lst.
		m_CompteComptables = lst

		Dim _lst As New CompteComptableList(m_CompteComptables)

		' Both helpers insert at index 0, so the one called last ends up first. With both options
		' on, the order is "Aucun", then "Tous les éléments ", then the accounts.
		AddTousLesElements(_lst)
		AddElementAucun(_lst)

		With Cbo
			' Items are cleared before being added, so repeated calls replace the list instead of
			' adding to it.
			.Items.Clear()
			.Items.AddRange(_lst.ToArray)
			.DisplayMember = "LibelleCbo"
			.ValueMember = "Id"
		End With

	End Sub

	''' <summary>
	''' Only the displayed items are removed. The cache stays, so ShowCompteComptables() shows them
	''' again without calling the service.
	''' </summary>
	Public Sub ClearCompteComptables()
		Cbo.Items.Clear()
	End Sub

	Public Sub SelectCompteComptableById(ByVal idCompteComptable As Short)
		' The first item whose Id equals the given Short is selected. If none matches, the
		' selection does not change.
		For Each _CompteComptable As CompteComptable In Cbo.Items
			If idCompteComptable = _CompteComptable.Id Then
				Cbo.SelectedItem = _CompteComptable
				Exit For
			End If
		Next
	End Sub

	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Property SelectedCompteComptable() As CompteComptable
		Get
			Return CType(Cbo.SelectedItem, CompteComptable)
		End Get
		Set(ByVal Value As CompteComptable)
			Cbo.SelectedItem = Value
		End Set
	End Property

	Public Sub SelectFirst()
		If Cbo.Items.Count > 0 Then cbo.SelectedIndex = 0
	End Sub

	Public Sub Unselect()
		cbo.SelectedIndex = -1

	End Sub


End Class
