' Provides a user control for building a calculation formula from up to six named variables,
' operator and parenthesis buttons, and a free-text box, then testing it with a MathEvaluator. The
' formula lives in one StringBuilder: buttons append to it and raise FormuleChanged, whose own
' handler copies it into the text box, and typing in the box replaces it with a new builder
' holding the typed text. Variable names must be set before PerformLoad, which labels the variable
' buttons and enables or disables the test fields. Testing first checks the entered values, then
' substitutes sample values to validate syntax, then computes with the user's values. PerformOK
' runs only the syntax validation, through CheckValues.
Imports System.Text
Imports System.Text.RegularExpressions
Imports galrarix.soltetia.CoreStd
Public Class CtrlEditFormule
    Implements IContainable

#Region " Constructeur "

    Sub New()
        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()
    End Sub

#End Region

#Region " Implémentation de l'interface IContainable "

#Region " Déclarations privées nécessaires à l'interface IContainable "

    ''' <summary>
    ''' Returned as the same instance on every read of CustomEvents.
    ''' </summary>
    Private myEvents As New ContainableEvents

#End Region

#Region " Implémentation des évènements de l'interface"

    ''' <summary>
    ''' Raised after each button edit and after a reset. This control handles it itself to refresh
    ''' the text box, and outside listeners can subscribe as well.
    ''' </summary>
    Public Event FormuleChanged As EventHandler

#End Region

#Region " Déclaration Pivate nécessaire "

    ''' <summary>
    ''' Holds the 1-based position of NomVar1's bare name in the text box, as returned by InStr, or
    ''' 0 when it is absent. ChercheVarUsedInFormule fills it and CheckDecimalValues reads it. When
    ''' the name is Nothing the field keeps its previous value; the same holds for the five fields
    ''' below.
    ''' </summary>
    Private FindVar1InFormule As Integer = 0
    Private FindVar2InFormule As Integer = 0
    Private FindVar3InFormule As Integer = 0
    Private FindVar4InFormule As Integer = 0
    Private FindVar5InFormule As Integer = 0
    Private FindVar6InFormule As Integer = 0

#End Region

#Region " Propriétés publiques "

    ''' <summary>
    ''' Name shown on the first variable button and inserted as the token [name]; Nothing leaves
    ''' this slot unused. The six NomVar properties only store values, so they must be set before
    ''' PerformLoad to take effect on the buttons.
    ''' </summary>
    Private m_NomVar1 As String
    Public Property NomVar1() As String
        Set(ByVal Value As String)
            m_NomVar1 = Value
        End Set
        Get
            Return m_NomVar1
        End Get
    End Property

    Private m_NomVar2 As String
    Public Property NomVar2() As String
        Set(ByVal Value As String)
            m_NomVar2 = Value
        End Set
        Get
            Return m_NomVar2
        End Get
    End Property

    Private m_NomVar3 As String
    Public Property NomVar3() As String
        Set(ByVal Value As String)
            m_NomVar3 = Value
        End Set
        Get
            Return m_NomVar3
        End Get
    End Property

    Private m_NomVar4 As String
    Public Property NomVar4() As String
        Set(ByVal Value As String)
            m_NomVar4 = Value
        End Set
        Get
            Return m_NomVar4
        End Get
    End Property

    Private m_NomVar5 As String
    Public Property NomVar5() As String
        Set(ByVal Value As String)
            m_NomVar5 = Value
        End Set
        Get
            Return m_NomVar5
        End Get
    End Property

    Private m_NomVar6 As String
    Public Property NomVar6() As String
        Set(ByVal Value As String)
            m_NomVar6 = Value
        End Set
        Get
            Return m_NomVar6
        End Get
    End Property

    ''' <summary>
    ''' The formula being built, shared by the buttons, the text box and the tests; Nothing means
    ''' there is no formula yet. Typing in the text box swaps in a new builder, so a reference taken
    ''' from an earlier read may no longer be the current one.
    ''' </summary>
    Private m_StringFormule As StringBuilder
    Public Property StringFormule() As StringBuilder
        Get
            Return m_StringFormule
        End Get
        Set(ByVal Value As StringBuilder)
            m_StringFormule = Value
        End Set
    End Property

    'Indique que la formule est OK
    Private m_FormuleOK As Boolean = False
    ''' <summary>
    ''' Set only by CheckFormule: True after syntax validation passes, False after it fails.
    ''' </summary>
    Public Property FormuleOK() As Boolean
        Get
            Return m_FormuleOK
        End Get
        Set(ByVal Value As Boolean)
            m_FormuleOK = Value
        End Set
    End Property

#End Region

#Region " Evènements privés "

    ''' <summary>
    ''' Copies the builder into the text box after each button edit. That assignment fires
    ''' txtEditFormule_TextChanged, which finds the text equal to the builder and keeps it, so the
    ''' echo does not replace the builder. When the builder is Nothing, as after a reset, the box is
    ''' left alone.
    ''' </summary>
    Private Sub CtrlEditFormule_FormuleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FormuleChanged

        If Not m_StringFormule Is Nothing Then
            txtEditFormule.Text = m_StringFormule.ToString
        End If

    End Sub

#End Region

    Private Sub txtEditFormule_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEditFormule.TextChanged

        ' Test fields are enabled whenever there is text and greyed out when the box is empty.
        If Not txtEditFormule.Text = "" Then
            DegriseGroupBoxTest()
        Else
            GriseGroupBoxTest()
        End If

        If Not m_StringFormule Is Nothing Then
            ' The builder is replaced only when the text actually differs, so echoes from
            ' FormuleChanged leave it in place. Typed text such as '[Prix]*2' becomes the new
            ' formula, and clearing the box yields an empty builder rather than Nothing.
            If Not m_StringFormule.ToString = txtEditFormule.Text Then

                m_StringFormule = Nothing
                m_StringFormule = New StringBuilder(txtEditFormule.Text)

            End If

        Else
            ' With no builder, an empty box keeps it Nothing, so the operator buttons still refuse
            ' to start a formula.
            If Not txtEditFormule.Text = "" Then

                m_StringFormule = New StringBuilder(txtEditFormule.Text)

            End If
        End If


        ' Any edit clears the syntax error shown on the formula box; each value box below does the
        ' same for its own error.
        ErrorProvider1.SetError(txtEditFormule, String.Empty)

    End Sub

    Private Sub txt1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt1.TextChanged
        ErrorProvider1.SetError(txt1, String.Empty)
    End Sub

    Private Sub txt2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt2.TextChanged
        ErrorProvider1.SetError(txt2, String.Empty)
    End Sub

    Private Sub txt3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt3.TextChanged
        ErrorProvider1.SetError(txt3, String.Empty)
    End Sub

    Private Sub txt4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt4.TextChanged
        ErrorProvider1.SetError(txt4, String.Empty)
    End Sub

    Private Sub txt5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt5.TextChanged
        ErrorProvider1.SetError(txt5, String.Empty)
    End Sub

    Private Sub txt6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt6.TextChanged
        ErrorProvider1.SetError(txt6, String.Empty)
    End Sub

    ''' <summary>
    ''' Disables the test labels, value boxes and buttons but leaves GroupBoxTest itself enabled.
    ''' </summary>
    Private Sub GriseGroupBoxTest()

        lblVal1.Enabled = False
        txt1.Enabled = False
        lblVal2.Enabled = False
        txt2.Enabled = False
        lblVal3.Enabled = False
        txt3.Enabled = False
        lblVal4.Enabled = False
        txt4.Enabled = False
        lblVal5.Enabled = False
        txt5.Enabled = False
        lblVal6.Enabled = False
        txt6.Enabled = False
        LabelHelp.Enabled = False
        btnTest.Enabled = False

    End Sub

    ''' <summary>
    ''' Enables the test group when there is formula text, then each value box whose variable name
    ''' is set. For an unset name only the box is disabled, and its label keeps whatever state it
    ''' had.
    ''' </summary>
    Private Sub DegriseGroupBoxTest()

        If Not txtEditFormule.Text = "" Then
            GroupBoxTest.Enabled = True
        End If

        If Not m_NomVar1 Is Nothing Then
            lblVal1.Enabled = True
            txt1.Enabled = True
        Else
            txt1.Enabled = False
        End If

        If Not m_NomVar2 Is Nothing Then
            lblVal2.Enabled = True
            txt2.Enabled = True
        Else
            txt2.Enabled = False
        End If

        If Not m_NomVar3 Is Nothing Then
            lblVal3.Enabled = True
            txt3.Enabled = True
        Else
            txt3.Enabled = False
        End If

        If Not m_NomVar4 Is Nothing Then
            lblVal4.Enabled = True
            txt4.Enabled = True
        Else
            txt4.Enabled = False
        End If

        If Not m_NomVar5 Is Nothing Then
            lblVal5.Enabled = True
            txt5.Enabled = True
        Else
            txt5.Enabled = False
        End If

        If Not m_NomVar6 Is Nothing Then
            lblVal6.Enabled = True
            txt6.Enabled = True
        Else
            txt6.Enabled = False
        End If

        LabelHelp.Enabled = True
        btnTest.Enabled = True

    End Sub

    ''' <summary>
    ''' Prepares the control for display. The test group starts disabled, each variable with a name
    ''' gets its button caption and enabled controls, and any existing formula is copied into the
    ''' text box. Setting that text also fires txtEditFormule_TextChanged, after which
    ''' DegriseGroupBoxTest re-enables the test group.
    ''' </summary>
    Public Sub PerformLoad()

        GroupBoxTest.Enabled = False

        'Si non Rien / si Non Rien / si non Rien
        If Not m_NomVar1 Is Nothing Then
            btVar1.Text = m_NomVar1
            btVar1.Enabled = True
            txt1.Enabled = True
            lblVal1.Enabled = True
        Else
            btVar1.Enabled = False
            txt1.Enabled = False
            lblVal1.Enabled = False
        End If

        If Not m_NomVar2 Is Nothing Then
            btVar2.Text = m_NomVar2
            btVar2.Enabled = True
            txt2.Enabled = True
            lblVal2.Enabled = True

        Else
            btVar2.Enabled = False
            txt2.Enabled = False
            lblVal2.Enabled = False
        End If

        If Not m_NomVar3 Is Nothing Then
            btVar3.Text = m_NomVar3
            btVar3.Enabled = True
            txt3.Enabled = True
            lblVal3.Enabled = True
        Else
            btVar3.Enabled = False
            txt3.Enabled = False
            lblVal3.Enabled = False
        End If

        If Not m_NomVar4 Is Nothing Then
            btVar4.Text = m_NomVar4
            btVar4.Enabled = True
            txt4.Enabled = True
            lblVal4.Enabled = True
        Else
            btVar4.Enabled = False
            txt4.Enabled = False
            lblVal4.Enabled = False
        End If

        If Not m_NomVar5 Is Nothing Then
            btVar5.Text = m_NomVar5
            btVar5.Enabled = True
            txt5.Enabled = True
            lblVal5.Enabled = True
        Else
            btVar5.Enabled = False
            txt5.Enabled = False
            lblVal5.Enabled = False
        End If

        If Not m_NomVar6 Is Nothing Then
            btVar6.Text = m_NomVar6
            btVar6.Enabled = True
            txt6.Enabled = True
            lblVal6.Enabled = True
        Else
            btVar6.Enabled = False
            txt6.Enabled = False
            lblVal6.Enabled = False
        End If

        'Suite à la requete, on va chercher la formule
        If Not m_StringFormule Is Nothing Then
            txtEditFormule.Text = m_StringFormule.ToString
            DegriseGroupBoxTest()
        End If

    End Sub

    Private Sub btPlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPlus.Click

        ' Operators only extend an existing formula; with no builder the click does nothing, so a
        ' formula can begin only with '(' or a variable.
        If StringFormule Is Nothing Then
            Return
        Else
            StringFormule.Append("+"c)
            RaiseEvent FormuleChanged(Me, EventArgs.Empty)
        End If

    End Sub

    Private Sub btMoins_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMoins.Click

        If StringFormule Is Nothing Then
            Return
        Else
            StringFormule.Append("-")
            RaiseEvent FormuleChanged(Me, EventArgs.Empty)
        End If

    End Sub

    Private Sub btMultipli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMultipli.Click

        If StringFormule Is Nothing Then
            Return
        Else
            StringFormule.Append("*")
            RaiseEvent FormuleChanged(Me, EventArgs.Empty)
        End If

    End Sub

    Private Sub btDivise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDivise.Click

        If StringFormule Is Nothing Then
            Return
        Else
            StringFormule.Append("/")
            RaiseEvent FormuleChanged(Me, EventArgs.Empty)
        End If

    End Sub

    ''' <summary>
    ''' An opening parenthesis may start a formula, so a missing builder is created here.
    ''' </summary>
    Private Sub btParentheseG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btParentheseG.Click

        If StringFormule Is Nothing Then
            StringFormule = New StringBuilder
        End If

        StringFormule.Append("(")
        RaiseEvent FormuleChanged(Me, EventArgs.Empty)

    End Sub

    Private Sub btParentheseD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btParentheseD.Click

        If StringFormule Is Nothing Then
            Return
        Else
            StringFormule.Append(")")
            RaiseEvent FormuleChanged(Me, EventArgs.Empty)
        End If

    End Sub

    ''' <summary>
    ''' Appends the variable as a bracketed token: with the name 'Prix', an empty formula becomes
    ''' '[Prix]', and a following '+' gives '[Prix]+'. The tests later find these tokens in the same
    ''' bracketed form.
    ''' </summary>
    Private Sub btVar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btVar1.Click

        If StringFormule Is Nothing Then
            StringFormule = New StringBuilder
        End If

        StringFormule.Append("[" + m_NomVar1 + "]")
        RaiseEvent FormuleChanged(Me, EventArgs.Empty)


    End Sub

    Private Sub btVar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btVar2.Click

        If StringFormule Is Nothing Then
            StringFormule = New StringBuilder
        End If

        StringFormule.Append("[" + m_NomVar2 + "]")
        RaiseEvent FormuleChanged(Me, EventArgs.Empty)

    End Sub

    Private Sub btVar3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btVar3.Click

        If StringFormule Is Nothing Then
            StringFormule = New StringBuilder
        End If

        StringFormule.Append("[" + m_NomVar3 + "]")
        RaiseEvent FormuleChanged(Me, EventArgs.Empty)

    End Sub

    Private Sub btVar4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btVar4.Click

        If StringFormule Is Nothing Then
            StringFormule = New StringBuilder
        End If

        StringFormule.Append("[" + m_NomVar4 + "]")
        RaiseEvent FormuleChanged(Me, EventArgs.Empty)

    End Sub

    Private Sub btVar5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btVar5.Click

        If StringFormule Is Nothing Then
            StringFormule = New StringBuilder
        End If

        StringFormule.Append("[" + m_NomVar5 + "]")
        RaiseEvent FormuleChanged(Me, EventArgs.Empty)

    End Sub

    Private Sub btVar6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btVar6.Click

        If StringFormule Is Nothing Then
            StringFormule = New StringBuilder
        End If

        StringFormule.Append("[" + m_NomVar6 + "]")
        RaiseEvent FormuleChanged(Me, EventArgs.Empty)

    End Sub

#Region " Evènements du GroupBox Test "

    ''' <summary>
    ''' Computes only when every value used by the formula is a valid decimal; otherwise the error
    ''' markers set by CheckDecimalValues are the only feedback.
    ''' </summary>
    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click

        If CheckDecimalValues() Then
            TestFormule(False)
        Else

        End If

    End Sub

#End Region

    Private Sub btnResetFormule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetFormule.Click

        ' The text is cleared first. That fires TextChanged, which greys the test fields and
        ' leaves an empty builder, so the builder is set to Nothing afterwards to return to the
        ' no-formula state. The raised event then finds no builder and leaves the box empty.
        txtEditFormule.Text = ""
        m_StringFormule = Nothing
        GriseGroupBoxTest()
        RaiseEvent FormuleChanged(Me, EventArgs.Empty)

    End Sub

#Region " Test de la formule, test de calcul "

    ''' <summary>
    ''' Returns -1 on any failure. With _bValide True it stops after the syntax check and returns 0.
    ''' Otherwise it also computes with the user's values and shows the result or the error in a
    ''' message box, returning the Integer default 0 on every path past the check.
    ''' </summary>
    Public Function TestFormule(ByVal _bValide As Boolean) As Integer

        'Permet de tester la formule! avec Ok M. Eval
        If Not txtEditFormule.Text = "" Then

            ' Syntax is checked with fixed sample values, so an empty formula box or an expression
            ' the evaluator rejects stops here, before any user value is read.
            If TestFormuleWithDecimalValue() = 0 Then

            Else
                Return -1
            End If

        Else
            ErrorProvider1.SetError(txtEditFormule, "Erreur syntaxe, Merci de vérifier votre formule")
            Return -1
        End If

        'Si on ne fait que valider, la formule, on sort à ce niveau
        If _bValide = True Then
            Return 0
        End If

        'Jusque là, la formule est correcte, il faut maintnenant faire réellement un calcul
        'avec la saisie de l'utilisateur
        Try
            Dim ev As New MathEvaluator
            Dim s As String = Nothing

            'Avant de lancer l'évaluateur mathématique, vérifier quelles sont les variables utilisées dans la formule
            ChercheVarUsedInFormule()

            If Not m_StringFormule Is Nothing Then
                s = m_StringFormule.ToString
            End If

            ' An empty value box is skipped, leaving its [name] token in the string passed to
            ' Calculate. The values used are the boxes' current contents, which CheckDecimalValues
            ' has already rewritten with commas.
            If Not (txt1.Text = "") Then
                s = s.Replace("[" + m_NomVar1 + "]", txt1.Text)
            End If

            If Not (txt2.Text = "") Then
                s = s.Replace("[" + m_NomVar2 + "]", txt2.Text)
            End If

            If Not (txt3.Text = "") Then
                s = s.Replace("[" + m_NomVar3 + "]", txt3.Text)
            End If

            If Not (txt4.Text = "") Then
                s = s.Replace("[" + m_NomVar4 + "]", txt4.Text)
            End If

            If Not (txt5.Text = "") Then
                s = s.Replace("[" + m_NomVar5 + "]", txt5.Text)
            End If

            If Not (txt6.Text = "") Then
                s = s.Replace("[" + m_NomVar6 + "]", txt6.Text)
            End If

            ' A result of exactly -1 is treated here as a failed calculation, the same convention
            ' TestFormuleWithDecimalValue uses.
            Dim resultat As Decimal = ev.Calculate(s)

            If resultat <> -1 Then
                MessageBox.Show(resultat.ToString)
                Exit Function
            Else
                MessageBox.Show("Une erreur a interrompu le calcul, merci de vérifier votre formule ainsi que vos valeurs de test!")
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Replaces each variable token with a distinct sample value, from 1.01 for the first up to
    ''' 6.06 for the sixth. It returns 0 if Calculate gives anything other than -1, and -1
    ''' otherwise. For '([A]+[B])/2' with names A and B, the evaluated string is '(1.01+2.02)/2'.
    ''' Exceptions are shown in a message box and count as failure.
    ''' </summary>
    Private Function TestFormuleWithDecimalValue() As Integer

        Dim ev As New MathEvaluator
        Dim s As String = Nothing

        If Not m_StringFormule Is Nothing Then
            s = m_StringFormule.ToString
        End If

        s = s.Replace("[" + m_NomVar1 + "]", "1.01")
        s = s.Replace("[" + m_NomVar2 + "]", "2.02")
        s = s.Replace("[" + m_NomVar3 + "]", "3.03")
        s = s.Replace("[" + m_NomVar4 + "]", "4.04")
        s = s.Replace("[" + m_NomVar5 + "]", "5.05")
        s = s.Replace("[" + m_NomVar6 + "]", "6.06")

        Try
            Dim result As Decimal = ev.Calculate(s)
            If result <> -1 Then

                Return 0

            Else
                Return -1
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return -1

        End Try

    End Function

    ''' <summary>
    ''' Searches for the bare name, not the bracketed token. The search is case-sensitive through
    ''' CompareMethod.Binary, so a name typed with different casing counts as absent.
    ''' </summary>
    Private Sub ChercheVarUsedInFormule()

        'Permet de tester la présence des différentes variables dans la formule,
        'afin de ne pas la remplacer par une valeur, lorsque le calcul va être tester.

        If Not m_NomVar1 Is Nothing Then
            FindVar1InFormule = InStr(txtEditFormule.Text, m_NomVar1, CompareMethod.Binary)
        End If

        If Not m_NomVar2 Is Nothing Then
            FindVar2InFormule = InStr(txtEditFormule.Text, m_NomVar2, CompareMethod.Binary)

        End If

        If Not m_NomVar3 Is Nothing Then
            FindVar3InFormule = InStr(txtEditFormule.Text, m_NomVar3, CompareMethod.Binary)
        End If

        If Not m_NomVar4 Is Nothing Then
            FindVar4InFormule = InStr(txtEditFormule.Text, m_NomVar4, CompareMethod.Binary)
        End If

        If Not m_NomVar5 Is Nothing Then
            FindVar5InFormule = InStr(txtEditFormule.Text, m_NomVar5, CompareMethod.Binary)
        End If

        If Not m_NomVar6 Is Nothing Then
            FindVar6InFormule = InStr(txtEditFormule.Text, m_NomVar6, CompareMethod.Binary)
        End If

    End Sub

    Private Sub btValider_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

#End Region

    ''' <summary>
    ''' Succeeds only when the formula passes the sample-value syntax check; the values in the test
    ''' boxes are not checked here.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK

        If CheckValues() Then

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
    ''' Builds a new ContainableProperties on every read, so changes made to a returned instance are
    ''' not kept.
    ''' </summary>
    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            Dim myProps As New ContainableProperties

            myProps.Title = "Formule calcul total "

            With myProps
                .BackColor = Color.Transparent
                .NoAcceptBouton = True

            End With

            Return myProps
        End Get
    End Property

    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Accumulates checks into result with And; CheckFormule is the only contributor, so the result
    ''' equals its value.
    ''' </summary>
    Public Function CheckValues() As Boolean

        Dim result As Boolean = True

        result = result And CheckFormule()

        Return result

    End Function

#Region " Vérification du remplissage "

    ''' <summary>
    ''' Validates the value box of each variable that ChercheVarUsedInFormule found. An empty box
    ''' gets a 'required' error, a malformed one gets a format error, and a valid one has its error
    ''' cleared. All six are checked even after a failure, so every box in error is marked in one
    ''' pass.
    ''' </summary>
    Private Function CheckDecimalValues() As Boolean
        Dim result As Boolean = True
        Dim chk As Boolean

        'Permet de vérifier uniquement les variables qui se trouvent dans la formule
        ChercheVarUsedInFormule()

        ' Left at its default 0, so each test below means InStr found the name.
        Dim position As Integer

        If Me.FindVar1InFormule > position Then
            If Not txt1.Text = "" Then

                ' Dots are turned into commas in the box itself before matching, so '2.5' is shown
                ' and accepted as '2,5'. This rewrite fires the box's TextChanged, which clears
                ' its error before the new one is set.
                txt1.Text = txt1.Text.Replace(".", ",")
                chk = CheckRegexDecimal(txt1.Text)

                result = result And chk
                If chk = True Then
                    ErrorProvider1.SetError(txt1, String.Empty)
                Else
                    ErrorProvider1.SetError(txt1, "Le format saisi est incorrect")
                End If
            Else
                result = False
                ErrorProvider1.SetError(txt1, "Cette valeur est obligatoire pour faire le test")
            End If
        End If

        If Me.FindVar2InFormule > position Then
            If Not txt2.Text = "" Then

                txt2.Text = txt2.Text.Replace(".", ",")
                chk = CheckRegexDecimal(txt2.Text)

                result = result And chk
                If chk = True Then
                    ErrorProvider1.SetError(txt2, String.Empty)
                Else
                    ErrorProvider1.SetError(txt2, "Le format saisi est incorrect")
                End If
            Else
                result = False
                ErrorProvider1.SetError(txt2, "Cette valeur est obligatoire pour faire le test")
            End If
        End If

        If Me.FindVar3InFormule > position Then
            If Not txt3.Text = "" Then

                txt3.Text = txt3.Text.Replace(".", ",")
                chk = CheckRegexDecimal(txt3.Text)

                result = result And chk
                If chk = True Then
                    ErrorProvider1.SetError(txt3, String.Empty)
                Else
                    ErrorProvider1.SetError(txt3, "Le format saisi est incorrect")
                End If
            Else
                result = False
                ErrorProvider1.SetError(txt3, "Cette valeur est obligatoire pour faire le test")
            End If
        End If

        If Me.FindVar4InFormule > position Then
            If Not txt4.Text = "" Then

                txt4.Text = txt4.Text.Replace(".", ",")
                chk = CheckRegexDecimal(txt4.Text)

                result = result And chk
                If chk = True Then
                    ErrorProvider1.SetError(txt4, String.Empty)
                Else
                    ErrorProvider1.SetError(txt4, "Le format saisi est incorrect")
                End If
            Else
                result = False
                ErrorProvider1.SetError(txt4, "Cette valeur est obligatoire pour faire le test")
            End If
        End If

        If Me.FindVar5InFormule > position Then
            If Not txt5.Text = "" Then

                txt5.Text = txt5.Text.Replace(".", ",")
                chk = CheckRegexDecimal(txt5.Text)

                result = result And chk
                If chk = True Then
                    ErrorProvider1.SetError(txt5, String.Empty)
                Else
                    ErrorProvider1.SetError(txt5, "Le format saisi est incorrect")
                End If
            Else
                result = False
                ErrorProvider1.SetError(txt5, "Cette valeur est obligatoire pour faire le test")
            End If
        End If

        If Me.FindVar6InFormule > position Then
            If Not txt6.Text = "" Then

                txt6.Text = txt6.Text.Replace(".", ",")
                chk = CheckRegexDecimal(txt6.Text)

                result = result And chk
                If chk = True Then
                    ErrorProvider1.SetError(txt6, String.Empty)
                Else
                    ErrorProvider1.SetError(txt6, "Le format saisi est incorrect")
                End If
            Else
                result = False
                ErrorProvider1.SetError(txt6, "Cette valeur est obligatoire pour faire le test")
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' Accepts one or more digits, optionally followed by a comma and at least one more digit: '12'
    ''' and '12,50' match, while '-3', ',5', '12,' and '1 000' do not.
    ''' </summary>
    Private Function CheckRegexDecimal(ByVal _str As String) As Boolean

        Dim reg As New Regex("^[0-9]\d*(\,\d+)?$")
        Return reg.IsMatch(_str)

    End Function

    ''' <summary>
    ''' Runs TestFormule in validate-only mode, records the outcome in m_FormuleOK, and shows or
    ''' clears the syntax error on the formula box. In that mode TestFormule returns only 0 or -1,
    ''' so any result other than -1 counts as success.
    ''' </summary>
    Private Function CheckFormule() As Boolean

        If Not Me.TestFormule(True) = -1 Then
            ErrorProvider1.SetError(txtEditFormule, String.Empty)

            m_FormuleOK = True
            Return True

        Else
            m_FormuleOK = False
            ErrorProvider1.SetError(txtEditFormule, "Erreur de syntaxe, merci de vérifier votre formule!")
            Return False

        End If

    End Function

#End Region


End Class
