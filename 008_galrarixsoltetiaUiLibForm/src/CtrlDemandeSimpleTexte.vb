' User control that asks for one mandatory line of text and plugs into a host through
' IContainable. The caller sets CurrentLabel, CurrentTexte and optional title and button texts,
' then calls ShowSimpleText to copy them into the label and text box. Properties gives the title
' and button captions, falling back to defaults when they are unset. PerformOK returns True only
' when the text box is not empty. UpdateSimpleTexte copies the typed text back into CurrentTexte
' for the caller to read.
Imports System.Windows.Forms
Imports System.Drawing

Public Class CtrlDemandeSimpleTexte : Inherits System.Windows.Forms.UserControl : Implements IContainable

    ''' <summary>
    ''' A single instance is created once and returned on each CustomEvents read, so subscribers
    ''' always share the same object.
    ''' </summary>
    Private myEvents As New ContainableEvents


    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    ''' <summary>
    ''' Closing is never refused.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing

        Return True

    End Function

    Public Function PerformOK() As Boolean Implements IContainable.PerformOK

        If CheckValues() Then
            Return True
        Else
            Return False
        End If

    End Function

    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            ' A new object is built on each read, so title or button changes are picked up on the
            ' next read.
            Dim prop As New ContainableProperties

            ' In VB, a Nothing string compares equal to "", so an unset title also gets the
            ' default.
            If m_TitreForm <> "" Then
                prop.Title = m_TitreForm
            Else
                prop.Title = "Renseignements Complémentaires..."
            End If

            If m_TextBoutonOK <> "" Then
                prop.AcceptButtonText = m_TextBoutonOK
            Else
                prop.AcceptButtonText = "OK"

            End If

            If m_TextBoutonCancel <> "" Then
                prop.CancelButtonText = m_TextBoutonCancel
            Else
                prop.CancelButtonText = "Annuler"

            End If

            prop.BackColor = Color.Transparent
            prop.AffichageBoutonFermer = False

            Return prop

        End Get
    End Property

    Public Function CheckValues() As Boolean
        Dim retour As Boolean = True
        ' The non-short-circuit And lets further checks be combined here; each check still runs
        ' and sets its own error.
        retour = retour And CheckSimpleTexte()
        Return retour

    End Function

    Private Function CheckSimpleTexte() As Boolean

        ' Only an empty string is rejected, so text made only of spaces passes.
        If txtTexte.Text <> "" Then
            Return True
        Else
            ' The error icon stays until txtTexte_TextChanged clears it.
            Me.ErrorProvider1.SetError(txtTexte, "Champs obligatoire !")
            Return False
        End If

    End Function

    Private m_CurrentTexte As String
    Public Property CurrentTexte() As String
        Get
            Return m_CurrentTexte
        End Get
        Set(ByVal value As String)
            m_CurrentTexte = value
        End Set
    End Property

    Private m_CurrentLabel As String
    Public Property CurrentLabel() As String
        Get
            Return m_CurrentLabel
        End Get
        Set(ByVal value As String)
            m_CurrentLabel = value
        End Set
    End Property
    Private m_TitreForm As String
    Public Property TitreForm() As String
        Get
            Return m_TitreForm
        End Get
        Set(ByVal value As String)
            m_TitreForm = value
        End Set
    End Property

    Private m_TextBoutonOK As String
    Public Property TextBoutonOK() As String
        Get
            Return m_TextBoutonOK
        End Get
        Set(ByVal value As String)
            m_TextBoutonOK = value
        End Set
    End Property
    Private m_TextBoutonCancel As String
    Public Property TextBoutonCancel() As String
        Get
            Return m_TextBoutonCancel
        End Get
        Set(ByVal value As String)
            m_TextBoutonCancel = value
        End Set
    End Property

    Public Sub ShowSimpleText()

        ' A null or empty label falls back to the default caption.
        If Not m_CurrentLabel Is Nothing AndAlso m_CurrentLabel <> "" Then
            lblDescriptifText.Text = m_CurrentLabel
        Else
            lblDescriptifText.Text = "Nom d'enregistrement"
        End If
        If Not m_CurrentTexte Is Nothing AndAlso m_CurrentTexte <> "" Then
            txtTexte.Text = m_CurrentTexte
        Else
            txtTexte.Text = ""
        End If
        ' Places the text box 15 pixels below the label's bottom edge. For example, a label at Top
        ' 10 with Height 20 puts the text box at Top 45.
        txtTexte.Top = lblDescriptifText.Top + lblDescriptifText.Height + 15

    End Sub
    Public Sub UpdateSimpleTexte()
        'mise a jour auto.
        If txtTexte.Text <> "" Then
            m_CurrentTexte = txtTexte.Text
        End If
    End Sub

    Private Sub txtTexte_TextChanged(sender As Object, e As EventArgs) Handles txtTexte.TextChanged
        ' Any edit removes the error set by CheckSimpleTexte.
        ErrorProvider1.SetError(txtTexte, String.Empty)
    End Sub

End Class
