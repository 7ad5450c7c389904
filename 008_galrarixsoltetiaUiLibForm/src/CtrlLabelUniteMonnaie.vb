Imports System.Windows.Forms
Imports galrarix.soltetia.CoreStd

'Classe de Controle affiche l'unite monetaire de l'application comptable
'A repositionner dans le module Contrôles standardisés (ComLi.ActiveX) - 26/07/2016

Public Class CtrlLabelUniteMonnaie

    ''' <summary>
    ''' récupération du context sur l'utilisateur
    ''' </summary>
    Private m_AppContext As ParametrageGeneral
    Public Property AppContext() As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal value As ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property

    Public Sub New()

        ' Cet appel est requis par le Concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        Me.labelUniteMonnaie.Text = "Eur"

    End Sub

    Public Sub DefiniDevise(_devise As DeviseEnum)
        ' Zero or negative values fall back to the euro symbol.
        If _devise > 0 Then Me.labelUniteMonnaie.Text = DeviseEnumTools.GetLibelleCourtSymbole(_devise) Else Me.labelUniteMonnaie.Text = DeviseEnumTools.GetLibelleCourtSymbole(DeviseEnum.EURO)
    End Sub
    Public Sub PerformLoad()
        ' Without a context the label keeps its current text, "Eur" from the constructor or the
        ' last DefiniDevise.
        If m_AppContext IsNot Nothing Then Me.DefiniDevise(m_AppContext.Devise)
    End Sub

End Class
