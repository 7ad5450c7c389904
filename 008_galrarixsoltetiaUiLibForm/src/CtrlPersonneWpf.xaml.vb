' Combines three tab controls into one WPF person editor and forwards each operation to the tabs
' in the order 1, 2, 3. The Personne and ParametrageGeneral set here are pushed to all three tabs,
' so the tabs share one object. UpdatePersonne fills in missing parts of that object before the
' tabs write into it, and CheckValue combines the tabs' validations.
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.CoreStd
Partial Public Class CtrlPersonneWpf
    Inherits System.Windows.Controls.UserControl


    Private m_ItemHelper As New ItemHelper

    Private m_CurrentPersonne As Personne
    Private m_AppContext As ParametrageGeneral


    Public Property CurrentPersonne() As Personne
        Get
            Return m_CurrentPersonne
        End Get
        Set(value As Personne)
            Me.m_CurrentPersonne = value
            CtrlPersonneTab1.CurrentPersonne = value
            CtrlPersonneTab2.CurrentPersonne = value
            CtrlPersonneTab3.CurrentPersonne = value
        End Set
    End Property
    Public Property AppContext() As ParametrageGeneral
        Get
            Return m_AppContext
        End Get

        Set(value As ParametrageGeneral)
            m_AppContext = value
            CtrlPersonneTab1.AppContext = value
            CtrlPersonneTab2.AppContext = value
            CtrlPersonneTab3.AppContext = value
        End Set
    End Property
    Public Sub performLoad()
        CtrlPersonneTab1.performLoad()
        CtrlPersonneTab2.performLoad()
        CtrlPersonneTab3.performLoad()
    End Sub

    Public Sub AppliqueRestrictionPro(ByVal _bAutorise As Boolean)
        CtrlPersonneTab1.AppliqueRestrictionPro(_bAutorise)
        CtrlPersonneTab2.AppliqueRestrictionPro(_bAutorise)
        CtrlPersonneTab3.AppliqueRestrictionPro(_bAutorise)
    End Sub
    Public Sub ShowPersonne()
        ' Showing needs a person already assigned; unlike UpdatePersonne, nothing is created here.
        If m_CurrentPersonne Is Nothing Then Throw New NullReferenceException("Aucun bien assigné au control")

        CtrlPersonneTab1.ShowTabControlData()
        CtrlPersonneTab2.ShowTabControlData()
        CtrlPersonneTab3.ShowTabControlData()
    End Sub
    Public Sub UpdatePersonne()

        ' Missing objects are created so the tabs always receive a Personne with a tarif item and
        ' an address to write into.
        If m_CurrentPersonne Is Nothing Then m_CurrentPersonne = New Personne
        If m_CurrentPersonne.TarifBaseItem Is Nothing Then m_CurrentPersonne.TarifBaseItem = New TarifsBaseItem
        If m_CurrentPersonne.AdressePersonne Is Nothing Then m_CurrentPersonne.AdressePersonne = New Adresse

        ' These two values are overwritten on every update, whatever the caller set before.
        m_CurrentPersonne.IdItemGroup = ItemGroupTypeEnum.Personne
        m_CurrentPersonne.IdActiviteType = ActiviteTypeEnum.Location

        ' The reference is assigned again because m_CurrentPersonne may have just been created
        ' above; otherwise the tabs would still hold the old reference or Nothing.
        Me.CtrlPersonneTab1.CurrentPersonne = m_CurrentPersonne
        Me.CtrlPersonneTab2.CurrentPersonne = m_CurrentPersonne
        Me.CtrlPersonneTab3.CurrentPersonne = m_CurrentPersonne

        CtrlPersonneTab1.UpdateTabControlData()
        CtrlPersonneTab2.UpdateTabControlData()
        CtrlPersonneTab3.UpdateTabControlData()

    End Sub
    Public Function CheckValue() As Boolean
        Dim bResult As Boolean = True

        ' And does not short-circuit, so all three tabs are checked even when an earlier one
        ' fails. The result is True only if every tab returns True.
        bResult = bResult And CtrlPersonneTab1.CheckValue()
        bResult = bResult And CtrlPersonneTab2.CheckValue()
        bResult = bResult And CtrlPersonneTab3.CheckValue()

        Return bResult
    End Function
End Class
