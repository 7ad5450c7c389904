' Exposes the printing-options control's settings as read/write properties. Every setter stores
' the value straight into its matching m_ field without validation. The one exception is that
' assigning the current options model also copies the model's Libelle into the current model name,
' which keeps the two in step.
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.Printing
Partial Public Class CtrlOptionsPrinting
    Inherits System.Windows.Forms.UserControl
    Implements IContainable

    Public Property CurrentModeleOptionsPrinting() As ModeleOptionsPrinting
        Get

            Return Me.m_CurrentModeleOptionsPrinting
        End Get
        Set(value As ModeleOptionsPrinting)
            Me.m_CurrentModeleOptionsPrinting = value
            ' The assigned value must not be Nothing, since its Libelle is read at once. If
            ' Libelle is reassigned on the model later, the stored name keeps the old value until
            ' this setter runs again.
            Me.m_CurrentNomModele = m_CurrentModeleOptionsPrinting.Libelle
        End Set
    End Property

    Public Property AutorisePro() As Boolean
        Get

            Return Me.m_AutorisePro
        End Get
        Set(value As Boolean)
            Me.m_AutorisePro = value
        End Set
    End Property

    Public Property AppContext() As ParametrageGeneral
        Get

            Return Me.m_AppContext
        End Get
        Set(value As ParametrageGeneral)
            Me.m_AppContext = value
        End Set
    End Property

    Public Property RemarqueFromNewContrat() As String
        Get

            Return Me.m_RemarqueFromNewContrat
        End Get
        Set(value As String)
            Me.m_RemarqueFromNewContrat = value
        End Set
    End Property

    'Mode forcé
    Public Property ForceQtyJourLoc1() As Boolean
        Get

            Return Me.m_ForceQtyJourLoc1
        End Get
        Set(value As Boolean)
            Me.m_ForceQtyJourLoc1 = value
        End Set
    End Property

    Public Property ModeNumerotationContrat() As Short
        Get

            Return Me.m_ModeNumerotationContrat
        End Get
        Set(value As Short)
            Me.m_ModeNumerotationContrat = value
        End Set
    End Property

    Public Property NumeroContrat() As String
        Get
            Return Me.m_NumeroContrat
        End Get
        Set(value As String)
            ' Stored exactly as given; this setter does nothing with ModeNumerotationContrat.
            Me.m_NumeroContrat = value
        End Set
    End Property

End Class
