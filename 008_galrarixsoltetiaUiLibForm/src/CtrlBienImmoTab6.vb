''' <summary>
''' Holds the property (BienImmobilier) and the general settings (ParametrageGeneral) that a caller
''' assigns, and fills the owner's civility combo on load. CurrentBienImmo must be set before
''' ShowTabControlData is called, because that method throws when no property is assigned.
''' </summary>
Public Class CtrlBienImmoTab6

    Private m_CurrentBienImmo As galrarix.soltetia.CoreStd.BienImmobilier
    Private m_AppContext As galrarix.soltetia.CoreStd.ParametrageGeneral

    Public Property CurrentBienImmo() As galrarix.soltetia.CoreStd.BienImmobilier
        Get
            Return m_CurrentBienImmo
        End Get
        Set(ByVal value As galrarix.soltetia.CoreStd.BienImmobilier)
            m_CurrentBienImmo = value
        End Set
    End Property

    Public Property AppContext() As galrarix.soltetia.CoreStd.ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal value As galrarix.soltetia.CoreStd.ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property

    Public Sub performLoad()

        'On remplit ici le combo des civilités
        CboCiviliteProprietaire.ShowElementAucun = False
        ' ShowElementAucun is switched off before the fill call, so the combo is filled with that
        ' setting already in place.
        CboCiviliteProprietaire.ShowCiviliteTypes()

    End Sub

    Public Sub AppliqueRestrictionPro(ByVal _bAutorise As Boolean)
    End Sub

    Public Property EstCreationDupliquer As Boolean = False
    Public Sub ShowTabControlData()

        ' A missing property is raised as an explicit NullReferenceException with its own message.
        If m_CurrentBienImmo Is Nothing Then
            Throw New NullReferenceException("Aucun bien assigné au control")
        End If

    End Sub

    Public Sub UpdateTabControlData()

    End Sub


End Class
