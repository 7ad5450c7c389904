Imports galrarix.soltetia.CoreStd

''' <summary>
''' Fiche matériel / véhicule en onglets (WPF), hébergée par CtrlMaterielTPBase : l'onglet général
''' (CtrlMaterielTP) et les onglets 2 à 6, tous sur le même MaterielTP.
''' </summary>
Partial Public Class CtrlMaterielTPWpf

    ''' <summary>
    ''' The same reference is held by this control and by its six children.
    ''' </summary>
    Private m_CurrentMaterielTP As MaterielTP
    Private m_AppContext As ParametrageGeneral
    Private m_EstCreationDupliquer As Boolean

    Public Property CurrentMaterielTP As MaterielTP
        Get
            Return m_CurrentMaterielTP
        End Get
        Set(value As MaterielTP)
            m_CurrentMaterielTP = value
            ' Every child gets the same object, so all tabs read and write one MaterielTP.
            CtrlMaterielTP1.CurrentMaterielTP = value
            CtrlMaterielTPTab2.CurrentMaterielTP = value
            CtrlMaterielTPTab3.CurrentMaterielTP = value
            CtrlMaterielTPTab4.CurrentMaterielTP = value
            CtrlMaterielTPTab5.CurrentMaterielTP = value
            CtrlMaterielTPTab6.CurrentMaterielTP = value
        End Set
    End Property

    Public Property AppContext As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As ParametrageGeneral)
            m_AppContext = value
            ' Passed down to all six children in the same order as the material.
            CtrlMaterielTP1.AppContext = value
            CtrlMaterielTPTab2.AppContext = value
            CtrlMaterielTPTab3.AppContext = value
            CtrlMaterielTPTab4.AppContext = value
            CtrlMaterielTPTab5.AppContext = value
            CtrlMaterielTPTab6.AppContext = value
        End Set
    End Property

    Public Property EstCreationDupliquer As Boolean
        Get
            Return m_EstCreationDupliquer
        End Get
        Set(value As Boolean)
            m_EstCreationDupliquer = value
            ' Passed down so each tab can act on a duplicated material.
            CtrlMaterielTP1.EstCreationDupliquer = value
            CtrlMaterielTPTab2.EstCreationDupliquer = value
            CtrlMaterielTPTab3.EstCreationDupliquer = value
            CtrlMaterielTPTab4.EstCreationDupliquer = value
            CtrlMaterielTPTab5.EstCreationDupliquer = value
            CtrlMaterielTPTab6.EstCreationDupliquer = value
        End Set
    End Property

    Public Sub performLoad()
        ' Loads the general tab and then tabs 2 to 6, in tab order.
        CtrlMaterielTP1.PerformLoad()
        CtrlMaterielTPTab2.performLoad()
        CtrlMaterielTPTab3.performLoad()
        CtrlMaterielTPTab4.performLoad()
        CtrlMaterielTPTab5.performLoad()
        CtrlMaterielTPTab6.performLoad()
    End Sub

    Public Sub AppliqueRestrictionPro(_bAutorise As Boolean)
        ' The general tab is left out; only tabs 2 to 6 get the restriction.
        CtrlMaterielTPTab2.AppliqueRestrictionPro(_bAutorise)
        CtrlMaterielTPTab3.AppliqueRestrictionPro(_bAutorise)
        CtrlMaterielTPTab4.AppliqueRestrictionPro(_bAutorise)
        CtrlMaterielTPTab5.AppliqueRestrictionPro(_bAutorise)
        CtrlMaterielTPTab6.AppliqueRestrictionPro(_bAutorise)
    End Sub

    ''' <summary>
    ''' And, not AndAlso, so every tab runs its own check even after an earlier one fails.
    ''' </summary>
    Public Function CheckValue() As Boolean
        ' The general tab is checked through its PerformOK; the other tabs use CheckValue.
        Dim bResult As Boolean = CtrlMaterielTP1.PerformOK()
        bResult = bResult And CtrlMaterielTPTab2.CheckValue()
        bResult = bResult And CtrlMaterielTPTab3.CheckValue()
        bResult = bResult And CtrlMaterielTPTab4.CheckValue()
        bResult = bResult And CtrlMaterielTPTab5.CheckValue()
        bResult = bResult And CtrlMaterielTPTab6.CheckValue()
        Return bResult
    End Function

    Public Sub ShowMaterielTP()
        ' Showing needs a material, whereas UpdateMaterielTP creates one when none is set.
        If m_CurrentMaterielTP Is Nothing Then Throw New NullReferenceException("Aucun matériel assigné au control")
        CtrlMaterielTP1.ShowMaterielTP()
        CtrlMaterielTPTab2.ShowTabControlData()
        CtrlMaterielTPTab3.ShowTabControlData()
        CtrlMaterielTPTab4.ShowTabControlData()
        CtrlMaterielTPTab5.ShowTabControlData()
        CtrlMaterielTPTab6.ShowTabControlData()
    End Sub

    ''' <summary>
    ''' Saving without an assigned material creates a new one; a duplicate gets new base tariffs.
    ''' All tabs then write into that same object.
    ''' </summary>
    Public Sub UpdateMaterielTP()
        If m_CurrentMaterielTP Is Nothing Then m_CurrentMaterielTP = New MaterielTP
        ' A duplicate always gets fresh base tariffs, so the copy does not keep the tariff object
        ' it was copied from; a material with no tariffs gets one too.
        If m_CurrentMaterielTP.TarifBaseItem Is Nothing OrElse m_EstCreationDupliquer Then m_CurrentMaterielTP.TarifBaseItem = New TarifsBaseItem
        ' Goes through the property so a newly created material reaches every tab before they
        ' write into it.
        Me.CurrentMaterielTP = m_CurrentMaterielTP
        CtrlMaterielTP1.updateMaterielTP()
        CtrlMaterielTPTab2.UpdateTabControlData()
        CtrlMaterielTPTab3.UpdateTabControlData()
        CtrlMaterielTPTab4.UpdateTabControlData()
        CtrlMaterielTPTab5.UpdateTabControlData()
        CtrlMaterielTPTab6.UpdateTabControlData()
    End Sub
End Class
