' Hosts a form for editing a TauxTVA record (libellé, taux and compte comptable) inside a
' container through IContainable. PerformLoad fills the account combo and preselects
' Tva_collectee, and ShowTauxTVA then copies CurrentTauxTVA into the fields. PerformOK runs the
' field checks, which set or clear ErrorProvider marks. updateTauxTVA writes the fields back into
' CurrentTauxTVA, creating one with Id 0 if none was assigned.
Imports galrarix.soltetia.CoreStd
Imports System.Text.RegularExpressions

Public Class CtrlTauxTVA
    Implements IContainable

    ''' <summary>
    ''' The same instance is returned on every CustomEvents read, so handlers the host attaches stay
    ''' in place.
    ''' </summary>
    Dim myEvents As New ContainableEvents

    Private m_CurrentTauxTVA As TauxTVA

        Public Property CurrentTauxTVA As TauxTVA
            Get
                Return m_CurrentTauxTVA
            End Get
            Set(ByVal value As TauxTVA)
                m_CurrentTauxTVA = value
            End Set
        End Property

    ''' <summary>
    ''' A false result leaves error marks on each failing field.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK

        If Me.checkValues() Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Closing is never refused.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing

        Return True

    End Function

    ''' <summary>
    ''' Retourne les propriétés du control
    ''' </summary>
    ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get

            ' A new object is built on each read, so changes a caller makes to it are not kept.
            Dim props As New ContainableProperties


            props.Title = "Taux de TVA "
            props.BackColor = Color.Transparent
            props.NoAcceptBouton = True

            Return props

        End Get
    End Property


    ''' <summary>
    ''' Retourne les événements à partager
    ''' </summary>
    ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents

        Get
            Return Me.myEvents
        End Get
    End Property


    Public Function checkValues() As Boolean

        Dim bReturn As Boolean = True

        ' And, unlike AndAlso, runs all three checks, so every invalid field is marked in one pass
        ' instead of stopping at the first failure.
        bReturn = bReturn And Me.CheckLibelle And Me.CheckTauxTVA() And Me.CheckCodeComptable

        Return bReturn

    End Function


    ''' <summary>
    ''' Vérifie que le libellé a été saisi
    ''' </summary>
    Function CheckLibelle() As Boolean

        ' Success does not clear the mark here; txtLibelle_TextChanged clears it when the text is
        ' edited.
        If txtLibelle.Text <> "" Then
            Return True
        Else
            ErrorProvider1.SetError(txtLibelle, "Le libellé est obligatoire ")
            Return False
        End If

    End Function

    Function CheckTauxTVA() As Boolean

        If txtTaux.Text <> "" Then
            ' A dot becomes a comma, so "5.5" becomes "5,5". Writing the text raises TextChanged,
            ' which clears the mark before it is set again below.
            txtTaux.Text = txtTaux.Text.Replace(".", ",")

            If CheckRegexDecimal(txtTaux.Text) Then
                ErrorProvider1.SetError(txtTaux, String.Empty)
                Return True
            Else
                ErrorProvider1.SetError(txtTaux, "Le format saisi est incorrect")
                Return False
            End If
        Else
            ErrorProvider1.SetError(txtTaux, "Le taux est obligatoire")
            Return False
        End If

    End Function

    Function CheckCodeComptable() As Boolean

        If Me.CboCompteComptable1.SelectedCompteComptable IsNot Nothing Then
            ErrorProvider1.SetError(CboCompteComptable1, String.Empty)
            Return True
        Else
            ErrorProvider1.SetError(CboCompteComptable1, "Le code comptable est obligatoire")
            Return False
        End If

    End Function

    ''' <summary>
    ''' Vérifie que le texte saisi est au format numérique
    ''' </summary>
    ''' <param name="_str">Valeur à tester</param>
    Private Function CheckRegexDecimal(ByVal _str As String) As Boolean

        ' One or more digits, optionally followed by a comma and at least one digit: "20" and
        ' "5,5" pass, while "5,", ",5", "-1" and "1 000" fail.
        Dim reg As New Regex("^[0-9]\d*(\,\d+)?$")

        Return reg.IsMatch(_str)

    End Function

    Private Sub txtTaux_TextChanged(sender As Object, e As EventArgs) Handles txtTaux.TextChanged
        ' Editing removes a stale mark, and the next check sets it again if needed.
        ErrorProvider1.SetError(Me.txtTaux, String.Empty)
    End Sub

    Private Sub txtLibelle_TextChanged(sender As Object, e As EventArgs) Handles txtLibelle.TextChanged
        ErrorProvider1.SetError(Me.txtLibelle, String.Empty)
    End Sub

    Public Sub PerformLoad()

        Me.CboCompteComptable1.ShowElementAucun = False
        Me.CboCompteComptable1.ShowCompteComptables()
        ' When ShowTauxTVA runs after this, a stored account id of 0 or more replaces this default
        ' selection.
        Me.CboCompteComptable1.SelectCompteComptableById(CompteComptableEnum.Tva_collectee)


    End Sub

    Private Sub CtrlControl_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' The Id is display-only, and focus starts on the libellé.
        DesactiveChampsId()
        txtLibelle.Select()


    End Sub

    Public Sub ShowTauxTVA()


        If m_CurrentTauxTVA Is Nothing Then
            Throw New NullReferenceException("Aucune taux assignée au control de gestion de Acompte")
        End If

        Me.txtId.Text = m_CurrentTauxTVA.Id

        Me.txtLibelle.Text = m_CurrentTauxTVA.Libelle

        ' Two decimals in the current culture, so 20 shows as "20.00" or "20,00". CheckTauxTVA
        ' turns the dot into a comma.
        Me.txtTaux.Text = m_CurrentTauxTVA.Taux.ToString("0.00")


        ' A negative id leaves the combo's current selection unchanged.
        If m_CurrentTauxTVA.IdCompteComptable >= 0 Then
            CboCompteComptable1.SelectCompteComptableById(m_CurrentTauxTVA.IdCompteComptable)
        End If


    End Sub

    Public Sub updateTauxTVA()


        If m_CurrentTauxTVA Is Nothing Then
            ' Id 0 marks a record that has not been assigned one yet.
            m_CurrentTauxTVA = New TauxTVA
            m_CurrentTauxTVA.Id = 0
        End If

        m_CurrentTauxTVA.Libelle = Me.txtLibelle.Text
        ' Call checkValues first so the text holds a number accepted by CheckRegexDecimal. Its
        ' comma is read as the decimal separator whatever the culture.
        m_CurrentTauxTVA.Taux = CustomFonctionHelper.GetDecimalValue_FromString(Me.txtTaux.Text)

        ' With no account selected, the previous IdCompteComptable and CodeComptable are kept.
        If Me.CboCompteComptable1.SelectedCompteComptable IsNot Nothing Then
            m_CurrentTauxTVA.IdCompteComptable = Me.CboCompteComptable1.SelectedCompteComptable.Id
            m_CurrentTauxTVA.CodeComptable = Me.CboCompteComptable1.SelectedCompteComptable.CodeComptable
        End If


    End Sub


    Sub DesactiveChampsId()

        txtId.Enabled = False

    End Sub

End Class
