' Moves one MaterielTP's data between the object and this tab's input boxes, in both directions.
' That data is its sale prices, availability date, accessory and remark texts, and its base tariff
' item. The tariff item holds three rows (A, B, C) of ten rental-period rates shown in the
' embedded CtrlItemTarif1, plus four LLD values kept in this control's own boxes. The expected
' order is AppContext then performLoad, then CurrentMaterielTP then ShowTabControlData, and on
' saving CheckValue then UpdateTabControlData. The object in m_CurrentMaterielTP is shared state:
' ShowTabControlData reads it and UpdateTabControlData changes it in place. Decimal text uses a
' comma, and the checks and getters rewrite "." to "," in the boxes themselves.
Imports System.Text.RegularExpressions
Imports galrarix.soltetia.CoreStd
#Region "pour documentation XML"
''' <include file='XMLrep.xml' path='//comp[@name="class_CtrlMaterielTPTab3"]/*' />
#End Region
Public Class CtrlMaterielTPTab3
#Region "déclaration et instance des objets"
    ''' <summary>
    ''' The item being edited. UpdateTabControlData writes into this same object rather than
    ''' returning a new one, so the caller sees the changes through its own reference. It and its
    ''' TarifBaseItem must be non-null before ShowTabControlData or UpdateTabControlData runs, or
    ''' they throw a NullReferenceException.
    ''' </summary>
    Private m_CurrentMaterielTP As MaterielTP
    ''' <summary>
    ''' Handed to the embedded tariff control only inside performLoad. A value set after performLoad
    ''' reaches that control only when performLoad runs again.
    ''' </summary>
    Private m_AppContext As ParametrageGeneral

    Public Property CurrentMaterielTP() As MaterielTP
        Get
            Return m_CurrentMaterielTP
        End Get
        Set(ByVal Value As MaterielTP)
            m_CurrentMaterielTP = Value
        End Set
    End Property
    Public Property AppContext() As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal Value As ParametrageGeneral)
            m_AppContext = Value
        End Set
    End Property

    ''' <summary>
    ''' Read in UpdateTabControlData through its backing field _EstCreationDupliquer. When True, the
    ''' tariff item's two ids are zeroed there before the rates are written.
    ''' </summary>
    Public Property EstCreationDupliquer() As Boolean = False

#End Region

#Region "chargement du contrôle"
    ''' <summary>
    ''' The context is given to the child before its PerformLoad, so that load runs with it. The
    ''' date picker is also switched to date-only mode here.
    ''' </summary>
    Public Sub performLoad()
        Me.CtrlItemTarif1.AppContext = Me.AppContext
        Me.CtrlItemTarif1.PerformLoad()
        DTP_DateDispoVente.ModeDateSeule = True
    End Sub
    ''' <summary>
    ''' Sets the child's VPro flag and its group box title, then reloads the child, so that
    ''' PerformLoad runs with the new flag. Because it reloads the child, AppContext must already be
    ''' set when this is called.
    ''' </summary>
    Public Sub AppliqueRestrictionPro(ByVal _bAutorise As Boolean)
        Me.CtrlItemTarif1.VPro = _bAutorise
        Me.CtrlItemTarif1.GroupBox1.Text = "Tarifs location"
        Me.CtrlItemTarif1.PerformLoad()
    End Sub
    ''' <summary>
    ''' A number is written only when it is greater than 0, so an amount of zero or less leaves the
    ''' box's current text unchanged. Texts are copied as they are, and nothing here clears a box
    ''' first.
    ''' </summary>
    Public Sub ShowTabControlData()

        ' CStr formats with the current culture. Either decimal separator is fine later, because
        ' the checks turn "." into ",".
        If m_CurrentMaterielTP.TarifAchat > 0 Then Me.txtTarifAchat.Text = CStr(m_CurrentMaterielTP.TarifAchat)
        If m_CurrentMaterielTP.TarifVenteConseille > 0 Then Me.txtTarifVenteConseil.Text = CStr(m_CurrentMaterielTP.TarifVenteConseille)
        If m_CurrentMaterielTP.TarifVenteMini > 0 Then Me.txtTarifVenteMini.Text = CStr(m_CurrentMaterielTP.TarifVenteMini)

        ' Date.MinValue marks an unset date. In that case the picker keeps whatever value it
        ' already shows.
        If m_CurrentMaterielTP.DateDisponibiliteVente.Equals(Date.MinValue) = False Then Me.DTP_DateDispoVente.SetDateTime(m_CurrentMaterielTP.DateDisponibiliteVente)
        Me.TxtAccessoireFourniVente.Text = m_CurrentMaterielTP.AccessoireFourniVente
        Me.TxtRemarqueVente.Text = m_CurrentMaterielTP.RemarqueVente

        ' Row A of the child's rate boxes is filled directly, then rows B and C, ten periods each,
        ' with the same positive-only rule.
        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiH_A > 0 Then Me.CtrlItemTarif1.txtTarifDemiH_A.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiH_A)
        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_1H_A > 0 Then Me.CtrlItemTarif1.txtTarifH_A.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_1H_A)
        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiJ_A > 0 Then Me.CtrlItemTarif1.txtTarifDemiJ_A.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiJ_A)
        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_1J_A > 0 Then Me.CtrlItemTarif1.TxtTarifJ_A.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_1J_A)
        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_3J_A > 0 Then Me.CtrlItemTarif1.txtTarif3J_A.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_3J_A)
        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_5J_A > 0 Then Me.CtrlItemTarif1.TxtTarif5J_A.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_5J_A)
        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Semaine_A > 0 Then Me.CtrlItemTarif1.txtTarifSemaine_A.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Semaine_A)
        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Mois_A > 0 Then Me.CtrlItemTarif1.txtTarifMois_A.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Mois_A)
        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Trimestre_A > 0 Then Me.CtrlItemTarif1.txtTarifTrimestre_A.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Trimestre_A)
        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Annee_A > 0 Then Me.CtrlItemTarif1.txtTarifAnnee_A.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Annee_A)

        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiH_B > 0 Then Me.CtrlItemTarif1.txtTarifDemiH_B.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiH_B)
        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_1H_B > 0 Then Me.CtrlItemTarif1.txtTarifH_B.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_1H_B)
        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiJ_B > 0 Then Me.CtrlItemTarif1.txtTarifDemiJ_B.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiJ_B)
        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_1J_B > 0 Then Me.CtrlItemTarif1.TxtTarifJ_B.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_1J_B)
        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_3J_B > 0 Then Me.CtrlItemTarif1.txtTarif3J_B.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_3J_B)
        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_5J_B > 0 Then Me.CtrlItemTarif1.TxtTarif5J_B.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_5J_B)
        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Semaine_B > 0 Then Me.CtrlItemTarif1.txtTarifSemaine_B.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Semaine_B)
        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Mois_B > 0 Then Me.CtrlItemTarif1.txtTarifMois_B.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Mois_B)
        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Trimestre_B > 0 Then Me.CtrlItemTarif1.txtTarifTrimestre_B.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Trimestre_B)
        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Annee_B > 0 Then Me.CtrlItemTarif1.txtTarifAnnee_B.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Annee_B)

        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiH_C > 0 Then Me.CtrlItemTarif1.txtTarifDemiH_C.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiH_C)
        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_1H_C > 0 Then Me.CtrlItemTarif1.txtTarifH_C.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_1H_C)
        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiJ_C > 0 Then Me.CtrlItemTarif1.txtTarifDemiJ_C.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiJ_C)
        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_1J_C > 0 Then Me.CtrlItemTarif1.TxtTarifJ_C.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_1J_C)
        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_3J_C > 0 Then Me.CtrlItemTarif1.txtTarif3J_C.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_3J_C)
        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_5J_C > 0 Then Me.CtrlItemTarif1.TxtTarif5J_C.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_5J_C)
        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Semaine_C > 0 Then Me.CtrlItemTarif1.txtTarifSemaine_C.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Semaine_C)
        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Mois_C > 0 Then Me.CtrlItemTarif1.txtTarifMois_C.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Mois_C)
        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Trimestre_C > 0 Then Me.CtrlItemTarif1.txtTarifTrimestre_C.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Trimestre_C)
        If Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Annee_C > 0 Then Me.CtrlItemTarif1.txtTarifAnnee_C.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Annee_C)

        ' The LLD values go to this control's own boxes, not the child's. A count of 0 leaves
        ' txtNbLoyer as it was.
        If Me.m_CurrentMaterielTP.TarifBaseItem.LLD_1erLoyer > 0 Then Me.txt1erLoyer.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.LLD_1erLoyer)
        If Me.m_CurrentMaterielTP.TarifBaseItem.LLD_LoyerSuivant > 0 Then Me.txtLoyerSuivant.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.LLD_LoyerSuivant)
        If Me.m_CurrentMaterielTP.TarifBaseItem.LLD_OptionAchat > 0 Then Me.txtOptionAchat.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.LLD_OptionAchat)
        If Me.m_CurrentMaterielTP.TarifBaseItem.LLD_NbLoyer > 0 Then Me.txtNbLoyer.Text = CStr(Me.m_CurrentMaterielTP.TarifBaseItem.LLD_NbLoyer)

    End Sub
    ''' <summary>
    ''' An empty sale box stores 0. The rates are read through the child's getters, and the LLD
    ''' amounts through this class's getters below.
    ''' </summary>
    Public Sub UpdateTabControlData()
        If Me.txtTarifAchat.Text <> String.Empty Then
            ' Converts "." to "," before the conversion, which reads the comma as the decimal
            ' separator whatever the culture. For example, "12.5" becomes "12,5" and then 12.5. The
            ' box is rewritten, so the user sees the converted text. Call CheckValue first, since
            ' the conversion throws on text that is not a number.
            Me.txtTarifAchat.Text = Me.txtTarifAchat.Text.Replace(".", ",")
            Me.m_CurrentMaterielTP.TarifAchat = CustomFonctionHelper.GetDecimalValue_FromString(Me.txtTarifAchat.Text)
        Else
            Me.m_CurrentMaterielTP.TarifAchat = 0
        End If
        If Me.txtTarifVenteConseil.Text <> String.Empty Then
            Me.txtTarifVenteConseil.Text = Me.txtTarifVenteConseil.Text.Replace(".", ",")
            Me.m_CurrentMaterielTP.TarifVenteConseille = CustomFonctionHelper.GetDecimalValue_FromString(Me.txtTarifVenteConseil.Text)
        Else
            Me.m_CurrentMaterielTP.TarifVenteConseille = 0
        End If
        If Me.txtTarifVenteMini.Text <> String.Empty Then
            Me.txtTarifVenteMini.Text = Me.txtTarifVenteMini.Text.Replace(".", ",")
            Me.m_CurrentMaterielTP.TarifVenteMini = CustomFonctionHelper.GetDecimalValue_FromString(Me.txtTarifVenteMini.Text)
        Else
            Me.m_CurrentMaterielTP.TarifVenteMini = 0
        End If
        ' The picker's value is stored whether or not ShowTabControlData ever set it.
        Me.m_CurrentMaterielTP.DateDisponibiliteVente = Me.DTP_DateDispoVente.GetDateTime()

        Me.m_CurrentMaterielTP.AccessoireFourniVente = Me.TxtAccessoireFourniVente.Text
        Me.m_CurrentMaterielTP.RemarqueVente = Me.TxtRemarqueVente.Text

        ' With the flag set, IdTarifsBaseItem and IdItem on the tariff item are reset to 0. The
        ' rates below are then written onto a tariff item whose ids are 0 instead of the source
        ' item's ids.
        If Me._EstCreationDupliquer = True Then
            Me.m_CurrentMaterielTP.TarifBaseItem.IdTarifsBaseItem = 0
            Me.m_CurrentMaterielTP.TarifBaseItem.IdItem = 0
        End If
        ' How an empty or invalid rate box converts is decided inside the child's getters, not
        ' here.
        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiH_A = Me.CtrlItemTarif1.GetTarifDemiH_A()
        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_1H_A = Me.CtrlItemTarif1.GetTarifH_A()
        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiJ_A = Me.CtrlItemTarif1.GetTarifDemiJ_A()
        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_1J_A = Me.CtrlItemTarif1.GetTarifJ_A()
        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_3J_A = Me.CtrlItemTarif1.GetTarif3J_A()
        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_5J_A = Me.CtrlItemTarif1.GetTarif5J_A()
        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Semaine_A = Me.CtrlItemTarif1.GetTarifSemaine_A()
        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Mois_A = Me.CtrlItemTarif1.GetTarifMois_A()
        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Trimestre_A = Me.CtrlItemTarif1.GetTarifTrimestre_A()
        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Annee_A = Me.CtrlItemTarif1.GetTarifAnnee_A()

        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiH_B = Me.CtrlItemTarif1.GetTarifDemiH_B()
        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_1H_B = Me.CtrlItemTarif1.GetTarifH_B()
        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiJ_B = Me.CtrlItemTarif1.GetTarifDemiJ_B()
        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_1J_B = Me.CtrlItemTarif1.GetTarifJ_B()
        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_3J_B = Me.CtrlItemTarif1.GetTarif3J_B()
        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_5J_B = Me.CtrlItemTarif1.GetTarif5J_B()
        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Semaine_B = Me.CtrlItemTarif1.GetTarifSemaine_B()
        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Mois_B = Me.CtrlItemTarif1.GetTarifMois_B()
        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Trimestre_B = Me.CtrlItemTarif1.GetTarifTrimestre_B()
        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Annee_B = Me.CtrlItemTarif1.GetTarifAnnee_B()

        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiH_C = Me.CtrlItemTarif1.GetTarifDemiH_C()
        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_1H_C = Me.CtrlItemTarif1.GetTarifH_C()
        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiJ_C = Me.CtrlItemTarif1.GetTarifDemiJ_C()
        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_1J_C = Me.CtrlItemTarif1.GetTarifJ_C()
        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_3J_C = Me.CtrlItemTarif1.GetTarif3J_C()
        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_5J_C = Me.CtrlItemTarif1.GetTarif5J_C()
        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Semaine_C = Me.CtrlItemTarif1.GetTarifSemaine_C()
        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Mois_C = Me.CtrlItemTarif1.GetTarifMois_C()
        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Trimestre_C = Me.CtrlItemTarif1.GetTarifTrimestre_C()
        Me.m_CurrentMaterielTP.TarifBaseItem.Tarif_Annee_C = Me.CtrlItemTarif1.GetTarifAnnee_C()

        ' Each of these getters returns 0 for an empty box, so clearing a box clears the stored
        ' amount.
        Me.m_CurrentMaterielTP.TarifBaseItem.LLD_1erLoyer = GetTarifLLD_1erLoyer()
        Me.m_CurrentMaterielTP.TarifBaseItem.LLD_LoyerSuivant = GetTarifLLD_LoyerSuivant()
        Me.m_CurrentMaterielTP.TarifBaseItem.LLD_OptionAchat = GetTarifLLD_OptionAchat()
        ' The count is written only when the box holds a number that fits in a Short (-32768 to
        ' 32767), and an empty box stores 0. IsNumeric accepts larger values and MaxLength allows
        ' 11 characters, so such a value, like a non-numeric one, leaves the previous LLD_NbLoyer
        ' in place.
        Dim bNbLoyerNumerique As Boolean = Me.txtNbLoyer.Text <> String.Empty AndAlso IsNumeric(Me.txtNbLoyer.Text)
        ' Math.Round and CShort both round halves to even. The range test therefore judges the
        ' same whole number CShort will produce, and CShort never meets a value it cannot hold.
        ' For example, "24" gives 24 and is stored, while "40000" fails the test.
        Dim dNbLoyer As Double = If(bNbLoyerNumerique, Math.Round(CDbl(Me.txtNbLoyer.Text)), 0)
        If bNbLoyerNumerique AndAlso dNbLoyer <= Short.MaxValue AndAlso dNbLoyer >= Short.MinValue Then
            Me.m_CurrentMaterielTP.TarifBaseItem.LLD_NbLoyer = CShort(Me.txtNbLoyer.Text)
        ElseIf Me.txtNbLoyer.Text = String.Empty Then
            Me.m_CurrentMaterielTP.TarifBaseItem.LLD_NbLoyer = 0
        End If
    End Sub
    ''' <summary>
    ''' VB's And does not short-circuit, so both checks run and every invalid box gets its error
    ''' mark in one pass, even after an earlier failure. Empty boxes count as valid.
    ''' </summary>
    Public Function CheckValue() As Boolean
        Dim _b As Boolean = True
        _b = _b And CheckTarifVente()
        _b = _b And CheckTarifLocation()
        Return _b
    End Function
    ''' <summary>
    ''' Each non-empty box is rewritten with a comma and then matched. An empty box passes, and its
    ''' error mark is not touched here.
    ''' </summary>
    Private Function CheckTarifVente() As Boolean
        Dim _b As Boolean = True
        If Me.txtTarifAchat.Text <> String.Empty Then
            ' The replacement must come before SetError. If the text changes, TextChanged fires,
            ' and its handler clears the mark, so a mark set first would be erased whenever the
            ' box held a ".".
            Me.txtTarifAchat.Text = Me.txtTarifAchat.Text.Replace(".", ",")
            Dim _bb As Boolean = CheckRegexDecimal(Me.txtTarifAchat.Text)
            _b = _b And _bb
            If _bb Then
                Me.ErrorProvider1.SetError(Me.txtTarifAchat, String.Empty)
            Else
                'Marque en erreur
                Me.ErrorProvider1.SetError(Me.txtTarifAchat, "Le format saisi est incorrect")
            End If
        End If
        If Me.txtTarifVenteConseil.Text <> String.Empty Then
            Me.txtTarifVenteConseil.Text = Me.txtTarifVenteConseil.Text.Replace(".", ",")
            Dim _bb As Boolean = CheckRegexDecimal(Me.txtTarifVenteConseil.Text)
            _b = _b And _bb
            If _bb Then
                Me.ErrorProvider1.SetError(Me.txtTarifVenteConseil, String.Empty)
            Else
                'Marque en erreur
                Me.ErrorProvider1.SetError(Me.txtTarifVenteConseil, "Le format saisi est incorrect")
            End If
        End If
        If Me.txtTarifVenteMini.Text <> String.Empty Then
            Me.txtTarifVenteMini.Text = Me.txtTarifVenteMini.Text.Replace(".", ",")
            Dim _bb As Boolean = CheckRegexDecimal(Me.txtTarifVenteMini.Text)
            _b = _b And _bb
            If _bb Then
                Me.ErrorProvider1.SetError(Me.txtTarifVenteMini, String.Empty)
            Else
                'Marque en erreur
                Me.ErrorProvider1.SetError(Me.txtTarifVenteMini, "Le format saisi est incorrect")
            End If
        End If
        Return _b
    End Function
    ''' <summary>
    ''' The result combines the child grid's own format check with the LLD / LOA amount boxes.
    ''' </summary>
    Private Function CheckTarifLocation() As Boolean
        ' Each of the four checks runs, because And evaluates both sides, so every failing LLD box
        ' is marked even when the child's check already failed.
        Dim _b As Boolean = Me.CtrlItemTarif1.CheckFormatTarif()
        _b = _b And CheckTarifLLD(Me.txt1erLoyer)
        _b = _b And CheckTarifLLD(Me.txtLoyerSuivant)
        _b = _b And CheckTarifLLD(Me.txtOptionAchat)
        Return _b
    End Function
    ''' <summary>
    ''' Takes a Control so that all three LLD amount boxes can share it. An empty box returns True
    ''' at once, without clearing any mark it already has.
    ''' </summary>
    Private Function CheckTarifLLD(ByVal _txt As Control) As Boolean
        If _txt.Text = String.Empty Then Return True
        _txt.Text = _txt.Text.Replace(".", ",")
        Dim _bb As Boolean = CheckRegexDecimal(_txt.Text)
        If _bb Then
            Me.ErrorProvider1.SetError(_txt, String.Empty)
        Else
            'Marque en erreur
            Me.ErrorProvider1.SetError(_txt, "Le format saisi est incorrect")
        End If
        Return _bb
    End Function
    ''' <summary>
    ''' Matches one or more digits, optionally followed by a comma and at least one more digit. "7"
    ''' and "12,5" pass. "12,", ",5", "-3", "1 000" and "1,2,3" (from "1.2.3") fail. The number of
    ''' digits is not limited here.
    ''' </summary>
    Private Function CheckRegexDecimal(ByVal _str As String) As Boolean
        Dim m_rex As New Regex("^[0-9]\d*(\,\d+)?$")
        Return m_rex.IsMatch(_str)
    End Function
    ''' <summary>
    ''' Any edit clears the box's mark, so an old error disappears as soon as the user types. The
    ''' next CheckValue sets it again if the text is still invalid.
    ''' </summary>
    Private Sub txtTarifAchat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifAchat.TextChanged
        Me.ErrorProvider1.SetError(Me.txtTarifAchat, String.Empty)
    End Sub
    ''' <summary>
    ''' Same clearing as for the purchase price box. Only the three sale boxes have such handlers
    ''' here.
    ''' </summary>
    Private Sub txtTarifVenteConseil_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifVenteConseil.TextChanged
        Me.ErrorProvider1.SetError(Me.txtTarifVenteConseil, String.Empty)
    End Sub
    Private Sub txtTarifVenteMini_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTarifVenteMini.TextChanged
        Me.ErrorProvider1.SetError(Me.txtTarifVenteMini, String.Empty)
    End Sub
    ''' <summary>
    ''' An empty box returns 0. Otherwise "." is turned into "," and the text is read with the comma
    ''' as the decimal separator, which throws on text that is not a number.
    ''' </summary>
    Public Function GetTarifLLD_1erLoyer() As Decimal
        If Me.txt1erLoyer.Text <> String.Empty Then
            Me.txt1erLoyer.Text = Me.txt1erLoyer.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txt1erLoyer.Text)
        Else
            ' Returning Nothing from a Decimal function yields 0, so an empty box and "0" are
            ' stored alike.
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Works like GetTarifLLD_1erLoyer for the following-rent box: an empty box gives 0, and
    ''' anything else is rewritten with a comma and converted.
    ''' </summary>
    Public Function GetTarifLLD_LoyerSuivant() As Decimal
        If Me.txtLoyerSuivant.Text <> String.Empty Then
            Me.txtLoyerSuivant.Text = Me.txtLoyerSuivant.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txtLoyerSuivant.Text)
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Works like GetTarifLLD_1erLoyer for the purchase-option box. Like the other two, it rewrites
    ''' the box's text as a side effect.
    ''' </summary>
    Public Function GetTarifLLD_OptionAchat() As Decimal
        If Me.txtOptionAchat.Text <> String.Empty Then
            Me.txtOptionAchat.Text = Me.txtOptionAchat.Text.Replace(".", ",")
            Return CustomFonctionHelper.GetDecimalValue_FromString(Me.txtOptionAchat.Text)
        Else
            Return Nothing
        End If
    End Function
#End Region

End Class
