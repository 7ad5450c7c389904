' A Windows Forms control that shows one CompteComptable for editing inside a host that talks to
' it through IContainable. The caller assigns CurrentCompteComptable and then calls
' ShowCompteComptable, which locks fields according to the account's Id and fills the text boxes.
' On confirmation the host calls PerformOK, which validates the label and code and marks faulty
' fields with ErrorProvider1. updateCompteComptable copies the edited text back into the held
' object and does no validation of its own. The TextChanged handlers clear a field's error mark as
' soon as the user types in it.
Imports galrarix.soltetia.CoreStd
Imports System.Text.RegularExpressions


Public Class CtrlCompteComptable
    Implements IContainable
    Private myEvents As New ContainableEvents

    Private m_CurrentCompteComptable As CompteComptable

    Public Sub New()
        InitializeComponent()

    End Sub

    Public Property CurrentCompteComptable As CompteComptable
        Get
            Return m_CurrentCompteComptable
        End Get
        Set(ByVal value As CompteComptable)
            m_CurrentCompteComptable = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the result of checkValues; error marks stay set on failure so the user can see them.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        If checkValues() Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Closing is never refused.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Dim prop As New ContainableProperties
            prop.Title = "Compte comptable "
            prop.BackColor = Color.Transparent
            prop.NoAcceptBouton = True

            Return prop
        End Get
    End Property

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property


    Public Function checkValues() As Boolean
        Dim res As Boolean = True


        ' VB's And does not short-circuit, so all three checks run and every faulty field is
        ' marked in one pass rather than stopping at the first failure.
        res = res And CheckLibelle() And CheckTypeCompte() And CheckCodeComptable()

        Return res
    End Function

    Public Function CheckLibelle() As Boolean
        ' Only an exactly empty string fails; a label made only of spaces passes.
        If Me.txtLibelle.Text <> "" Then
            Return True
        Else
            ErrorProvider1.SetError(Me.txtLibelle, "Le libellé est obligatoire ")
            Return False
        End If
    End Function

    Public Function CheckTypeCompte() As Boolean

        Return True
    End Function

    Public Function CheckCodeComptable() As Boolean
        If Me.txtCodeComptable.Text <> "" Then
            Return True
        Else
            ' The text is filled before SetError on purpose: assigning Text raises
            ' txtCodeComptable_TextChanged, which clears the error, so reversing these steps would
            ' erase the message. Because the box is now filled, a second PerformOK passes this
            ' check.
            Me.txtCodeComptable.Text = "471"
            Dim str_Erreur As String = "Le code comptable ne peut pas être vide, si vous ne savez pas quoi renseigner, laisser le code comptable d'attente 471"
            ErrorProvider1.SetError(Me.txtCodeComptable, str_Erreur)

            Return False
        End If

    End Function


    Private Function CheckRegexDecimal(ByVal _str As String) As Boolean
        ' Accepts digits with an optional comma and fraction: "12,50" and "7" match, while "1.5",
        ' "-3", "12," and "" do not.
        Dim rgx As New Regex("^[0-9]\d*(\,\d+)?$")
        Return rgx.IsMatch(_str)

    End Function

    Private Sub txtLibelle_TextChanged(sender As Object, e As EventArgs) Handles txtLibelle.TextChanged
        ErrorProvider1.SetError(Me.txtLibelle, String.Empty)
    End Sub

    Private Sub txtCodeComptable_TextChanged(sender As Object, e As EventArgs) Handles txtCodeComptable.TextChanged
        ErrorProvider1.SetError(Me.txtCodeComptable, String.Empty)
    End Sub

    Public Sub PerformLoad()

    End Sub

    ''' <summary>
    ''' txtId is disabled here on load, though ShowCompteComptable may enable it again later.
    ''' </summary>
    Private Sub CtrlControl_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        DesactiveChampsId()
        txtLibelle.Select()
    End Sub

    Public Sub ShowCompteComptable()
        If m_CurrentCompteComptable Is Nothing Then
            ' Thrown before any field is touched, so the controls keep their previous state.
            Throw New NullReferenceException("Aucune compte assignée au control de gestion de Acompte")
        End If

        Dim modifiableCompteComptable As Boolean = True
        Dim modifiableCodeComptable As Boolean = True

        ' An Id with no Case below leaves both flags True, so everything stays editable. Clients
        ' and Tva_collectee lock both label and code; every other listed account locks only the
        ' label.
        Select Case m_CurrentCompteComptable.Id

            Case CompteComptableEnum.Clients
                modifiableCompteComptable = False
                modifiableCodeComptable = False
            Case CompteComptableEnum.Assurance_Transport
                modifiableCompteComptable = False
                modifiableCodeComptable = True
            Case CompteComptableEnum.Banques
                modifiableCompteComptable = False
                modifiableCodeComptable = True
            Case CompteComptableEnum.Caisses
                modifiableCompteComptable = False
                modifiableCodeComptable = True
            Case CompteComptableEnum.Cession_immobilisations
                modifiableCompteComptable = False
                modifiableCodeComptable = True
            Case CompteComptableEnum.Port_et_livraison
                modifiableCompteComptable = False
                modifiableCodeComptable = True
            Case CompteComptableEnum.Tva_collectee
                'Client Classique
                modifiableCompteComptable = False
                modifiableCodeComptable = False
            Case CompteComptableEnum.Vente_Marchandises
                modifiableCompteComptable = False
                modifiableCodeComptable = True
            Case CompteComptableEnum.Vente_Produits_Finis
                modifiableCompteComptable = False
                modifiableCodeComptable = True
            Case CompteComptableEnum.Vente_Services
                modifiableCompteComptable = False
                modifiableCodeComptable = True


        End Select

        If Not modifiableCompteComptable Then

            Me.txtId.Enabled = False
            Me.txtLibelle.Enabled = False
            Me.lblNonModifiable.Visible = True
        Else
            Me.txtId.Enabled = False
            Me.txtLibelle.Enabled = True
            Me.lblNonModifiable.Visible = False
        End If


        If Not modifiableCodeComptable Then

            Me.txtId.Enabled = False
            Me.txtCodeComptable.Enabled = False
            Me.lblNonModifiable.Visible = True
        Else
            Me.txtId.Enabled = True
            Me.txtCodeComptable.Enabled = True
            Me.lblNonModifiable.Visible = Not modifiableCompteComptable
        End If

        Me.txtId.Text = CStr(m_CurrentCompteComptable.Id)
        Me.txtLibelle.Text = m_CurrentCompteComptable.Libelle
        Me.txtCodeComptable.Text = m_CurrentCompteComptable.CodeComptable


    End Sub

    Public Sub updateCompteComptable()

        ' With no account assigned, a new one with Id 0 is created, so this method always leaves a
        ' non-null object holding the current text.
        If m_CurrentCompteComptable Is Nothing Then
            m_CurrentCompteComptable = New CompteComptable
            m_CurrentCompteComptable.Id = 0
        End If

        m_CurrentCompteComptable.Libelle = Me.txtLibelle.Text
        m_CurrentCompteComptable.CodeComptable = Me.txtCodeComptable.Text


    End Sub

    Public Sub DesactiveChampsId()
        Me.txtId.Enabled = False
    End Sub


End Class
