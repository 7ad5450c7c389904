' Lists accounting families in a Windows Forms ComboBox and raises FamilleComptableSelected on
' every selected index change. The families are fetched from the invoicing service the first time
' they are shown. ShowFamilleComptables loads m_FamilleComptables only when it is Nothing. It then
' fills the ComboBox from a copy, with an optional leading "Aucune" entry.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

<System.ComponentModel.DefaultEvent("FamilleComptableSelected")> _
Public Class CboFamilleComptable

    Public Event FamilleComptableSelected As EventHandler

    Private m_FamilleComptables As FamilleComptableList

    Public Property FamilleComptables() As FamilleComptableList
        Get
            Return m_FamilleComptables
        End Get
        Set(ByVal value As FamilleComptableList)
            m_FamilleComptables = value
        End Set
    End Property

    Private Sub cbo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbo.SelectedIndexChanged
        ' Carries no data; handlers read SelectedFamilleComptable.
        RaiseEvent FamilleComptableSelected(Me, EventArgs.Empty)
    End Sub


    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DefaultValue(ComboBoxStyle.DropDownList)> _
    Public Property DropDownStyle As System.Windows.Forms.ComboBoxStyle
        Get
            Return Cbo.DropDownStyle
        End Get
        Set(value As System.Windows.Forms.ComboBoxStyle)
            Cbo.DropDownStyle = value
        End Set
    End Property

    Private Sub AddElementAucun(ByVal lst As FamilleComptableList)
        If m_ShowElementAucun Then
            Dim fc As New FamilleComptable
            fc.Libelle = "Aucune"
            lst.Insert(0, fc)
        End If
    End Sub

    Private m_ShowElementAucun As Boolean = True
    <System.ComponentModel.Description("Indique s'il faut ajouter l'élement ""aucun"" en  debut de liste")> _
    Public Property ShowElementAucun As Boolean
        Get
            Return m_ShowElementAucun
        End Get
        Set(value As Boolean)
            m_ShowElementAucun = value
        End Set
    End Property

    Public Sub LoadFamilleComptables()
        ' Overwrites any list set earlier through FamilleComptables.
        m_FamilleComptables = ServiceFactory.CreateServiceFacture2018.GetFamilleComptableList
    End Sub

    Public Sub ShowFamilleComptables()
        ' Only Nothing triggers a load. An empty list set earlier is shown as is, giving just the
        ' "Aucune" entry when ShowElementAucun is True.
        If m_FamilleComptables Is Nothing Then LoadFamilleComptables()
        ShowFamilleComptables(m_FamilleComptables)
    End Sub

    Public Sub ShowFamilleComptables(ByVal lst As FamilleComptableList)
        If lst Is Nothing Then lst = New FamilleComptableList
        m_FamilleComptables = lst

        ' The copy receives the "Aucune" insert, so the cached list keeps only real families.
        Dim lstNew As New FamilleComptableList(m_FamilleComptables)

        AddElementAucun(lstNew)

        With Me.Cbo
            ' Clearing first makes repeated calls replace the items rather than add to them.
            .Items.Clear()
            .Items.AddRange(lstNew.ToArray)
            .DisplayMember = "Libelle"
            .ValueMember = "Id"
        End With
    End Sub

    Public Sub ClearFamilleComptables()
        ' The cached list survives, so a later parameterless ShowFamilleComptables shows it again
        ' without calling the service.
        Me.Cbo.Items.Clear()
    End Sub

    Public Sub SelectFamilleComptableById(ByVal idFamilleComptable As Int16)
        ' Each item, the "Aucune" entry included, is compared by Id; the first match is selected,
        ' and a missing id changes nothing.
        For Each fc As FamilleComptable In Me.Cbo.Items
            If idFamilleComptable = fc.Id Then
                Cbo.SelectedItem = fc
                Exit Sub
            End If
        Next
    End Sub

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedFamilleComptable As FamilleComptable
        Get
            Return Cbo.SelectedItem
        End Get
        Set(value As FamilleComptable)
            Me.Cbo.SelectedItem = value
        End Set
    End Property

    Public Sub SelectFirst()
        ' When "Aucune" is shown it sits at index 0, so this selects it, not the first family.
        If Me.Cbo.Items.Count > 0 Then Me.Cbo.SelectedIndex = 0
    End Sub

    Public Sub Unselect()
        Me.Cbo.SelectedIndex = -1
    End Sub


End Class
