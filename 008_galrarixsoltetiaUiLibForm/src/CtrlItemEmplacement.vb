' A hosted panel (through IContainable) for entering or editing one ItemEmplacement record: its
' agency, item, assignment date and remark. PerformLoad fills both combos and picks a starting
' item: the one whose id is in m_IdItemSelectedInImagePlanning if that is positive, else the
' first. ShowItemEmplacement then selects the ids of an existing record among those filled
' entries. PerformOK validates the two combos, and updateItemEmplacement copies the fields back
' into CurrentItemEmplacement. The selection handlers clear the error marks that validation
' leaves.
Imports galrarix.soltetia.CoreStd
Public Class CtrlItemEmplacement
    Implements IContainable


    ''' <summary>
    ''' Read only by PerformLoad, so it must be set before that call; 0 or a negative value falls
    ''' back to the first item.
    ''' </summary>
    Public m_IdItemSelectedInImagePlanning As Integer = 0
    Dim m_CurrentItemEmplacement As ItemEmplacement
    Dim m_AppContext As ParametrageGeneral

    Public Property CurrentItemEmplacement As ItemEmplacement
        Get
            Return m_CurrentItemEmplacement
        End Get
        Set(value As ItemEmplacement)
            m_CurrentItemEmplacement = value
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

    Dim myEvents As New ContainableEvents()

    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        If checkValues() Then
            Return True

        Else
            Return False
        End If
    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    ''' <summary>
    ''' A new ContainableProperties object is built on every read, with the accept button turned
    ''' off.
    ''' </summary>
    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Dim res As New ContainableProperties
            res.Title = "Emplacement manuel élément... "
            res.BackColor = System.Drawing.Color.Transparent
            res.NoAcceptBouton = True
            Return res
        End Get
    End Property

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    Public Sub New()
        InitializeComponent()
    End Sub


    Function checkValues() As Boolean
        Dim b As Boolean = True
        ' Plain And, not AndAlso, so both checks always run. With neither combo chosen, both get
        ' an error mark at once rather than only the agency.
        b = b And CheckAgence()
        b = b And CheckItem()
        Return b
    End Function
    Function CheckAgence() As Boolean
        ' A missing selection and a selection with Id 0 both fail, so an entry with a non-positive
        ' id never counts as chosen.
        If Me.CboAgence1.SelectedAgence IsNot Nothing AndAlso Me.CboAgence1.SelectedAgence.IdAgence > 0 Then
            Return True
        Else
            ErrorProvider1.SetError(Me.CboAgence1, "Cet élément est obligatoire")
            Return False
        End If
    End Function
    Function CheckItem() As Boolean
        If Me.CboItems1.SelectedItem IsNot Nothing AndAlso Me.CboItems1.SelectedItem.IdItem > 0 Then
            Return True
        Else
            ErrorProvider1.SetError(Me.CboItems1, "Cet élément est obligatoire")
            Return False
        End If
    End Function

    Public Sub PerformLoad()

        CboAgence1.ShowElementAucun = False
        CboAgence1.ShowAgence()
        CboAgence1.SelectFirst()

        CboItems1.ShowElementAucun = False
        CboItems1.ShowItems()
        If m_IdItemSelectedInImagePlanning > 0 Then
            Me.CboItems1.SelectItemById(m_IdItemSelectedInImagePlanning)
        Else
            Me.CboItems1.SelectFirst()
        End If
    End Sub

    Public Sub ShowItemEmplacement()
        ' Works only for a stored record: a new record with Id 0 throws here, as does a missing
        ' one.
        If Me.m_CurrentItemEmplacement Is Nothing OrElse Me.m_CurrentItemEmplacement.Id <= 0 Then Throw New NullReferenceException("Aucun Emplacement assignée au control")
        Me.txtIdEmplacement.Text = Me.m_CurrentItemEmplacement.Id.ToString

        If Me.m_CurrentItemEmplacement.IdAgence > 0 Then Me.CboAgence1.SelectAgenceById(Me.m_CurrentItemEmplacement.IdAgence)
        If Me.m_CurrentItemEmplacement.IdItem > 0 Then Me.CboItems1.SelectItemById(Me.m_CurrentItemEmplacement.IdItem)
        ' Comparing to Nothing tests for the default Date, so an unset date leaves the picker's
        ' current value as it is.
        If Me.m_CurrentItemEmplacement.DateAffectation <> Nothing Then Me.CtrlDateTimePiker1.SetDateTime(Me.m_CurrentItemEmplacement.DateAffectation)
        Me.txtRemarque.Text = Me.m_CurrentItemEmplacement.Remarque
    End Sub

    Public Sub updateItemEmplacement()
        ' With no record assigned, a fresh one starts with Id 0 and IdEvt 0, the values a new
        ' record carries.
        If Me.CurrentItemEmplacement Is Nothing Then
            Me.CurrentItemEmplacement = New ItemEmplacement
            Me.CurrentItemEmplacement.Id = 0
            Me.CurrentItemEmplacement.IdEvt = 0
        End If
        ' An invalid agency choice leaves the record's previous IdAgence untouched instead of
        ' clearing it; the same holds for IdItem below.
        If Me.CboAgence1.SelectedAgence IsNot Nothing AndAlso Me.CboAgence1.SelectedAgence.IdAgence > 0 Then
            Me.m_CurrentItemEmplacement.IdAgence = Me.CboAgence1.SelectedAgence.IdAgence
        End If
        If Me.CboItems1.SelectedItem IsNot Nothing AndAlso Me.CboItems1.SelectedItem.IdItem > 0 Then
            Me.m_CurrentItemEmplacement.IdItem = Me.CboItems1.SelectedItem.IdItem
        End If
        ' Every record written from this panel is marked Retour_manuel, whatever its earlier creation
        ' type.
        m_CurrentItemEmplacement.TypeCreation = ItemEmplacementTypeEnum.Retour_manuel

        ' Date and remark are always overwritten, so an empty text box erases an earlier remark.
        Me.m_CurrentItemEmplacement.DateAffectation = Me.CtrlDateTimePiker1.GetDateTime()
        Me.m_CurrentItemEmplacement.Remarque = Me.txtRemarque.Text
    End Sub
    Private Sub CboItems1_ItemSelected(sender As Object, e As EventArgs) Handles CboItems1.ItemSelected
        ' Choosing any item removes the mark CheckItem set, even before the next validation runs.
        Me.ErrorProvider1.SetError(Me.CboItems1, String.Empty)
    End Sub

    Private Sub CboAgence1_AgenceSelected(sender As Object, e As EventArgs) Handles CboAgence1.AgenceSelected
        Me.ErrorProvider1.SetError(Me.CboAgence1, String.Empty)
    End Sub
End Class
