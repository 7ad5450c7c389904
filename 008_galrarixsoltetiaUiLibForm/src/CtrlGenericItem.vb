' Edits a generic rental item in a hosted panel: it fills its boxes from a GenericItem, checks
' what the user typed and writes the boxes back into that item. The host sets AppContext, and
' CurrentGenericItemLibelle when field labels exist, before calling PerformLoad. PerformLoad hands
' AppContext to the embedded tariff control and lays out the eight custom fields from those
' labels. ShowGenericItem then copies an existing item into the boxes, PerformOK only validates
' them, and updateGenericItem copies them back into CurrentGenericItem, creating a new item when
' needed. ChekMontant checks the three long-term rent boxes with the same separator rule their
' GetTarifLLD getters use, so a box that passes PerformOK does not make CDec throw later.
Imports galrarix.soltetia.CoreStd

Public Class CtrlGenericItem
    Implements IContainable

    ''' <summary>
    ''' Item being shown or edited. ShowGenericItem requires it to be set. updateGenericItem
    ''' replaces it with a new GenericItem when it is Nothing or its IdItem is zero or negative, so
    ''' after an update the caller should read the item back through CurrentGenericItem rather than
    ''' keep its own reference.
    ''' </summary>
    Private m_CurrentGenericItem As GenericItem
    ''' <summary>
    ''' Field labels for the eight custom values. It may be Nothing, in which case updateGenericItem
    ''' keeps the item's earlier label for every value box that is not empty.
    ''' </summary>
    Private m_CurrentGenericItemLibelle As GenericItemLibelle

    Public Property CurrentGenericItem As GenericItem
        Get
            Return m_CurrentGenericItem
        End Get
        Set(value As GenericItem)
            m_CurrentGenericItem = value
        End Set
    End Property

    Public Property CurrentGenericItemLibelle As GenericItemLibelle
        Get
            Return m_CurrentGenericItemLibelle
        End Get
        Set(value As GenericItemLibelle)
            m_CurrentGenericItemLibelle = value
        End Set
    End Property

    ''' <summary>
    ''' One event object for the control's whole lifetime. CustomEvents hands out this same instance
    ''' on every read, so handlers the host attaches to it stay attached.
    ''' </summary>
    Dim myEvents As New ContainableEvents()

    ''' <summary>
    ''' Default title, returned as Title by Properties unless the host sets TitreForm first.
    ''' </summary>
    Private m_TitreForm As String = "Module Générique..."

    Public Property TitreForm As String
        Get
            Return m_TitreForm
        End Get
        Set(value As String)
            m_TitreForm = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing until the host sets it. PerformLoad passes whatever it holds to CtrlItemTarif1, so
    ''' it must be set before that call.
    ''' </summary>
    Public Property AppContext As ParametrageGeneral = Nothing

    ''' <summary>
    ''' Validates only: nothing is written into CurrentGenericItem here, so the boxes reach the item
    ''' only through a separate call to updateGenericItem. Returns False while any check fails,
    ''' leaving the error marks set on the failing boxes.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        If checkValues() Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Never blocks closing, whatever the boxes contain.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    ''' <summary>
    ''' When True, updateGenericItem stores a zero IdItem and zeroes both ids of the tariff row, so
    ''' the edited values become a copy that carries no id taken from the source item.
    ''' </summary>
    Private m_EstCreationDupliquer As Boolean = False

    Public Property EstCreationDupliquer As Boolean
        Get
            Return m_EstCreationDupliquer
        End Get
        Set(value As Boolean)
            m_EstCreationDupliquer = value
        End Set
    End Property

    ''' <summary>
    ''' Built afresh on each read, so changing the returned object has no effect on the control.
    ''' </summary>
    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Dim prop As New ContainableProperties()
            prop.Title = m_TitreForm
            prop.BackColor = System.Drawing.Color.Transparent
            prop.NoAcceptBouton = True

            Return prop
        End Get
    End Property

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    ''' <summary>
    ''' Checks are combined with And rather than AndAlso, so every check still runs after one fails.
    ''' Each check sets or clears its own error mark, and the user sees all rejected boxes after a
    ''' single OK instead of one per attempt.
    ''' </summary>
    Private Function checkValues() As Boolean
        Dim Result As Boolean = True


        Result = Result And ChekLibelle()
        Result = Result And CtrlItemTarif1.CheckFormatTarif()
        ' Only the three amounts read through CDec by the GetTarifLLD getters are checked here.
        ' txtNbLoyer needs no check because updateGenericItem reads it only when IsNumeric accepts
        ' it.
        Result = Result And ChekMontant(txt1erLoyer)
        Result = Result And ChekMontant(txtLoyerSuivant)
        Result = Result And ChekMontant(txtOptionAchat)

        Return Result
    End Function

    ''' <summary>
    ''' Reads the box as the GetTarifLLD getters do, whose CDec would throw on the save. An empty
    ''' box passes.
    ''' </summary>
    Private Function ChekMontant(_txt As TextBox) As Boolean
        Dim result As Boolean = _txt.Text = "" OrElse IsNumeric(_txt.Text.Replace(".", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator))
        ' An empty message removes the mark, so a box that has been corrected and checked again no
        ' longer shows the earlier error.
        ErrorProvider1.SetError(_txt, If(result, String.Empty, "Le format saisi est incorrect"))
        Return result
    End Function

    ''' <summary>
    ''' Only sets the error mark. The mark is cleared by txtLibelle_TextChanged as soon as the user
    ''' types, not by this check passing. A label made only of spaces passes, since the text is
    ''' compared with an empty string without trimming.
    ''' </summary>
    Private Function ChekLibelle() As Boolean
        Dim result As Boolean = True

        If txtLibelle.Text = "" Then
            ErrorProvider1.SetError(txtLibelle, "Le libellé est obligatoire")
            result = False
        End If
        Return result
    End Function

    ''' <summary>
    ''' Clears the required-label mark on any edit, even one that leaves the box empty. In that case
    ''' the next PerformOK sets the mark again.
    ''' </summary>
    Private Sub txtLibelle_TextChanged(sender As Object, e As EventArgs) Handles txtLibelle.TextChanged
        ErrorProvider1.SetError(txtLibelle, String.Empty)
    End Sub

    ''' <summary>
    ''' Order matters: the tariff control needs AppContext before its own PerformLoad. The Yes/No
    ''' list is filled and set to Yes last, which gives a new item its default state;
    ''' ShowGenericItem later overwrites that with the stored state.
    ''' </summary>
    Public Sub PerformLoad()
        CtrlItemTarif1.AppContext = AppContext
        CtrlItemTarif1.PerformLoad()


        CtrlItemTarif1.GroupBox1.Text = "Tarifs location"

        ' With labels, each field is laid out from its own label. Without them, every field reads
        ' "Non défini".
        If m_CurrentGenericItemLibelle IsNot Nothing Then
            AppliqueParametrageGenericItem(True)

        Else
            AppliqueParametrageGenericItem(False)
        End If

        CboYesNoLoc1.ShowYesNo()
        CboYesNoLoc1.SelectYes()
    End Sub

    ''' <summary>
    ''' Copies CurrentGenericItem into the boxes. Call it after PerformLoad, because the Yes/No list
    ''' must already be filled for SelectYesNoById and the field layout is set there. Throws when no
    ''' item is set rather than leaving the boxes blank.
    ''' </summary>
    Public Sub ShowGenericItem()
        '' si pas de  GenericItem ?
        If CurrentGenericItem Is Nothing Then
            Throw New System.NullReferenceException("Aucun GenericItem assigné au control")
        End If

        txtIdItem.Text = CurrentGenericItem.IdItem
        txtLibelle.Text = CurrentGenericItem.Libelle
        txtReference.Text = CurrentGenericItem.Reference
        ' When EtatLocation holds a Boolean, as updateGenericItem writes it, Convert.ToInt16 gives
        ' 1 for True and 0 for False, and that number is the id selected in the list.
        CboYesNoLoc1.SelectYesNoById(Convert.ToInt16(CurrentGenericItem.EtatLocation))

        ' Values are copied as they stand. Whether a box is enabled depends only on the layout set
        ' in PerformLoad, so a stored value can end up in a disabled box.
        txtValueChamp1.Text = CurrentGenericItem.Champ1Value
        txtValueChamp2.Text = CurrentGenericItem.Champ2Value
        txtValueChamp3.Text = CurrentGenericItem.Champ3Value
        txtValueChamp4.Text = CurrentGenericItem.Champ4Value
        txtValueChamp5.Text = CurrentGenericItem.Champ5Value
        txtValueChamp6.Text = CurrentGenericItem.Champ6Value
        txtValueChamp7.Text = CurrentGenericItem.Champ7Value
        txtValueChamp8.Text = CurrentGenericItem.Champ8Value


        ' Each tariff is written only when it is greater than zero, so a zero or negative amount
        ' leaves the box as it was, which is empty after a fresh PerformLoad. The Decimal becomes
        ' text through the current culture, so 12.5 shows as "12,5" under a French culture.
        If CurrentGenericItem.TarifBaseItem.Tarif_DemiH_A > 0 Then
            CtrlItemTarif1.txtTarifDemiH_A.Text = CurrentGenericItem.TarifBaseItem.Tarif_DemiH_A
        End If
        If CurrentGenericItem.TarifBaseItem.Tarif_1H_A > 0 Then
            CtrlItemTarif1.txtTarifH_A.Text = CurrentGenericItem.TarifBaseItem.Tarif_1H_A
        End If
        If CurrentGenericItem.TarifBaseItem.Tarif_DemiJ_A > 0 Then
            CtrlItemTarif1.txtTarifDemiJ_A.Text = CurrentGenericItem.TarifBaseItem.Tarif_DemiJ_A
        End If
        If CurrentGenericItem.TarifBaseItem.Tarif_1J_A > 0 Then
            CtrlItemTarif1.TxtTarifJ_A.Text = CurrentGenericItem.TarifBaseItem.Tarif_1J_A
        End If
        If CurrentGenericItem.TarifBaseItem.Tarif_3J_A > 0 Then
            CtrlItemTarif1.txtTarif3J_A.Text = CurrentGenericItem.TarifBaseItem.Tarif_3J_A
        End If
        If CurrentGenericItem.TarifBaseItem.Tarif_5J_A > 0 Then
            CtrlItemTarif1.TxtTarif5J_A.Text = CurrentGenericItem.TarifBaseItem.Tarif_5J_A
        End If
        If CurrentGenericItem.TarifBaseItem.Tarif_Semaine_A > 0 Then
            CtrlItemTarif1.txtTarifSemaine_A.Text = CurrentGenericItem.TarifBaseItem.Tarif_Semaine_A
        End If
        If CurrentGenericItem.TarifBaseItem.Tarif_Mois_A > 0 Then
            CtrlItemTarif1.txtTarifMois_A.Text = CurrentGenericItem.TarifBaseItem.Tarif_Mois_A
        End If
        If CurrentGenericItem.TarifBaseItem.Tarif_Trimestre_A > 0 Then
            CtrlItemTarif1.txtTarifTrimestre_A.Text = CurrentGenericItem.TarifBaseItem.Tarif_Trimestre_A
        End If
        If CurrentGenericItem.TarifBaseItem.Tarif_Annee_A > 0 Then
            CtrlItemTarif1.txtTarifAnnee_A.Text = CurrentGenericItem.TarifBaseItem.Tarif_Annee_A
        End If

        ' Same rule for the B column: only positive amounts are shown.
        If CurrentGenericItem.TarifBaseItem.Tarif_DemiH_B > 0 Then
            CtrlItemTarif1.txtTarifDemiH_B.Text = CurrentGenericItem.TarifBaseItem.Tarif_DemiH_B
        End If
        If CurrentGenericItem.TarifBaseItem.Tarif_1H_B > 0 Then
            CtrlItemTarif1.txtTarifH_B.Text = CurrentGenericItem.TarifBaseItem.Tarif_1H_B
        End If
        If CurrentGenericItem.TarifBaseItem.Tarif_DemiJ_B > 0 Then
            CtrlItemTarif1.txtTarifDemiJ_B.Text = CurrentGenericItem.TarifBaseItem.Tarif_DemiJ_B
        End If
        If CurrentGenericItem.TarifBaseItem.Tarif_1J_B > 0 Then
            CtrlItemTarif1.TxtTarifJ_B.Text = CurrentGenericItem.TarifBaseItem.Tarif_1J_B
        End If
        If CurrentGenericItem.TarifBaseItem.Tarif_3J_B > 0 Then
            CtrlItemTarif1.txtTarif3J_B.Text = CurrentGenericItem.TarifBaseItem.Tarif_3J_B
        End If
        If CurrentGenericItem.TarifBaseItem.Tarif_5J_B > 0 Then
            CtrlItemTarif1.TxtTarif5J_B.Text = CurrentGenericItem.TarifBaseItem.Tarif_5J_B
        End If
        If CurrentGenericItem.TarifBaseItem.Tarif_Semaine_B > 0 Then
            CtrlItemTarif1.txtTarifSemaine_B.Text = CurrentGenericItem.TarifBaseItem.Tarif_Semaine_B
        End If
        If CurrentGenericItem.TarifBaseItem.Tarif_Mois_B > 0 Then
            CtrlItemTarif1.txtTarifMois_B.Text = CurrentGenericItem.TarifBaseItem.Tarif_Mois_B
        End If
        If CurrentGenericItem.TarifBaseItem.Tarif_Trimestre_B > 0 Then
            CtrlItemTarif1.txtTarifTrimestre_B.Text = CurrentGenericItem.TarifBaseItem.Tarif_Trimestre_B
        End If
        If CurrentGenericItem.TarifBaseItem.Tarif_Annee_B > 0 Then
            CtrlItemTarif1.txtTarifAnnee_B.Text = CurrentGenericItem.TarifBaseItem.Tarif_Annee_B
        End If

        ' Same rule again for the C column.
        If CurrentGenericItem.TarifBaseItem.Tarif_DemiH_C > 0 Then
            CtrlItemTarif1.txtTarifDemiH_C.Text = CurrentGenericItem.TarifBaseItem.Tarif_DemiH_C
        End If
        If CurrentGenericItem.TarifBaseItem.Tarif_1H_C > 0 Then
            CtrlItemTarif1.txtTarifH_C.Text = CurrentGenericItem.TarifBaseItem.Tarif_1H_C
        End If
        If CurrentGenericItem.TarifBaseItem.Tarif_DemiJ_C > 0 Then
            CtrlItemTarif1.txtTarifDemiJ_C.Text = CurrentGenericItem.TarifBaseItem.Tarif_DemiJ_C
        End If
        If CurrentGenericItem.TarifBaseItem.Tarif_1J_C > 0 Then
            CtrlItemTarif1.TxtTarifJ_C.Text = CurrentGenericItem.TarifBaseItem.Tarif_1J_C
        End If
        If CurrentGenericItem.TarifBaseItem.Tarif_3J_C > 0 Then
            CtrlItemTarif1.txtTarif3J_C.Text = CurrentGenericItem.TarifBaseItem.Tarif_3J_C
        End If
        If CurrentGenericItem.TarifBaseItem.Tarif_5J_C > 0 Then
            CtrlItemTarif1.TxtTarif5J_C.Text = CurrentGenericItem.TarifBaseItem.Tarif_5J_C
        End If
        If CurrentGenericItem.TarifBaseItem.Tarif_Semaine_C > 0 Then
            CtrlItemTarif1.txtTarifSemaine_C.Text = CurrentGenericItem.TarifBaseItem.Tarif_Semaine_C
        End If
        If CurrentGenericItem.TarifBaseItem.Tarif_Mois_C > 0 Then
            CtrlItemTarif1.txtTarifMois_C.Text = CurrentGenericItem.TarifBaseItem.Tarif_Mois_C
        End If
        If CurrentGenericItem.TarifBaseItem.Tarif_Trimestre_C > 0 Then
            CtrlItemTarif1.txtTarifTrimestre_C.Text = CurrentGenericItem.TarifBaseItem.Tarif_Trimestre_C
        End If
        If CurrentGenericItem.TarifBaseItem.Tarif_Annee_C > 0 Then
            CtrlItemTarif1.txtTarifAnnee_C.Text = CurrentGenericItem.TarifBaseItem.Tarif_Annee_C
        End If

        ' The long-term amounts follow the same rule. A stored 0 leaves the box empty, and
        ' GetTarifLLD reads an empty box back as 0, so zero survives a show-and-update round trip
        ' unchanged.
        If CurrentGenericItem.TarifBaseItem.LLD_1erLoyer > 0 Then
            txt1erLoyer.Text = CurrentGenericItem.TarifBaseItem.LLD_1erLoyer
        End If
        If CurrentGenericItem.TarifBaseItem.LLD_LoyerSuivant > 0 Then
            txtLoyerSuivant.Text = CurrentGenericItem.TarifBaseItem.LLD_LoyerSuivant
        End If
        If CurrentGenericItem.TarifBaseItem.LLD_OptionAchat > 0 Then
            txtOptionAchat.Text = CurrentGenericItem.TarifBaseItem.LLD_OptionAchat
        End If
        ' The rent count is shown as a whole number through CInt. updateGenericItem reads it back
        ' with CShort.
        If CurrentGenericItem.TarifBaseItem.LLD_NbLoyer > 0 Then
            txtNbLoyer.Text = CInt(CurrentGenericItem.TarifBaseItem.LLD_NbLoyer)
        End If

        TxtRemarqueGenericItem.Text = CurrentGenericItem.Remarque
    End Sub

    ''' <summary>
    ''' Writes the boxes into CurrentGenericItem. Run PerformOK first: the GetTarifLLD getters call
    ''' CDec and throw on text that ChekMontant would have rejected, and the tariff getters of
    ''' CtrlItemTarif1 are read here without further checks.
    ''' </summary>
    Public Sub updateGenericItem()
        '' si pas de  GenericItem ?
        If CurrentGenericItem Is Nothing OrElse CurrentGenericItem.IdItem <= 0 Then
            CurrentGenericItem = New GenericItem()
        End If

        ' While duplicating, the shown id is ignored and 0 is stored, even when txtIdItem holds a
        ' value.
        If txtIdItem.Text <> "" AndAlso Not m_EstCreationDupliquer Then
            CurrentGenericItem.IdItem = txtIdItem.Text
        Else
            CurrentGenericItem.IdItem = 0
        End If

        CurrentGenericItem.Libelle = txtLibelle.Text
        CurrentGenericItem.Reference = txtReference.Text
        ' Fixed values: the registration is always cleared, and the item is always stored as a
        ' generic item of the rental activity, whatever it held before.
        CurrentGenericItem.Immatriculation = String.Empty
        CurrentGenericItem.IdActiviteType = ActiviteTypeEnum.Location
        CurrentGenericItem.IdItemGroup = ItemGroupTypeEnum.Generic

        ' An empty value box is skipped, so both the stored value and its label stay as they were.
        ' For example, with Champ1Value "A" and the box emptied, Champ1Value is still "A"
        ' afterwards. For a filled box, the label comes from CurrentGenericItemLibelle when
        ' present; otherwise the item's own label is kept. The other seven fields follow the same
        ' rule.
        If txtValueChamp1.Text <> "" Then
            CurrentGenericItem.Champ1Libelle = If(m_CurrentGenericItemLibelle IsNot Nothing, m_CurrentGenericItemLibelle.Champ1Libelle, CurrentGenericItem.Champ1Libelle)
            CurrentGenericItem.Champ1Value = txtValueChamp1.Text
        End If
        If txtValueChamp2.Text <> "" Then
            CurrentGenericItem.Champ2Libelle = If(m_CurrentGenericItemLibelle IsNot Nothing, m_CurrentGenericItemLibelle.Champ2Libelle, CurrentGenericItem.Champ2Libelle)
            CurrentGenericItem.Champ2Value = txtValueChamp2.Text
        End If
        If txtValueChamp3.Text <> "" Then
            CurrentGenericItem.Champ3Libelle = If(m_CurrentGenericItemLibelle IsNot Nothing, m_CurrentGenericItemLibelle.Champ3Libelle, CurrentGenericItem.Champ3Libelle)
            CurrentGenericItem.Champ3Value = txtValueChamp3.Text
        End If
        If txtValueChamp4.Text <> "" Then
            CurrentGenericItem.Champ4Libelle = If(m_CurrentGenericItemLibelle IsNot Nothing, m_CurrentGenericItemLibelle.Champ4Libelle, CurrentGenericItem.Champ4Libelle)
            CurrentGenericItem.Champ4Value = txtValueChamp4.Text
        End If
        If txtValueChamp5.Text <> "" Then
            CurrentGenericItem.Champ5Libelle = If(m_CurrentGenericItemLibelle IsNot Nothing, m_CurrentGenericItemLibelle.Champ5Libelle, CurrentGenericItem.Champ5Libelle)
            CurrentGenericItem.Champ5Value = txtValueChamp5.Text
        End If
        If txtValueChamp6.Text <> "" Then
            CurrentGenericItem.Champ6Libelle = If(m_CurrentGenericItemLibelle IsNot Nothing, m_CurrentGenericItemLibelle.Champ6Libelle, CurrentGenericItem.Champ6Libelle)
            CurrentGenericItem.Champ6Value = txtValueChamp6.Text
        End If
        If txtValueChamp7.Text <> "" Then
            CurrentGenericItem.Champ7Libelle = If(m_CurrentGenericItemLibelle IsNot Nothing, m_CurrentGenericItemLibelle.Champ7Libelle, CurrentGenericItem.Champ7Libelle)
            CurrentGenericItem.Champ7Value = txtValueChamp7.Text
        End If
        If txtValueChamp8.Text <> "" Then
            CurrentGenericItem.Champ8Libelle = If(m_CurrentGenericItemLibelle IsNot Nothing, m_CurrentGenericItemLibelle.Champ8Libelle, CurrentGenericItem.Champ8Libelle)
            CurrentGenericItem.Champ8Value = txtValueChamp8.Text
        End If

        ' No selection counts as not rented. Otherwise any non-zero id means True: id 1 gives True
        ' and id 0 gives False.
        If CboYesNoLoc1.SelectedYesNo IsNot Nothing Then
            CurrentGenericItem.EtatLocation = CboYesNoLoc1.SelectedYesNo.id <> 0
        Else
            CurrentGenericItem.EtatLocation = False
        End If

        ' Both ids are zeroed before the tariffs are copied, so the duplicate's tariff row carries
        ' no id from the source item.
        If m_EstCreationDupliquer Then
            CurrentGenericItem.TarifBaseItem.IdTarifsBaseItem = 0
            CurrentGenericItem.TarifBaseItem.IdItem = 0
        End If

        ' All thirty tariffs in the A, B and C columns are overwritten on every call with whatever
        ' the embedded control's getters return.
        CurrentGenericItem.TarifBaseItem.Tarif_DemiH_A = CtrlItemTarif1.GetTarifDemiH_A()
        CurrentGenericItem.TarifBaseItem.Tarif_1H_A = CtrlItemTarif1.GetTarifH_A()
        CurrentGenericItem.TarifBaseItem.Tarif_DemiJ_A = CtrlItemTarif1.GetTarifDemiJ_A()
        CurrentGenericItem.TarifBaseItem.Tarif_1J_A = CtrlItemTarif1.GetTarifJ_A()
        CurrentGenericItem.TarifBaseItem.Tarif_3J_A = CtrlItemTarif1.GetTarif3J_A()
        CurrentGenericItem.TarifBaseItem.Tarif_5J_A = CtrlItemTarif1.GetTarif5J_A()
        CurrentGenericItem.TarifBaseItem.Tarif_Semaine_A = CtrlItemTarif1.GetTarifSemaine_A()
        CurrentGenericItem.TarifBaseItem.Tarif_Mois_A = CtrlItemTarif1.GetTarifMois_A()
        CurrentGenericItem.TarifBaseItem.Tarif_Trimestre_A = CtrlItemTarif1.GetTarifTrimestre_A()
        CurrentGenericItem.TarifBaseItem.Tarif_Annee_A = CtrlItemTarif1.GetTarifAnnee_A()

        CurrentGenericItem.TarifBaseItem.Tarif_DemiH_B = CtrlItemTarif1.GetTarifDemiH_B()
        CurrentGenericItem.TarifBaseItem.Tarif_1H_B = CtrlItemTarif1.GetTarifH_B()
        CurrentGenericItem.TarifBaseItem.Tarif_DemiJ_B = CtrlItemTarif1.GetTarifDemiJ_B()
        CurrentGenericItem.TarifBaseItem.Tarif_1J_B = CtrlItemTarif1.GetTarifJ_B()
        CurrentGenericItem.TarifBaseItem.Tarif_3J_B = CtrlItemTarif1.GetTarif3J_B()
        CurrentGenericItem.TarifBaseItem.Tarif_5J_B = CtrlItemTarif1.GetTarif5J_B()
        CurrentGenericItem.TarifBaseItem.Tarif_Semaine_B = CtrlItemTarif1.GetTarifSemaine_B()
        CurrentGenericItem.TarifBaseItem.Tarif_Mois_B = CtrlItemTarif1.GetTarifMois_B()
        CurrentGenericItem.TarifBaseItem.Tarif_Trimestre_B = CtrlItemTarif1.GetTarifTrimestre_B()
        CurrentGenericItem.TarifBaseItem.Tarif_Annee_B = CtrlItemTarif1.GetTarifAnnee_B()

        CurrentGenericItem.TarifBaseItem.Tarif_DemiH_C = CtrlItemTarif1.GetTarifDemiH_C()
        CurrentGenericItem.TarifBaseItem.Tarif_1H_C = CtrlItemTarif1.GetTarifH_C()
        CurrentGenericItem.TarifBaseItem.Tarif_DemiJ_C = CtrlItemTarif1.GetTarifDemiJ_C()
        CurrentGenericItem.TarifBaseItem.Tarif_1J_C = CtrlItemTarif1.GetTarifJ_C()
        CurrentGenericItem.TarifBaseItem.Tarif_3J_C = CtrlItemTarif1.GetTarif3J_C()
        CurrentGenericItem.TarifBaseItem.Tarif_5J_C = CtrlItemTarif1.GetTarif5J_C()
        CurrentGenericItem.TarifBaseItem.Tarif_Semaine_C = CtrlItemTarif1.GetTarifSemaine_C()
        CurrentGenericItem.TarifBaseItem.Tarif_Mois_C = CtrlItemTarif1.GetTarifMois_C()
        CurrentGenericItem.TarifBaseItem.Tarif_Trimestre_C = CtrlItemTarif1.GetTarifTrimestre_C()
        CurrentGenericItem.TarifBaseItem.Tarif_Annee_C = CtrlItemTarif1.GetTarifAnnee_C()

        ' These three can throw through CDec. As a side effect, they also rewrite their boxes with
        ' the culture's decimal separator.
        CurrentGenericItem.TarifBaseItem.LLD_1erLoyer = GetTarifLLD_1erLoyer()
        CurrentGenericItem.TarifBaseItem.LLD_LoyerSuivant = GetTarifLLD_LoyerSuivant()
        CurrentGenericItem.TarifBaseItem.LLD_OptionAchat = GetTarifLLD_OptionAchat()
        ' Only numeric text is stored. Otherwise LLD_NbLoyer keeps its earlier value; for example,
        ' an empty box leaves a stored count of 36 in place rather than writing 0.
        If txtNbLoyer.Text <> "" AndAlso IsNumeric(txtNbLoyer.Text) Then
            CurrentGenericItem.TarifBaseItem.LLD_NbLoyer = CShort(txtNbLoyer.Text)
        End If

        ' The remark is copied as typed, so an empty box clears it, unlike the custom field
        ' values.
        CurrentGenericItem.Remarque = TxtRemarqueGenericItem.Text

    End Sub

    ''' <summary>
    ''' Lays out the eight custom fields. With labels, a label that is empty or only spaces after
    ''' Trim shows "Non défini", and both the label and its box are disabled. Trim turns a Nothing
    ''' label into an empty string, so a missing label is handled the same way. Every label and box
    ''' is made visible in both branches.
    ''' </summary>
    Private Sub AppliqueParametrageGenericItem(_parametragePresent As Boolean)
        If _parametragePresent Then
            If Trim(m_CurrentGenericItemLibelle.Champ1Libelle) <> "" Then
                LabelChamp1.Text = m_CurrentGenericItemLibelle.Champ1Libelle
                LabelChamp1.Enabled = True
                txtValueChamp1.Enabled = True
                LabelChamp1.Visible = True
                txtValueChamp1.Visible = True
            Else
                LabelChamp1.Text = "Non défini"
                LabelChamp1.Enabled = False
                txtValueChamp1.Enabled = False
                LabelChamp1.Visible = True
                txtValueChamp1.Visible = True
            End If

            If Trim(m_CurrentGenericItemLibelle.Champ2Libelle) <> "" Then
                LabelChamp2.Text = m_CurrentGenericItemLibelle.Champ2Libelle
                LabelChamp2.Visible = True
                txtValueChamp2.Visible = True
                LabelChamp2.Enabled = True
                txtValueChamp2.Enabled = True
            Else
                LabelChamp2.Text = "Non défini"
                LabelChamp2.Visible = True
                txtValueChamp2.Visible = True
                LabelChamp2.Enabled = False
                txtValueChamp2.Enabled = False
            End If

            If Trim(m_CurrentGenericItemLibelle.Champ3Libelle) <> "" Then
                LabelChamp3.Text = m_CurrentGenericItemLibelle.Champ3Libelle
                LabelChamp3.Visible = True
                txtValueChamp3.Visible = True
                LabelChamp3.Enabled = True
                txtValueChamp3.Enabled = True
            Else
                LabelChamp3.Text = "Non défini"
                LabelChamp3.Visible = True
                txtValueChamp3.Visible = True
                LabelChamp3.Enabled = False
                txtValueChamp3.Enabled = False
            End If

            If Trim(m_CurrentGenericItemLibelle.Champ4Libelle) <> "" Then
                LabelChamp4.Text = m_CurrentGenericItemLibelle.Champ4Libelle
                LabelChamp4.Visible = True
                txtValueChamp4.Visible = True
                LabelChamp4.Enabled = True
                txtValueChamp4.Enabled = True
            Else
                LabelChamp4.Text = "Non défini"
                LabelChamp4.Visible = True
                txtValueChamp4.Visible = True
                LabelChamp4.Enabled = False
                txtValueChamp4.Enabled = False
            End If

            If Trim(m_CurrentGenericItemLibelle.Champ5Libelle) <> "" Then
                LabelChamp5.Text = m_CurrentGenericItemLibelle.Champ5Libelle
                LabelChamp5.Visible = True
                txtValueChamp5.Visible = True
                LabelChamp5.Enabled = True
                txtValueChamp5.Enabled = True
            Else
                LabelChamp5.Text = "Non défini"
                LabelChamp5.Visible = True
                txtValueChamp5.Visible = True
                LabelChamp5.Enabled = False
                txtValueChamp5.Enabled = False
            End If

            If Trim(m_CurrentGenericItemLibelle.Champ6Libelle) <> "" Then
                LabelChamp6.Text = m_CurrentGenericItemLibelle.Champ6Libelle
                LabelChamp6.Visible = True
                txtValueChamp6.Visible = True
                LabelChamp6.Enabled = True
                txtValueChamp6.Enabled = True
            Else
                LabelChamp6.Text = "Non défini"
                LabelChamp6.Visible = True
                txtValueChamp6.Visible = True
                LabelChamp6.Enabled = False
                txtValueChamp6.Enabled = False
            End If

            If Trim(m_CurrentGenericItemLibelle.Champ7Libelle) <> "" Then
                LabelChamp7.Text = m_CurrentGenericItemLibelle.Champ7Libelle
                LabelChamp7.Visible = True
                txtValueChamp7.Visible = True
                LabelChamp7.Enabled = True
                txtValueChamp7.Enabled = True
            Else
                LabelChamp7.Text = "Non défini"
                LabelChamp7.Visible = True
                txtValueChamp7.Visible = True
                LabelChamp7.Enabled = False
                txtValueChamp7.Enabled = False
            End If

            If Trim(m_CurrentGenericItemLibelle.Champ8Libelle) <> "" Then
                LabelChamp8.Text = m_CurrentGenericItemLibelle.Champ8Libelle
                LabelChamp8.Visible = True
                txtValueChamp8.Visible = True
                LabelChamp8.Enabled = True
                txtValueChamp8.Enabled = True
            Else
                LabelChamp8.Text = "Non défini"
                LabelChamp8.Visible = True
                txtValueChamp8.Visible = True
                LabelChamp8.Enabled = False
                txtValueChamp8.Enabled = False
            End If
        Else
            ' Without labels, all eight fields read "Non défini", but only field 1 is disabled
            ' here. Fields 2 to 8 keep whatever Enabled state they already had, so their boxes can
            ' still take values, which updateGenericItem stores under the item's existing labels.
            LabelChamp1.Text = "Non défini"
            LabelChamp1.Enabled = False
            txtValueChamp1.Enabled = False
            LabelChamp1.Visible = True
            txtValueChamp1.Visible = True

            LabelChamp2.Text = "Non défini"
            LabelChamp2.Visible = True
            txtValueChamp2.Visible = True

            LabelChamp3.Text = "Non défini"
            LabelChamp3.Visible = True
            txtValueChamp3.Visible = True

            LabelChamp4.Text = "Non défini"
            LabelChamp4.Visible = True
            txtValueChamp4.Visible = True

            LabelChamp5.Text = "Non défini"
            LabelChamp5.Visible = True
            txtValueChamp5.Visible = True

            LabelChamp6.Text = "Non défini"
            LabelChamp6.Visible = True
            txtValueChamp6.Visible = True

            LabelChamp7.Text = "Non défini"
            LabelChamp7.Visible = True
            txtValueChamp7.Visible = True

            LabelChamp8.Text = "Non défini"
            LabelChamp8.Visible = True
            txtValueChamp8.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Points are turned into the current culture's decimal separator and then parsed with CDec,
    ''' which follows the current culture.
    ''' Under a French culture "12.50" becomes "12,50", which gives 12.5. The normalised text is
    ''' written back into the box as well. An empty box returns Nothing, which is 0 as a Decimal,
    ''' and text that does not parse makes CDec throw.
    ''' </summary>
    Public Function GetTarifLLD_1erLoyer() As Decimal
        If txt1erLoyer.Text <> "" Then
            ' The box is rewritten before the parse, so even when CDec throws, the box already
            ' shows the changed separator.
            txt1erLoyer.Text = txt1erLoyer.Text.Replace(".", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
            Return CDec(txt1erLoyer.Text)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Same rules as GetTarifLLD_1erLoyer. An empty box gives 0, and the box text is rewritten with
    ''' the culture's decimal separator.
    ''' </summary>
    Public Function GetTarifLLD_LoyerSuivant() As Decimal
        If txtLoyerSuivant.Text <> "" Then
            ' Only points are replaced. Under a culture whose separator is already a point,
            ' Replace leaves the text unchanged and CDec parses it as typed.
            txtLoyerSuivant.Text = txtLoyerSuivant.Text.Replace(".", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
            Return CDec(txtLoyerSuivant.Text)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Same rules as GetTarifLLD_1erLoyer. An empty box gives 0, and the box text is rewritten with
    ''' the culture's decimal separator.
    ''' </summary>
    Public Function GetTarifLLD_OptionAchat() As Decimal
        If txtOptionAchat.Text <> "" Then
            ' As in the other two getters, the empty test compares with an empty string without
            ' trimming, so a box holding only spaces goes on to CDec.
            txtOptionAchat.Text = txtOptionAchat.Text.Replace(".", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
            Return CDec(txtOptionAchat.Text)
        Else
            Return Nothing
        End If
    End Function

End Class
