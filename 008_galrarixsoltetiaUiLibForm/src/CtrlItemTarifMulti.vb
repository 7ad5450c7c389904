' Shows three columns of rate text boxes (A, B and C), with ten boxes per column, and turns their
' text into Decimal values for the caller. The caller sets AppContext and then calls PerformLoad.
' PerformLoad takes the column captions from the context and asks the installer service whether
' the current registration is authorised. AppliqueRestrictionPro then enables or disables the B
' and C boxes and restyles their captions. CheckFormatTarif rewrites dots as commas, flags each
' malformed box through ErrorProvider1 and returns False if any box failed, so it belongs before
' the Get methods, which convert a box through ConvertTarif, give 0 when it is empty and throw
' InvalidCastException on text that cannot be parsed.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

Public Class CtrlItemTarifMulti

    ''' <summary>
    ''' Created once in the constructor and used only by PerformLoad, which asks it for the
    ''' authorisation of AppContext.CurrentUserRegister.
    ''' </summary>
    Private svcInstaller As IServiceInstaller
    ''' <summary>
    ''' Default column captions, kept when the context supplies an empty caption. They reach the
    ''' labels only when AppliqueRestrictionPro runs, and that happens only if AppContext is set
    ''' before PerformLoad.
    ''' </summary>
    Private m_libelleTatif1 As String = "Tarif A"
    Private m_libelleTatif2 As String = "Tarif B"
    Private m_libelleTatif3 As String = "Tarif C"

    ''' <summary>
    ''' Stored and returned as set by the caller. The restriction applied in PerformLoad comes from
    ''' the installer service, not from this flag.
    ''' </summary>
    Private m_VPro As Boolean
    Public Property VPro() As Boolean
        Get
            Return Me.m_VPro
        End Get
        Set(ByVal Value As Boolean)
            Me.m_VPro = Value
        End Set

    End Property

    ''' <summary>
    ''' Must be assigned before PerformLoad. If it is still Nothing at that point, PerformLoad does
    ''' nothing, and the labels and B/C boxes keep whatever state the designer gave them.
    ''' </summary>
    Private m_AppContext As ParametrageGeneral
    Public Property AppContext() As ParametrageGeneral
        Get
            Return Me.m_AppContext
        End Get
        Set(ByVal Value As ParametrageGeneral)
            Me.m_AppContext = Value
        End Set
    End Property

    ''' <summary>
    ''' InitializeComponent must run first because it creates the labels, text boxes, ToolTip1 and
    ''' ErrorProvider1 that every other method of this control touches.
    ''' </summary>
    Public Sub New()

        InitializeComponent()
        ' The service is obtained once per control instance, so repeated PerformLoad calls reuse
        ' the same installer object.
        svcInstaller = ServiceFactory.CreateServiceInstaller()

    End Sub

    ''' <summary>
    ''' Reads captions and authorisation from AppContext and applies them to the B and C columns. It
    ''' can be called again after AppContext changes, because AppliqueRestrictionPro sets every
    ''' label and box state it handles in both of its branches.
    ''' </summary>
    Public Sub PerformLoad()

        ' VB evaluates this as (AppContext Is Nothing) = False, so the body runs only when a
        ' context has been assigned.
        If AppContext Is Nothing = False Then

            ' In VB a Nothing string compares equal to "", so a caption that is Nothing in the
            ' context also leaves the default "Tarif A" in place.
            If AppContext.LibelleTarif1 <> "" Then
                m_libelleTatif1 = AppContext.LibelleTarif1
            End If

            If AppContext.LibelleTarif2 <> "" Then
                m_libelleTatif2 = AppContext.LibelleTarif2
            End If

            If AppContext.LibelleTarif3 <> "" Then
                m_libelleTatif3 = AppContext.LibelleTarif3
            End If

            ' The Boolean returned by the service decides the whole B/C column state. True unlocks
            ' the boxes; False locks them and marks the captions.
            AppliqueRestrictionPro(svcInstaller.GetAutaurisationPro(AppContext.CurrentUserRegister))

        End If


    End Sub

    ''' <summary>
    ''' Column A boxes are never touched here, so they stay editable whatever the authorisation.
    ''' Only the B and C labels and boxes switch state. Both branches write all three caption texts,
    ''' so the captions follow m_libelleTatif1..3 whichever path runs.
    ''' </summary>
    Private Sub AppliqueRestrictionPro(ByVal _bAutorise As Boolean)

        If _bAutorise = True Then

            ' Both branches leave the B and C labels enabled. Only the text boxes below change
            ' their Enabled state.
            lblTarifB.Enabled = True
            lblTarifC.Enabled = True

            lblTarifA.Text = m_libelleTatif1
            lblTarifB.Text = m_libelleTatif2
            lblTarifC.Text = m_libelleTatif3
            ' Puts the caption colour back to black so that a previous locked call, which set
            ' DarkSalmon, does not leave its colour behind on these labels.
            lblTarifB.ForeColor = Color.Black
            lblTarifC.ForeColor = Color.Black

            ' An empty tooltip text removes any "registered version only" hint left on these
            ' labels by an earlier locked call.
            ToolTip1.SetToolTip(lblTarifB, String.Empty)
            ToolTip1.SetToolTip(lblTarifC, String.Empty)

            ' Re-enables every B and C box, letting the user type rates in those columns again.
            txtTarifDemiH_B.Enabled = True
            txtTarifDemiH_C.Enabled = True
            txtTarifH_B.Enabled = True
            txtTarifH_C.Enabled = True
            txtTarifDemiJ_B.Enabled = True
            txtTarifDemiJ_C.Enabled = True
            TxtTarifJ_B.Enabled = True
            TxtTarifJ_C.Enabled = True
            txtTarif3J_B.Enabled = True
            txtTarif3J_C.Enabled = True
            TxtTarif5J_B.Enabled = True
            TxtTarif5J_C.Enabled = True
            txtTarifSemaine_B.Enabled = True
            txtTarifSemaine_B.Enabled = True
            txtTarifMois_B.Enabled = True
            txtTarifMois_C.Enabled = True
            txtTarifSemaine_B.Enabled = True
            txtTarifSemaine_C.Enabled = True
            txtTarifMois_B.Enabled = True
            txtTarifMois_C.Enabled = True
            txtTarifTrimestre_B.Enabled = True
            txtTarifTrimestre_C.Enabled = True
            txtTarifAnnee_B.Enabled = True
            txtTarifAnnee_C.Enabled = True


        Else

            ' Locked path: the captions stay readable and hoverable while the rate boxes beneath
            ' them are disabled.
            lblTarifB.Enabled = True
            lblTarifC.Enabled = True

            lblTarifA.Text = m_libelleTatif1
            ' The asterisk marks the locked columns. For example, a default caption "Tarif B" is
            ' shown as "Tarif B*".
            lblTarifB.Text = m_libelleTatif2 & "*"
            lblTarifC.Text = m_libelleTatif3 & "*"
            ' Grey background, salmon text and the bold font below make the two locked captions
            ' stand out from column A.
            lblTarifB.BackColor = Color.LightGray
            lblTarifC.BackColor = Color.LightGray
            lblTarifB.ForeColor = Color.DarkSalmon
            lblTarifC.ForeColor = Color.DarkSalmon
            ' Builds a new 8.25-point bold font for each label. The size is in points because
            ' GraphicsUnit.Point is passed, and the last argument is the GDI character set 0.
            lblTarifB.Font = New Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            lblTarifC.Font = New Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

            ' The hint is attached to the labels, which stay enabled, so hovering over them shows
            ' why the B and C boxes cannot be edited.
            ToolTip1.SetToolTip(lblTarifB, "Version enregistrée uniquement")
            ToolTip1.SetToolTip(lblTarifC, "Version enregistrée uniquement")
            ' Disabling a box keeps its text. CheckFormatTarif and the Get methods do not look at
            ' Enabled, so any value already in a locked B or C box is still checked and returned.
            txtTarifDemiH_B.Enabled = False
            txtTarifDemiH_C.Enabled = False
            txtTarifH_B.Enabled = False
            txtTarifH_C.Enabled = False
            txtTarifDemiJ_B.Enabled = False
            txtTarifDemiJ_C.Enabled = False
            TxtTarifJ_B.Enabled = False
            TxtTarifJ_C.Enabled = False
            txtTarif3J_B.Enabled = False
            txtTarif3J_C.Enabled = False
            TxtTarif5J_B.Enabled = False
            TxtTarif5J_C.Enabled = False
            txtTarifSemaine_B.Enabled = False
            txtTarifSemaine_B.Enabled = False
            txtTarifMois_B.Enabled = False
            txtTarifMois_C.Enabled = False
            txtTarifSemaine_B.Enabled = False
            txtTarifSemaine_C.Enabled = False
            txtTarifMois_B.Enabled = False
            txtTarifMois_C.Enabled = False
            txtTarifTrimestre_B.Enabled = False
            txtTarifTrimestre_C.Enabled = False
            txtTarifAnnee_B.Enabled = False
            txtTarifAnnee_C.Enabled = False

        End If


    End Sub

    ''' <summary>
    ''' Checks all thirty rate boxes, ten per column, with the same steps for each. It returns True
    ''' only if every non-empty box matches CheckRegexDecimal. It never stops at the first bad box,
    ''' so after one call every malformed box carries its own error icon.
    ''' </summary>
    Public Function CheckFormatTarif() As Boolean

        Dim bResult As Boolean
        Dim bIt As Boolean

        ' Starts as True and is only ever lowered, so a control whose boxes are all empty passes.
        ' An empty box is neither checked nor has its error cleared.
        bResult = True

        If txtTarifDemiH_A.Text <> "" Then
            ' The dot-to-comma rewrite is written back into the box before the check, so "12.50"
            ' is both shown and tested as "12,50". Writing Text raises this box's TextChanged
            ' handler, which clears its error. Because SetError is called after the rewrite, the
            ' result set below is what stays visible.
            txtTarifDemiH_A.Text = txtTarifDemiH_A.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(txtTarifDemiH_A.Text)
            ' A plain And keeps bResult False once any box has failed. Because bIt is computed
            ' before this line, later boxes are still checked and flagged.
            bResult = bResult And bIt

            If bIt = True Then
                ' A valid box gets an empty error text, which removes an icon left by an earlier
                ' failed check of the same box.
                ErrorProvider1.SetError(txtTarifDemiH_A, String.Empty)
            Else
                ' The error text is shown next to the box through ErrorProvider1 until the box is
                ' edited or passes a later check.
                ErrorProvider1.SetError(txtTarifDemiH_A, "Le format saisi est incorrect")
            End If
        End If

        If txtTarifH_A.Text <> "" Then
            txtTarifH_A.Text = txtTarifH_A.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(txtTarifH_A.Text)
            bResult = bResult And bIt

            If bIt = True Then
                ErrorProvider1.SetError(txtTarifH_A, String.Empty)
            Else
                ErrorProvider1.SetError(txtTarifH_A, "Le format saisi est incorrect")
            End If
        End If

        If txtTarifDemiJ_A.Text <> "" Then
            txtTarifDemiJ_A.Text = txtTarifDemiJ_A.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(txtTarifDemiJ_A.Text)
            bResult = bResult And bIt

            If bIt = True Then
                ErrorProvider1.SetError(txtTarifDemiJ_A, String.Empty)
            Else
                ErrorProvider1.SetError(txtTarifDemiJ_A, "Le format saisi est incorrect")
            End If
        End If

        If TxtTarifJ_A.Text <> "" Then
            TxtTarifJ_A.Text = TxtTarifJ_A.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(TxtTarifJ_A.Text)
            bResult = bResult And bIt

            If bIt = True Then
                ErrorProvider1.SetError(TxtTarifJ_A, String.Empty)
            Else
                ErrorProvider1.SetError(TxtTarifJ_A, "Le format saisi est incorrect")
            End If

        End If

        If txtTarif3J_A.Text <> "" Then
            txtTarif3J_A.Text = txtTarif3J_A.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(txtTarif3J_A.Text)
            bResult = bResult And bIt

            If bIt = True Then
                ErrorProvider1.SetError(txtTarif3J_A, String.Empty)
            Else
                ErrorProvider1.SetError(txtTarif3J_A, "Le format saisi est incorrect")
            End If
        End If

        If TxtTarif5J_A.Text <> "" Then
            TxtTarif5J_A.Text = TxtTarif5J_A.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(TxtTarif5J_A.Text)
            bResult = bResult And bIt

            If bIt = True Then
                ErrorProvider1.SetError(TxtTarif5J_A, String.Empty)
            Else
                ErrorProvider1.SetError(TxtTarif5J_A, "Le format saisi est incorrect")
            End If
        End If

        If txtTarifSemaine_A.Text <> "" Then
            txtTarifSemaine_A.Text = txtTarifSemaine_A.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(txtTarifSemaine_A.Text)
            bResult = bResult And bIt

            If bIt = True Then
                ErrorProvider1.SetError(txtTarifSemaine_A, String.Empty)
            Else
                ErrorProvider1.SetError(txtTarifSemaine_A, "Le format saisi est incorrect")
            End If
        End If

        If txtTarifMois_A.Text <> "" Then
            txtTarifMois_A.Text = txtTarifMois_A.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(txtTarifMois_A.Text)
            bResult = bResult And bIt

            If bIt = True Then
                ErrorProvider1.SetError(txtTarifMois_A, String.Empty)
            Else
                ErrorProvider1.SetError(txtTarifMois_A, "Le format saisi est incorrect")
            End If
        End If

        If txtTarifTrimestre_A.Text <> "" Then
            txtTarifTrimestre_A.Text = txtTarifTrimestre_A.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(txtTarifTrimestre_A.Text)
            bResult = bResult And bIt

            If bIt = True Then
                ErrorProvider1.SetError(txtTarifTrimestre_A, String.Empty)
            Else
                ErrorProvider1.SetError(txtTarifTrimestre_A, "Le format saisi est incorrect")
            End If
        End If

        If txtTarifAnnee_A.Text <> "" Then
            txtTarifAnnee_A.Text = txtTarifAnnee_A.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(txtTarifAnnee_A.Text)
            bResult = bResult And bIt

            If bIt = True Then
                ErrorProvider1.SetError(txtTarifAnnee_A, String.Empty)
            Else
                ErrorProvider1.SetError(txtTarifAnnee_A, "Le format saisi est incorrect")
            End If
        End If

        ' Column B boxes follow with the same steps. They are checked even when
        ' AppliqueRestrictionPro has disabled them, so stale text in a locked box can still make
        ' the whole check fail.
        If txtTarifDemiH_B.Text <> "" Then
            txtTarifDemiH_B.Text = txtTarifDemiH_B.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(txtTarifDemiH_B.Text)
            bResult = bResult And bIt

            If bIt = True Then
                ErrorProvider1.SetError(txtTarifDemiH_B, String.Empty)
            Else
                ErrorProvider1.SetError(txtTarifDemiH_B, "Le format saisi est incorrect")
            End If
        End If

        If txtTarifH_B.Text <> "" Then
            txtTarifH_B.Text = txtTarifH_B.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(txtTarifH_B.Text)
            bResult = bResult And bIt

            If bIt = True Then
                ErrorProvider1.SetError(txtTarifH_B, String.Empty)
            Else
                ErrorProvider1.SetError(txtTarifH_B, "Le format saisi est incorrect")
            End If
        End If

        If txtTarifDemiJ_B.Text <> "" Then
            txtTarifDemiJ_B.Text = txtTarifDemiJ_B.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(txtTarifDemiJ_B.Text)
            bResult = bResult And bIt

            If bIt = True Then
                ErrorProvider1.SetError(txtTarifDemiJ_B, String.Empty)
            Else
                ErrorProvider1.SetError(txtTarifDemiJ_B, "Le format saisi est incorrect")
            End If
        End If

        If TxtTarifJ_B.Text <> "" Then
            TxtTarifJ_B.Text = TxtTarifJ_B.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(TxtTarifJ_B.Text)
            bResult = bResult And bIt

            If bIt = True Then
                ErrorProvider1.SetError(TxtTarifJ_B, String.Empty)
            Else
                ErrorProvider1.SetError(TxtTarifJ_B, "Le format saisi est incorrect")
            End If
        End If

        If txtTarif3J_B.Text <> "" Then
            txtTarif3J_B.Text = txtTarif3J_B.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(txtTarif3J_B.Text)
            bResult = bResult And bIt

            If bIt = True Then
                ErrorProvider1.SetError(txtTarif3J_B, String.Empty)
            Else
                ErrorProvider1.SetError(txtTarif3J_B, "Le format saisi est incorrect")
            End If
        End If

        If TxtTarif5J_B.Text <> "" Then
            TxtTarif5J_B.Text = TxtTarif5J_B.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(TxtTarif5J_B.Text)
            bResult = bResult And bIt

            If bIt = True Then
                ErrorProvider1.SetError(TxtTarif5J_B, String.Empty)
            Else
                ErrorProvider1.SetError(TxtTarif5J_B, "Le format saisi est incorrect")
            End If
        End If

        If txtTarifSemaine_B.Text <> "" Then
            txtTarifSemaine_B.Text = txtTarifSemaine_B.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(txtTarifSemaine_B.Text)
            bResult = bResult And bIt

            If bIt = True Then
                ErrorProvider1.SetError(txtTarifSemaine_B, String.Empty)
            Else
                ErrorProvider1.SetError(txtTarifSemaine_B, "Le format saisi est incorrect")
            End If
        End If

        If txtTarifMois_B.Text <> "" Then
            txtTarifMois_B.Text = txtTarifMois_B.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(txtTarifMois_B.Text)
            bResult = bResult And bIt

            If bIt = True Then
                ErrorProvider1.SetError(txtTarifMois_B, String.Empty)
            Else
                ErrorProvider1.SetError(txtTarifMois_B, "Le format saisi est incorrect")
            End If
        End If

        If txtTarifTrimestre_B.Text <> "" Then
            txtTarifTrimestre_B.Text = txtTarifTrimestre_B.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(txtTarifTrimestre_B.Text)
            bResult = bResult And bIt

            If bIt = True Then
                ErrorProvider1.SetError(txtTarifTrimestre_B, String.Empty)
            Else
                ErrorProvider1.SetError(txtTarifTrimestre_B, "Le format saisi est incorrect")
            End If
        End If

        If txtTarifAnnee_B.Text <> "" Then
            txtTarifAnnee_B.Text = txtTarifAnnee_B.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(txtTarifAnnee_B.Text)
            bResult = bResult And bIt

            If bIt = True Then
                ErrorProvider1.SetError(txtTarifAnnee_B, String.Empty)
            Else
                ErrorProvider1.SetError(txtTarifAnnee_B, "Le format saisi est incorrect")
            End If
        End If

        ' Column C boxes follow with the same steps and the same rule about disabled boxes as
        ' column B.
        If txtTarifDemiH_C.Text <> "" Then
            txtTarifDemiH_C.Text = txtTarifDemiH_C.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(txtTarifDemiH_C.Text)
            bResult = bResult And bIt

            If bIt = True Then
                ErrorProvider1.SetError(txtTarifDemiH_C, String.Empty)
            Else
                ErrorProvider1.SetError(txtTarifDemiH_C, "Le format saisi est incorrect")
            End If
        End If

        If txtTarifH_C.Text <> "" Then
            txtTarifH_C.Text = txtTarifH_C.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(txtTarifH_C.Text)
            bResult = bResult And bIt

            If bIt = True Then
                ErrorProvider1.SetError(txtTarifH_C, String.Empty)
            Else
                ErrorProvider1.SetError(txtTarifH_C, "Le format saisi est incorrect")
            End If
        End If

        If txtTarifDemiJ_C.Text <> "" Then
            txtTarifDemiJ_C.Text = txtTarifDemiJ_C.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(txtTarifDemiJ_C.Text)
            bResult = bResult And bIt

            If bIt = True Then
                ErrorProvider1.SetError(txtTarifDemiJ_C, String.Empty)
            Else
                ErrorProvider1.SetError(txtTarifDemiJ_C, "Le format saisi est incorrect")
            End If
        End If

        If TxtTarifJ_C.Text <> "" Then
            TxtTarifJ_C.Text = TxtTarifJ_C.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(TxtTarifJ_C.Text)
            bResult = bResult And bIt

            If bIt = True Then
                ErrorProvider1.SetError(TxtTarifJ_C, String.Empty)
            Else
                ErrorProvider1.SetError(TxtTarifJ_C, "Le format saisi est incorrect")
            End If
        End If

        If txtTarif3J_C.Text <> "" Then
            txtTarif3J_C.Text = txtTarif3J_C.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(txtTarif3J_C.Text)
            bResult = bResult And bIt

            If bIt = True Then
                ErrorProvider1.SetError(txtTarif3J_C, String.Empty)
            Else
                ErrorProvider1.SetError(txtTarif3J_C, "Le format saisi est incorrect")
            End If
        End If

        If TxtTarif5J_C.Text <> "" Then
            TxtTarif5J_C.Text = TxtTarif5J_C.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(TxtTarif5J_C.Text)
            bResult = bResult And bIt

            If bIt = True Then
                ErrorProvider1.SetError(TxtTarif5J_C, String.Empty)
            Else
                ErrorProvider1.SetError(TxtTarif5J_C, "Le format saisi est incorrect")
            End If
        End If

        If txtTarifSemaine_C.Text <> "" Then
            txtTarifSemaine_C.Text = txtTarifSemaine_C.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(txtTarifSemaine_C.Text)
            bResult = bResult And bIt

            If bIt = True Then
                ErrorProvider1.SetError(txtTarifSemaine_C, String.Empty)
            Else
                ErrorProvider1.SetError(txtTarifSemaine_C, "Le format saisi est incorrect")
            End If
        End If

        If txtTarifMois_C.Text <> "" Then
            txtTarifMois_C.Text = txtTarifMois_C.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(txtTarifMois_C.Text)
            bResult = bResult And bIt

            If bIt = True Then
                ErrorProvider1.SetError(txtTarifMois_C, String.Empty)
            Else
                ErrorProvider1.SetError(txtTarifMois_C, "Le format saisi est incorrect")
            End If
        End If

        If txtTarifTrimestre_C.Text <> "" Then
            txtTarifTrimestre_C.Text = txtTarifTrimestre_C.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(txtTarifTrimestre_C.Text)
            bResult = bResult And bIt

            If bIt = True Then
                ErrorProvider1.SetError(txtTarifTrimestre_C, String.Empty)
            Else
                ErrorProvider1.SetError(txtTarifTrimestre_C, "Le format saisi est incorrect")
            End If
        End If

        If txtTarifAnnee_C.Text <> "" Then
            txtTarifAnnee_C.Text = txtTarifAnnee_C.Text.Replace(".", ",")
            bIt = CheckRegexDecimal(txtTarifAnnee_C.Text)
            bResult = bResult And bIt

            If bIt = True Then
                ErrorProvider1.SetError(txtTarifAnnee_C, String.Empty)
            Else
                ErrorProvider1.SetError(txtTarifAnnee_C, "Le format saisi est incorrect")
            End If
        End If

        ' True means every filled box is now in the comma form that ConvertTarif can read, so the
        ' Get methods will not throw for these texts as they stand.
        Return bResult

    End Function

    ''' <summary>
    ''' Accepts one or more digits, optionally followed by a comma and at least one more digit. "12"
    ''' and "12,5" pass. "12,", ",5", "-3", "1 000" and "1,000,5" all fail. Because callers replace
    ''' dots first, "1.000.5" arrives as "1,000,5" and is rejected.
    ''' </summary>
    Private Function CheckRegexDecimal(ByVal _str As String) As Boolean

        ' A new Regex is built on every call, once per filled box checked by CheckFormatTarif.
        Dim reg As New System.Text.RegularExpressions.Regex("^[0-9]\d*(\,\d+)?$")

        Return reg.IsMatch(_str)

    End Function

    ''' <summary>
    ''' Converts a rate text to Decimal, reading the comma as the decimal separator whatever the
    ''' current culture.
    ''' </summary>
    Private Function ConvertTarif(ByVal _str As String) As Decimal

        ' A freshly created NumberFormatInfo does not depend on the thread's culture. Only its
        ' decimal separator is changed here, so the same text gives the same value on any machine.
        Dim nfi As New System.Globalization.NumberFormatInfo()
        Dim dResult As Decimal

        nfi.NumberDecimalSeparator = ","
        ' NumberStyles.Float allows surrounding spaces, a leading sign and an exponent but no
        ' thousands grouping. So "12,50" gives 12.5 and " -3 " gives -3, while "12,5,0" fails to
        ' parse. This method does not call CheckRegexDecimal, so it accepts some texts that the
        ' regex rejects.
        If Not Decimal.TryParse(_str, System.Globalization.NumberStyles.Float, nfi, dResult) Then
            ' Parse failures surface as InvalidCastException. The Get methods do not catch it, so
            ' it propagates to whoever asked for the value, for example when the box holds "abc".
            Throw New InvalidCastException()
        End If

        Return dResult

    End Function

    ''' <summary>
    ''' Each TextChanged handler clears only its own box's error icon. A flag from CheckFormatTarif
    ''' therefore disappears as soon as the user edits that box, or when a Get method rewrites its
    ''' dots.
    ''' </summary>
    Private Sub txtTarifDemiH_A_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifDemiH_A.TextChanged
        ErrorProvider1.SetError(txtTarifDemiH_A, String.Empty)
    End Sub

    Private Sub txtTarifH_A_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifH_A.TextChanged
        ErrorProvider1.SetError(txtTarifH_A, String.Empty)
    End Sub

    Private Sub txtTarifDemiJ_A_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifDemiJ_A.TextChanged
        ErrorProvider1.SetError(txtTarifDemiJ_A, String.Empty)
    End Sub

    Private Sub txtTarifJ_A_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTarifJ_A.TextChanged
        ErrorProvider1.SetError(TxtTarifJ_A, String.Empty)
    End Sub

    Private Sub txtTarif3J_A_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarif3J_A.TextChanged
        ErrorProvider1.SetError(txtTarif3J_A, String.Empty)
    End Sub

    Private Sub txtTarif5J_A_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTarif5J_A.TextChanged
        ErrorProvider1.SetError(TxtTarif5J_A, String.Empty)
    End Sub

    Private Sub txtTarifSemaine_A_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifSemaine_A.TextChanged
        ErrorProvider1.SetError(txtTarifSemaine_A, String.Empty)
    End Sub

    Private Sub txtTarifMois_A_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifMois_A.TextChanged
        ErrorProvider1.SetError(txtTarifMois_A, String.Empty)
    End Sub

    Private Sub txtTarifTrimestre_A_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifTrimestre_A.TextChanged
        ErrorProvider1.SetError(txtTarifTrimestre_A, String.Empty)
    End Sub

    Private Sub txtTarifAnnee_A_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifAnnee_A.TextChanged
        ErrorProvider1.SetError(txtTarifAnnee_A, String.Empty)
    End Sub

    ''' <summary>
    ''' Same clearing handler for each column B box.
    ''' </summary>
    Private Sub txtTarifDemiH_B_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifDemiH_B.TextChanged
        ErrorProvider1.SetError(txtTarifDemiH_B, String.Empty)
    End Sub

    Private Sub txtTarifH_B_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifH_B.TextChanged
        ErrorProvider1.SetError(txtTarifH_B, String.Empty)
    End Sub

    Private Sub txtTarifDemiJ_B_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifDemiJ_B.TextChanged
        ErrorProvider1.SetError(txtTarifDemiJ_B, String.Empty)
    End Sub

    Private Sub txtTarifJ_B_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTarifJ_B.TextChanged
        ErrorProvider1.SetError(TxtTarifJ_B, String.Empty)
    End Sub

    Private Sub txtTarif3J_B_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarif3J_B.TextChanged
        ErrorProvider1.SetError(txtTarif3J_B, String.Empty)
    End Sub

    Private Sub txtTarif5J_B_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTarif5J_B.TextChanged
        ErrorProvider1.SetError(TxtTarif5J_B, String.Empty)
    End Sub

    Private Sub txtTarifSemaine_B_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifSemaine_B.TextChanged
        ErrorProvider1.SetError(txtTarifSemaine_B, String.Empty)
    End Sub

    Private Sub txtTarifMois_B_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifMois_B.TextChanged
        ErrorProvider1.SetError(txtTarifMois_B, String.Empty)
    End Sub

    Private Sub txtTarifTrimestre_B_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifTrimestre_B.TextChanged
        ErrorProvider1.SetError(txtTarifTrimestre_B, String.Empty)
    End Sub

    Private Sub txtTarifAnnee_B_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifAnnee_B.TextChanged
        ErrorProvider1.SetError(txtTarifAnnee_B, String.Empty)
    End Sub


    ''' <summary>
    ''' Same clearing handler for each column C box.
    ''' </summary>
    Private Sub txtTarifDemiH_C_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifDemiH_C.TextChanged
        ErrorProvider1.SetError(txtTarifDemiH_C, String.Empty)
    End Sub

    Private Sub txtTarifH_C_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifH_C.TextChanged
        ErrorProvider1.SetError(txtTarifH_C, String.Empty)
    End Sub

    Private Sub txtTarifDemiJ_C_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifDemiJ_C.TextChanged
        ErrorProvider1.SetError(txtTarifDemiJ_C, String.Empty)
    End Sub

    Private Sub txtTarifJ_C_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTarifJ_C.TextChanged
        ErrorProvider1.SetError(TxtTarifJ_C, String.Empty)
    End Sub

    Private Sub txtTarif3J_C_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarif3J_C.TextChanged
        ErrorProvider1.SetError(txtTarif3J_C, String.Empty)
    End Sub

    Private Sub txtTarif5J_C_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTarif5J_C.TextChanged
        ErrorProvider1.SetError(TxtTarif5J_C, String.Empty)
    End Sub

    Private Sub txtTarifSemaine_C_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifSemaine_C.TextChanged
        ErrorProvider1.SetError(txtTarifSemaine_C, String.Empty)
    End Sub

    Private Sub txtTarifMois_C_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifMois_C.TextChanged
        ErrorProvider1.SetError(txtTarifMois_C, String.Empty)
    End Sub

    Private Sub txtTarifTrimestre_C_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifTrimestre_C.TextChanged
        ErrorProvider1.SetError(txtTarifTrimestre_C, String.Empty)
    End Sub

    Private Sub txtTarifAnnee_C_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifAnnee_C.TextChanged
        ErrorProvider1.SetError(txtTarifAnnee_C, String.Empty)
    End Sub

    ''' <summary>
    ''' Returns the rate typed in its box as a Decimal. Every Get method below follows this pattern
    ''' for its own box: an empty box gives 0, otherwise dots are rewritten as commas and the text
    ''' goes through ConvertTarif.
    ''' </summary>
    Public Function GetTarifDemiH_A() As Decimal

        Dim dResult As Decimal

        ' An empty box gives 0, so the caller cannot tell an empty box from one holding "0". Text
        ' that is only spaces is not empty and goes to ConvertTarif.
        If txtTarifDemiH_A.Text <> "" Then
            ' The rewrite is visible in the box itself and raises TextChanged, which clears any
            ' error icon on this box even if the value then fails to convert.
            txtTarifDemiH_A.Text = txtTarifDemiH_A.Text.Replace(".", ",")
            ' This conversion reads the comma as the decimal separator whatever the current
            ' culture. For example, "12.50" becomes "12,50", which reads as 12.5. The other
            ' getters below follow the same rules for their own box.
            dResult = ConvertTarif(txtTarifDemiH_A.Text)
        Else
            ' 0 is returned without touching the box or calling ConvertTarif, so an empty box can
            ' never throw.
            dResult = 0
        End If

        Return dResult

    End Function

    ''' <summary>
    ''' Same steps for its own box. "7" gives 7, "7.25" becomes "7,25" in the box and gives 7.25.
    ''' </summary>
    Public Function GetTarifH_A() As Decimal

        Dim dResult As Decimal

        If txtTarifH_A.Text <> "" Then
            txtTarifH_A.Text = txtTarifH_A.Text.Replace(".", ",")
            dResult = ConvertTarif(txtTarifH_A.Text)
        Else
            dResult = 0
        End If

        Return dResult

    End Function


    Public Function GetTarifDemiJ_A() As Decimal

        Dim dResult As Decimal

        If txtTarifDemiJ_A.Text <> "" Then
            txtTarifDemiJ_A.Text = txtTarifDemiJ_A.Text.Replace(".", ",")
            dResult = ConvertTarif(txtTarifDemiJ_A.Text)
        Else
            dResult = 0
        End If

        Return dResult

    End Function

    ''' <summary>
    ''' Same steps for its own box. This is one of the boxes whose control name starts with a
    ''' capital T, as in TxtTarifJ_A.
    ''' </summary>
    Public Function GetTarifJ_A() As Decimal

        Dim dResult As Decimal

        If TxtTarifJ_A.Text <> "" Then
            TxtTarifJ_A.Text = TxtTarifJ_A.Text.Replace(".", ",")
            dResult = ConvertTarif(TxtTarifJ_A.Text)
        Else
            dResult = 0
        End If

        Return dResult

    End Function

    Public Function GetTarif3J_A() As Decimal

        Dim dResult As Decimal

        If txtTarif3J_A.Text <> "" Then
            txtTarif3J_A.Text = txtTarif3J_A.Text.Replace(".", ",")
            dResult = ConvertTarif(txtTarif3J_A.Text)
        Else
            dResult = 0
        End If

        Return dResult

    End Function

    Public Function GetTarif5J_A() As Decimal

        Dim dResult As Decimal

        If TxtTarif5J_A.Text <> "" Then
            TxtTarif5J_A.Text = TxtTarif5J_A.Text.Replace(".", ",")
            dResult = ConvertTarif(TxtTarif5J_A.Text)
        Else
            dResult = 0
        End If

        Return dResult

    End Function


    ''' <summary>
    ''' Same steps for its own box. Text such as "1e3" passes ConvertTarif's Float style and gives
    ''' 1000, even though CheckFormatTarif would have flagged it.
    ''' </summary>
    Public Function GetTarifSemaine_A() As Decimal

        Dim dResult As Decimal

        If txtTarifSemaine_A.Text <> "" Then
            txtTarifSemaine_A.Text = txtTarifSemaine_A.Text.Replace(".", ",")
            dResult = ConvertTarif(txtTarifSemaine_A.Text)
        Else
            dResult = 0
        End If

        Return dResult

    End Function

    Public Function GetTarifMois_A() As Decimal

        Dim dResult As Decimal

        If txtTarifMois_A.Text <> "" Then
            txtTarifMois_A.Text = txtTarifMois_A.Text.Replace(".", ",")
            dResult = ConvertTarif(txtTarifMois_A.Text)
        Else
            dResult = 0
        End If

        Return dResult

    End Function

    Public Function GetTarifTrimestre_A() As Decimal

        Dim dResult As Decimal

        If txtTarifTrimestre_A.Text <> "" Then
            txtTarifTrimestre_A.Text = txtTarifTrimestre_A.Text.Replace(".", ",")
            dResult = ConvertTarif(txtTarifTrimestre_A.Text)
        Else
            dResult = 0
        End If

        Return dResult

    End Function

    Public Function GetTarifAnnee_A() As Decimal

        Dim dResult As Decimal

        If txtTarifAnnee_A.Text <> "" Then
            txtTarifAnnee_A.Text = txtTarifAnnee_A.Text.Replace(".", ",")
            dResult = ConvertTarif(txtTarifAnnee_A.Text)
        Else
            dResult = 0
        End If

        Return dResult

    End Function

    ''' <summary>
    ''' Column B getters start here. They read their boxes even when AppliqueRestrictionPro has
    ''' disabled them, so a locked column returns whatever text it still holds, or 0 if empty.
    ''' </summary>
    Public Function GetTarifDemiH_B() As Decimal

        Dim dResult As Decimal

        If txtTarifDemiH_B.Text <> "" Then
            ' The text is rewritten and converted as in column A. A malformed value throws
            ' InvalidCastException here rather than returning 0.
            txtTarifDemiH_B.Text = txtTarifDemiH_B.Text.Replace(".", ",")
            dResult = ConvertTarif(txtTarifDemiH_B.Text)
        Else
            dResult = 0
        End If

        Return dResult

    End Function

    Public Function GetTarifH_B() As Decimal

        Dim dResult As Decimal

        If txtTarifH_B.Text <> "" Then
            txtTarifH_B.Text = txtTarifH_B.Text.Replace(".", ",")
            dResult = ConvertTarif(txtTarifH_B.Text)
        Else
            dResult = 0
        End If

        Return dResult

    End Function

    Public Function GetTarifDemiJ_B() As Decimal

        Dim dResult As Decimal

        If txtTarifDemiJ_B.Text <> "" Then
            txtTarifDemiJ_B.Text = txtTarifDemiJ_B.Text.Replace(".", ",")
            dResult = ConvertTarif(txtTarifDemiJ_B.Text)
        Else
            dResult = 0
        End If

        Return dResult

    End Function

    Public Function GetTarifJ_B() As Decimal

        Dim dResult As Decimal

        If TxtTarifJ_B.Text <> "" Then
            TxtTarifJ_B.Text = TxtTarifJ_B.Text.Replace(".", ",")
            dResult = ConvertTarif(TxtTarifJ_B.Text)
        Else
            dResult = 0
        End If

        Return dResult

    End Function

    Public Function GetTarif3J_B() As Decimal

        Dim dResult As Decimal

        If txtTarif3J_B.Text <> "" Then
            txtTarif3J_B.Text = txtTarif3J_B.Text.Replace(".", ",")
            dResult = ConvertTarif(txtTarif3J_B.Text)
        Else
            dResult = 0
        End If

        Return dResult

    End Function

    Public Function GetTarif5J_B() As Decimal

        Dim dResult As Decimal

        If TxtTarif5J_B.Text <> "" Then
            TxtTarif5J_B.Text = TxtTarif5J_B.Text.Replace(".", ",")
            dResult = ConvertTarif(TxtTarif5J_B.Text)
        Else
            dResult = 0
        End If

        Return dResult

    End Function

    Public Function GetTarifSemaine_B() As Decimal

        Dim dResult As Decimal

        If txtTarifSemaine_B.Text <> "" Then
            txtTarifSemaine_B.Text = txtTarifSemaine_B.Text.Replace(".", ",")
            dResult = ConvertTarif(txtTarifSemaine_B.Text)
        Else
            dResult = 0
        End If

        Return dResult

    End Function

    Public Function GetTarifMois_B() As Decimal

        Dim dResult As Decimal

        If txtTarifMois_B.Text <> "" Then
            txtTarifMois_B.Text = txtTarifMois_B.Text.Replace(".", ",")
            dResult = ConvertTarif(txtTarifMois_B.Text)
        Else
            dResult = 0
        End If

        Return dResult

    End Function

    Public Function GetTarifTrimestre_B() As Decimal

        Dim dResult As Decimal

        If txtTarifTrimestre_B.Text <> "" Then
            txtTarifTrimestre_B.Text = txtTarifTrimestre_B.Text.Replace(".", ",")
            dResult = ConvertTarif(txtTarifTrimestre_B.Text)
        Else
            dResult = 0
        End If

        Return dResult

    End Function

    ''' <summary>
    ''' Last column B getter. An empty box gives 0, exactly as in column A.
    ''' </summary>
    Public Function GetTarifAnnee_B() As Decimal

        Dim dResult As Decimal

        If txtTarifAnnee_B.Text <> "" Then
            txtTarifAnnee_B.Text = txtTarifAnnee_B.Text.Replace(".", ",")
            dResult = ConvertTarif(txtTarifAnnee_B.Text)
        Else
            dResult = 0
        End If

        Return dResult

    End Function

    ''' <summary>
    ''' Column C getters start here. Like column B, they ignore the Enabled state set by
    ''' AppliqueRestrictionPro and read whatever text the box contains.
    ''' </summary>
    Public Function GetTarifDemiH_C() As Decimal

        Dim dResult As Decimal

        If txtTarifDemiH_C.Text <> "" Then
            txtTarifDemiH_C.Text = txtTarifDemiH_C.Text.Replace(".", ",")
            dResult = ConvertTarif(txtTarifDemiH_C.Text)
        Else
            dResult = 0
        End If

        Return dResult

    End Function

    Public Function GetTarifH_C() As Decimal

        Dim dResult As Decimal

        If txtTarifH_C.Text <> "" Then
            txtTarifH_C.Text = txtTarifH_C.Text.Replace(".", ",")
            dResult = ConvertTarif(txtTarifH_C.Text)
        Else
            dResult = 0
        End If

        Return dResult

    End Function

    Public Function GetTarifDemiJ_C() As Decimal

        Dim dResult As Decimal
        ' Empty text gives 0. Otherwise the dot-to-comma rewrite below changes the box text before
        ' conversion.
        If txtTarifDemiJ_C.Text <> "" Then
            txtTarifDemiJ_C.Text = txtTarifDemiJ_C.Text.Replace(".", ",")
            dResult = ConvertTarif(txtTarifDemiJ_C.Text)
        Else
            dResult = 0
        End If

        Return dResult

    End Function

    Public Function GetTarifJ_C() As Decimal

        Dim dResult As Decimal

        If TxtTarifJ_C.Text <> "" Then
            TxtTarifJ_C.Text = TxtTarifJ_C.Text.Replace(".", ",")
            dResult = ConvertTarif(TxtTarifJ_C.Text)
        Else
            dResult = 0
        End If

        Return dResult

    End Function

    Public Function GetTarif3J_C() As Decimal

        Dim dResult As Decimal

        If txtTarif3J_C.Text <> "" Then
            txtTarif3J_C.Text = txtTarif3J_C.Text.Replace(".", ",")
            dResult = ConvertTarif(txtTarif3J_C.Text)
        Else
            dResult = 0
        End If

        Return dResult

    End Function

    Public Function GetTarif5J_C() As Decimal

        Dim dResult As Decimal

        If TxtTarif5J_C.Text <> "" Then
            TxtTarif5J_C.Text = TxtTarif5J_C.Text.Replace(".", ",")
            dResult = ConvertTarif(TxtTarif5J_C.Text)
        Else
            dResult = 0
        End If

        Return dResult

    End Function


    Public Function GetTarifSemaine_C() As Decimal

        Dim dResult As Decimal

        If txtTarifSemaine_C.Text <> "" Then
            txtTarifSemaine_C.Text = txtTarifSemaine_C.Text.Replace(".", ",")
            dResult = ConvertTarif(txtTarifSemaine_C.Text)
        Else
            dResult = 0
        End If

        Return dResult

    End Function

    Public Function GetTarifMois_C() As Decimal

        Dim dResult As Decimal

        If txtTarifMois_C.Text <> "" Then
            txtTarifMois_C.Text = txtTarifMois_C.Text.Replace(".", ",")
            dResult = ConvertTarif(txtTarifMois_C.Text)
        Else
            dResult = 0
        End If

        Return dResult

    End Function

    Public Function GetTarifTrimestre_C() As Decimal

        Dim dResult As Decimal

        If txtTarifTrimestre_C.Text <> "" Then
            txtTarifTrimestre_C.Text = txtTarifTrimestre_C.Text.Replace(".", ",")
            dResult = ConvertTarif(txtTarifTrimestre_C.Text)
        Else
            dResult = 0
        End If

        Return dResult

    End Function

    ''' <summary>
    ''' Last getter. An empty box gives 0, and text that ConvertTarif cannot parse throws
    ''' InvalidCastException to the caller.
    ''' </summary>
    Public Function GetTarifAnnee_C() As Decimal

        Dim dResult As Decimal

        If txtTarifAnnee_C.Text <> "" Then
            txtTarifAnnee_C.Text = txtTarifAnnee_C.Text.Replace(".", ",")
            dResult = ConvertTarif(txtTarifAnnee_C.Text)
        Else
            dResult = 0
        End If

        Return dResult

    End Function

End Class
