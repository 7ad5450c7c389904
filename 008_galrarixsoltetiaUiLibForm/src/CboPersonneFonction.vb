' A user control wraps the Cbo combo box to list PersonneFonction entries and raises
' PersonneFonctionSelected whenever its selected index changes. The entries are stored in
' m_PersonneFonctions, which is set by the caller or fetched from the personne service through
' LoadPersonneFonctions. ShowPersonneFonctions fills the combo from that list and can put an
' "Aucun" entry first. The selection helpers search only the items currently in the combo, so they
' need a prior Show call.
Imports galrarix.soltetia.CoreStd

<System.ComponentModel.DefaultEvent("PersonneFonctionSelected")> _
Public Class CboPersonneFonction


    Public Event PersonneFonctionSelected As EventHandler

    Private m_PersonneFonctions As PersonneFonctionList
    Private m_ShowElementAucun As Boolean = True

    Private Sub cbo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cbo.SelectedIndexChanged
        RaiseEvent PersonneFonctionSelected(Me, EventArgs.Empty)
    End Sub

    <ComponentModel.Browsable(True), ComponentModel.DefaultValue(ComboBoxStyle.DropDownList)>
    Public Property DropDownStyle() As System.Windows.Forms.ComboBoxStyle
        Get
            Return Cbo.DropDownStyle
        End Get
        Set(ByVal value As System.Windows.Forms.ComboBoxStyle)
            Cbo.DropDownStyle = value
        End Set
    End Property

    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property PersonneFonctions() As PersonneFonctionList
        Get
            Return m_PersonneFonctions
        End Get
        Set(ByVal value As PersonneFonctionList)
            m_PersonneFonctions = value
        End Set
    End Property

    ''' <summary>
    ''' The placeholder has only Libelle set, so its IdFonction keeps whatever default
    ''' PersonneFonction gives it.
    ''' </summary>
    Private Sub AddElementAucun(lst As PersonneFonctionList)
        If m_ShowElementAucun Then
            Dim pf As New PersonneFonction
            pf.Libelle = "Aucun"
            lst.Insert(0, pf)
        End If
    End Sub

    <ComponentModel.Description("Indique s'il faut ajouter l'élement ""aucun"" en  debut de liste")>
    Public Property ShowElementAucun() As Boolean
        Get
            Return m_ShowElementAucun
        End Get
        Set(ByVal value As Boolean)
            m_ShowElementAucun = value
        End Set
    End Property

    ''' <summary>
    ''' Replaces any list already held, but the combo keeps its old items until
    ''' ShowPersonneFonctions runs.
    ''' </summary>
    Public Sub LoadPersonneFonctions()
        Me.m_PersonneFonctions = ServiceStd.ServiceFactory.CreateServicePersonne().GetPersonneFonctionList()
    End Sub

    Public Sub ShowPersonneFonctions()
        If Me.m_PersonneFonctions Is Nothing Then
            LoadPersonneFonctions()
        End If
        ShowPersonneFonctions(Me.m_PersonneFonctions)
    End Sub

    Public Sub ShowPersonneFonctions(lst As PersonneFonctionList)
        ' A Nothing list becomes empty, so the combo shows at most the placeholder.
        If lst Is Nothing Then lst = New PersonneFonctionList
        Me.m_PersonneFonctions = lst
        ' The placeholder is inserted into lst2, which is built from the stored list, instead of
        ' into m_PersonneFonctions itself.
        Dim lst2 = New PersonneFonctionList(Me.m_PersonneFonctions)
        AddElementAucun(lst2)
        With Cbo
            .Items.Clear()
            .Items.AddRange(lst2.ToArray())
            ' These are property names read by reflection, so renaming LibelleCBO or IdFonction on
            ' PersonneFonction breaks the display without a compile error.
            .DisplayMember = "LibelleCBO"
            .ValueMember = "IdFonction"
        End With
    End Sub

    ''' <summary>
    ''' m_PersonneFonctions is kept, so calling ShowPersonneFonctions without arguments redisplays
    ''' it without loading again.
    ''' </summary>
    Public Sub ClearPersonneFonctions()
        Cbo.Items.Clear()
    End Sub

    ''' <summary>
    ''' The first matching item wins, and when no id matches, the current selection stays unchanged.
    ''' </summary>
    Public Sub SelectPersonneFonctionById(idPersonneFonction As Int16)
        For Each pf As PersonneFonction In Cbo.Items
            If idPersonneFonction = pf.IdFonction Then
                Cbo.SelectedItem = pf
                Exit Sub
            End If
        Next
    End Sub

    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property SelectedPersonneFonction As PersonneFonction
        Get
            Return Cbo.SelectedItem
        End Get
        Set(value As PersonneFonction)
            Cbo.SelectedItem = value
        End Set
    End Property

    ''' <summary>
    ''' When ShowElementAucun is true, index 0 is the "Aucun" placeholder.
    ''' </summary>
    Public Sub SelectFirst()
        If Cbo.Items.Count > 0 Then
            Cbo.SelectedIndex = 0
        End If
    End Sub

    Public Sub Unselect()
        Cbo.SelectedIndex = -1
    End Sub
End Class
