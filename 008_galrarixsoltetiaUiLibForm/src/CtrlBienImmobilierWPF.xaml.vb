' A WPF user control that hands one BienImmobilier, its general settings and a duplication flag to
' six tab sub-controls, and relays load, restriction, display and update calls to each tab in
' order 1 to 6. Each property setter stores the value locally, then pushes it to every tab. A
' usual sequence is: set AppContext and CurrentBienImmo, call performLoad, then ShowBienImmo to
' fill the tabs, and later UpdateBienImmo to write the edits back into the object.
Imports System.Windows.Forms
Imports galrarix.soltetia.CoreStd
Imports System.Windows

Partial Public Class CtrlBienImmobilierWPF

    Private m_CurrentBienImmo As CoreStd.BienImmobilier
    Private m_AppContext As CoreStd.ParametrageGeneral

    ''' <summary>
    ''' Assigning Nothing to a Boolean gives False, so the control starts in normal, non-duplication
    ''' mode.
    ''' </summary>
    Private m_EstCreationDupliquer As Boolean = Nothing

    Public Property CurrentBienImmo As CoreStd.BienImmobilier
        Get

            Return m_CurrentBienImmo
        End Get
        Set(value As BienImmobilier)
            m_CurrentBienImmo = value

            CtrlBienImmoTab1.CurrentBienImmo = value
            CtrlBienImmoTab2.CurrentBienImmo = value
            CtrlBienImmoTab3.CurrentBienImmo = value
            CtrlBienImmoTab4.CurrentBienImmo = value
            CtrlBienImmoTab5.CurrentBienImmo = value
            CtrlBienImmoTab6.CurrentBienImmo = value
        End Set
    End Property

    Public Property AppContext() As CoreStd.ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(AppctxValue As CoreStd.ParametrageGeneral)
            m_AppContext = AppctxValue

            CtrlBienImmoTab1.AppContext = AppctxValue
            CtrlBienImmoTab2.AppContext = AppctxValue
            CtrlBienImmoTab3.AppContext = AppctxValue
            CtrlBienImmoTab4.AppContext = AppctxValue
            CtrlBienImmoTab5.AppContext = AppctxValue
            CtrlBienImmoTab6.AppContext = AppctxValue
        End Set
    End Property

    ''' <summary>
    ''' When True, UpdateBienImmo replaces the address and base tariff with new objects, even if the
    ''' current object already has them.
    ''' </summary>
    Public Property EstCreationDupliquer As Boolean
        Get
            Return m_EstCreationDupliquer
        End Get
        Set(value As Boolean)
            m_EstCreationDupliquer = value
            CtrlBienImmoTab1.EstCreationDupliquer = value
            CtrlBienImmoTab2.EstCreationDupliquer = value
            CtrlBienImmoTab3.EstCreationDupliquer = value
            CtrlBienImmoTab4.EstCreationDupliquer = value
            CtrlBienImmoTab5.EstCreationDupliquer = value
            CtrlBienImmoTab6.EstCreationDupliquer = value
        End Set
    End Property

    ' Instantiate des valeurs
    Public Sub performLoad()
        CtrlBienImmoTab1.performLoad()
        CtrlBienImmoTab2.performLoad()
        CtrlBienImmoTab3.performLoad()
        CtrlBienImmoTab4.performLoad()
        CtrlBienImmoTab5.performLoad()
        CtrlBienImmoTab6.performLoad()

        ' Tab 6 is disabled right after loading, whatever data is loaded later.
        CtrlBienImmoTab6.Enabled = False
    End Sub

    Public Sub AppliqueRestrictionPro(_bAutorise As Boolean)
        CtrlBienImmoTab1.AppliqueRestrictionPro(_bAutorise)
        CtrlBienImmoTab2.AppliqueRestrictionPro(_bAutorise)
        CtrlBienImmoTab3.AppliqueRestrictionPro(_bAutorise)
        CtrlBienImmoTab4.AppliqueRestrictionPro(_bAutorise)
        CtrlBienImmoTab5.AppliqueRestrictionPro(_bAutorise)
        CtrlBienImmoTab6.AppliqueRestrictionPro(_bAutorise)
    End Sub

    ' Affiche les valeurs du bien immobilier dans le control
    Public Sub ShowBienImmo()
        ' Display needs an object, so the check runs before any tab is touched; no tab is partly
        ' filled when it fails.
        If m_CurrentBienImmo Is Nothing Then Throw New NullReferenceException("Aucun bien assigné au control")
        Me.CtrlBienImmoTab1.ShowTabControlData()
        Me.CtrlBienImmoTab2.ShowTabControlData()
        Me.CtrlBienImmoTab3.ShowTabControlData()
        Me.CtrlBienImmoTab4.ShowTabControlData()
        Me.CtrlBienImmoTab5.ShowTabControlData()
        Me.CtrlBienImmoTab6.ShowTabControlData()

    End Sub

    ' Fait la mise à jour du bien immobilier
    Public Sub UpdateBienImmo()
        ' With no object assigned, an update creates a new one, so this method also covers
        ' creation.
        If m_CurrentBienImmo Is Nothing Then Me.m_CurrentBienImmo = New CoreStd.BienImmobilier()

        ' Cas des duplication
        If (m_CurrentBienImmo.AdresseBien Is Nothing OrElse m_EstCreationDupliquer = True) Then
            ' A duplicate gets its own new Adresse here rather than keeping the one on the copied
            ' object.
            m_CurrentBienImmo.AdresseBien = New CoreStd.Adresse
        End If

        If (m_CurrentBienImmo.TarifBaseItem Is Nothing OrElse m_EstCreationDupliquer = True) Then
            m_CurrentBienImmo.TarifBaseItem = New CoreStd.TarifsBaseItem
        End If

        ' Group and activity type are set on every update before the tabs write their data, so
        ' these values never come from the tabs' inputs.
        m_CurrentBienImmo.IdItemGroup = ItemGroupTypeEnum.BienImmobilier

        ' Dans le gestionnaire de propriétés, le bien n'est pas une activité 
        m_CurrentBienImmo.IdActiviteType = ActiviteTypeEnum.Location

        CtrlBienImmoTab1.CurrentBienImmo = Me.m_CurrentBienImmo
        CtrlBienImmoTab2.CurrentBienImmo = Me.m_CurrentBienImmo
        CtrlBienImmoTab3.CurrentBienImmo = Me.m_CurrentBienImmo
        CtrlBienImmoTab4.CurrentBienImmo = Me.m_CurrentBienImmo
        CtrlBienImmoTab5.CurrentBienImmo = Me.m_CurrentBienImmo
        CtrlBienImmoTab6.CurrentBienImmo = Me.m_CurrentBienImmo


        ' Tabs write in order 1 to 6, so if two tabs set the same field, the later tab's value
        ' wins.
        CtrlBienImmoTab1.UpdateTabControlData()
        CtrlBienImmoTab2.UpdateTabControlData()
        CtrlBienImmoTab3.UpdateTabControlData()
        CtrlBienImmoTab4.UpdateTabControlData()
        CtrlBienImmoTab5.UpdateTabControlData()
        CtrlBienImmoTab6.UpdateTabControlData()
    End Sub
End Class
