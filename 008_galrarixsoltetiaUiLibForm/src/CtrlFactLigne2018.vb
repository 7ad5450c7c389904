' Edits one invoice line in a WinForms user control hosted through IContainable: the user picks an
' accounting article, optionally a tariff type and frequency, and types label, order, quantity,
' unit price and a client discount percentage. Picking an article fills in a default label,
' quantity and price. For an article linked to an item, the price comes instead from that item's
' base tariff for the chosen type and frequency. Any edit to price, quantity or discount
' recomputes the displayed line total. The host sets AppContext and the lookup lists, calls
' PerformLoad to fill the combos, then ShowFactLigne2018 for an existing line; PerformOK
' validates, and updateFactLigne2018 copies the fields back into CurrentFactLigne2018.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports System.Text.RegularExpressions
Public Class CtrlFactLigne2018
    Implements IContainable

#Region "ATTRIBUTES"
    ''' <summary>
    ''' CustomEvents returns this field, so the host gets the same event object on every read.
    ''' </summary>
    Dim myEvents As New ContainableEvents()
    ''' <summary>
    ''' Runs the family, account, VAT and journal lookups for the current article; the AppContext
    ''' setter keeps its settings in step with this control.
    ''' </summary>
    Private m_Fact2018Helper As New Facture2018Helper
    ''' <summary>
    ''' The host sets the lookup lists below. The item and tariff lists feed the linked-item price
    ''' lookup, and the accounting lists feed GetFamilleAndCompteForCurrentArticle. When the tariff
    ''' list is Nothing or empty, the tariff lookups leave the unit price untouched.
    ''' </summary>
    Private m_LstItem As galrarix.soltetia.CoreStd.ItemList
    Private m_LstTarifBaseItem As galrarix.soltetia.CoreStd.TarifsBaseItemList
    Private m_LstFamilleComptable As galrarix.soltetia.CoreStd.FamilleComptableList
    Private m_LstCompteComptable As galrarix.soltetia.CoreStd.CompteComptableList
    Private m_LstTauxTva As galrarix.soltetia.CoreStd.TauxTVAList
    Private m_LstJournalComptable As galrarix.soltetia.CoreStd.JournalComptableList
    ''' <summary>
    ''' The line being edited; when it is Nothing, updateFactLigne2018 creates a new line with Id 0.
    ''' </summary>
    Private m_CurrentFactLigne2018 As galrarix.soltetia.CoreStd.FactLigne2018
    ''' <summary>
    ''' ArticleSelectedChanged sets this from the article combo; validation, the tariff lookups and
    ''' updateFactLigne2018 all read it.
    ''' </summary>
    Private m_CurrentArticle As galrarix.soltetia.CoreStd.ArticleComptable
    Private m_AppContext As ParametrageGeneral
#End Region
#Region "PROPERTIES"
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        ' The handler is attached after InitializeComponent because the article combo exists only
        ' once the designer code has run.
        AddHandler CtrlCboArticleComptableWpf1.CodeArticleSelected, AddressOf ArticleSelectedChanged
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub
    Public Property LstItem As galrarix.soltetia.CoreStd.ItemList
        Get
            Return m_LstItem
        End Get
        Set(value As galrarix.soltetia.CoreStd.ItemList)
            m_LstItem = value
        End Set
    End Property
    Public Property LstTarifBaseItem As galrarix.soltetia.CoreStd.TarifsBaseItemList
        Get
            Return m_LstTarifBaseItem
        End Get
        Set(value As galrarix.soltetia.CoreStd.TarifsBaseItemList)
            m_LstTarifBaseItem = value
        End Set
    End Property
    Public Property LstFamilleComptable As galrarix.soltetia.CoreStd.FamilleComptableList
        Get
            Return m_LstFamilleComptable
        End Get
        Set(value As galrarix.soltetia.CoreStd.FamilleComptableList)
            m_LstFamilleComptable = value
        End Set
    End Property
    Public Property LstCompteComptable As galrarix.soltetia.CoreStd.CompteComptableList
        Get
            Return m_LstCompteComptable
        End Get
        Set(value As galrarix.soltetia.CoreStd.CompteComptableList)
            m_LstCompteComptable = value
        End Set
    End Property
    Public Property LstTauxTva As galrarix.soltetia.CoreStd.TauxTVAList
        Get
            Return m_LstTauxTva
        End Get
        Set(value As galrarix.soltetia.CoreStd.TauxTVAList)
            m_LstTauxTva = value
        End Set
    End Property
    Public Property LstJournalComptable As galrarix.soltetia.CoreStd.JournalComptableList
        Get
            Return m_LstJournalComptable
        End Get
        Set(value As galrarix.soltetia.CoreStd.JournalComptableList)
            m_LstJournalComptable = value
        End Set
    End Property
    Public Property CurrentFactLigne2018 As galrarix.soltetia.CoreStd.FactLigne2018
        Get
            Return m_CurrentFactLigne2018
        End Get
        Set(value As galrarix.soltetia.CoreStd.FactLigne2018)
            m_CurrentFactLigne2018 = value
        End Set
    End Property
    Public Property CurrentArticle As galrarix.soltetia.CoreStd.ArticleComptable
        Get
            Return m_CurrentArticle
        End Get
        Set(value As galrarix.soltetia.CoreStd.ArticleComptable)
            m_CurrentArticle = value
        End Set
    End Property
    ''' <summary>
    ''' Must be set before any price, quantity or discount text changes, because those TextChanged
    ''' handlers read LimiteA2Decimal from it without a null check.
    ''' </summary>
    Public Property AppContext As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As ParametrageGeneral)
            m_AppContext = value
            ' The helper and the article combo get the same settings object, so all three work
            ' from one configuration.
            m_Fact2018Helper.AppContext = m_AppContext

            CtrlCboArticleComptableWpf1.AppContext = m_AppContext
        End Set
    End Property
#End Region

#Region "METHODES"
    ''' <summary>
    ''' Returns False when any field fails validation; the error markers set during the checks stay
    ''' on screen.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        If checkValues() Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Builds a new ContainableProperties on each read.
    ''' </summary>
    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Dim ctProp As New ContainableProperties()
            ctProp.Title = "Gestion Ligne Facture "
            ctProp.BackColor = System.Drawing.Color.Transparent
            Return ctProp
        End Get
    End Property
    ''' <summary>
    ''' Closing is never blocked.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function
    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    Public Function checkValues() As Boolean
        Dim result As Boolean = True
        ' Uses And rather than AndAlso, so every check runs and each invalid field gets its marker
        ' even after an earlier failure. CheckNumOrdreLigne may also write "0" into an empty order
        ' box as a side effect.
        result = result And CheckLibelle() And CheckDecimalValues() And CheckArticleComptable() And CheckNumOrdreLigne()
        If result Then
            result = result And CheckDecimalValues()
        End If
        Return result
    End Function

    Private Function CheckLibelle() As Boolean
        Dim result As Boolean = True
        ' Only an empty string fails, so a label made of spaces passes. txtLibelle_TextChanged
        ' clears the error, not this method.
        If Me.txtLibelle.Text = "" Then
            ErrorProvider1.SetError(txtLibelle, "La valeur est obligatoire")

            result = False

        End If
        Return result
    End Function
    Private Function CheckArticleComptable() As Boolean
        Dim result As Boolean = True

        ' The lookups below work on m_CurrentArticle, so this relies on it being the article the
        ' combo holds; ArticleSelectedChanged assigns one from the other.
        If CtrlCboArticleComptableWpf1.CurrentArticleCompatble IsNot Nothing Then
            ' Fills the article's family, with its account, VAT and journal, before the family
            ' test below.
            GetFamilleAndCompteForCurrentArticle()
            ' A family with Id 0 or less counts as not found.
            If CtrlCboArticleComptableWpf1.CurrentArticleCompatble.Famille IsNot Nothing AndAlso CtrlCboArticleComptableWpf1.CurrentArticleCompatble.Famille.Id > 0 Then
                ErrorProvider1.SetError(ElementHost3, String.Empty)
            Else
                ErrorProvider1.SetError(ElementHost3, "Erreur: Le logiciel ne parvient pas à trouver la famille comptable de l'article, ajout impossible")
                result = False
            End If
        Else
            ErrorProvider1.SetError(ElementHost3, "L'article comptable est obligatoire")
            result = False
        End If


        Return result
    End Function
    Private Function CheckNumOrdreLigne() As Boolean
        Dim result As Boolean = True
        ' An empty order is accepted and written back as "0", which gives the CInt in
        ' updateFactLigne2018 a value to convert.
        If Me.txtOrdreLigne.Text = "" Then
            txtOrdreLigne.Text = "0"
        Else
            ' IsNumeric follows the current culture, and no range check is made here.
            If Not IsNumeric(Me.txtOrdreLigne.Text) Then
                ErrorProvider1.SetError(txtOrdreLigne, "Format incorrect")
                result = False
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Price and quantity are required, while discount and total are checked only when filled. In
    ''' each box a '.' is first turned into ',', and that rewritten text stays in the box.
    ''' </summary>
    Private Function CheckDecimalValues() As Boolean
        Dim result As Boolean = True
        Dim check As Boolean

        If Me.txtPrixUnitaire.Text <> "" Then
            Me.txtPrixUnitaire.Text = Me.txtPrixUnitaire.Text.Replace(".", ",")
            check = CheckRegexDecimal(Me.txtPrixUnitaire.Text)
            result = result And check
            If check Then
                ErrorProvider1.SetError(Me.txtPrixUnitaire, String.Empty)
            Else
                ErrorProvider1.SetError(Me.txtPrixUnitaire, "Le format saisi est incorrect")
            End If
        Else
            ErrorProvider1.SetError(Me.txtPrixUnitaire, "La valeur est obligatoire")
            result = False
        End If

        If Me.txtQty.Text <> "" Then
            Me.txtQty.Text = Me.txtQty.Text.Replace(".", ",")
            check = CheckRegexDecimal(Me.txtQty.Text)
            result = result And check
            If check Then
                ErrorProvider1.SetError(Me.txtQty, String.Empty)
            Else
                ErrorProvider1.SetError(Me.txtQty, "Le format saisi est incorrect")
            End If
        Else
            ErrorProvider1.SetError(Me.txtQty, "La valeur est obligatoire")
            result = False
        End If
        If Me.txtPourcentReducClient.Text <> "" Then
            Me.txtPourcentReducClient.Text = Me.txtPourcentReducClient.Text.Replace(".", ",")
            check = CheckRegexDecimal(Me.txtPourcentReducClient.Text)
            result = result And check
            If check Then
                ErrorProvider1.SetError(Me.txtPourcentReducClient, String.Empty)
            Else
                ErrorProvider1.SetError(Me.txtPourcentReducClient, "Le format saisi est incorrect")
            End If
        End If
        ' The TextChanged handlers normally write the total, so this mostly checks that the
        ' formatted result came out in the comma form the regex accepts.
        If Me.txtTotalLigne.Text <> "" Then
            Me.txtTotalLigne.Text = Me.txtTotalLigne.Text.Replace(".", ",")
            check = CheckRegexDecimal(Me.txtTotalLigne.Text)
            result = result And check
            If check Then
                ErrorProvider1.SetError(Me.txtTotalLigne, String.Empty)
            Else
                ErrorProvider1.SetError(Me.txtTotalLigne, "Le format saisi est incorrect")
            End If
        End If
        Return result
    End Function

    Private Function CheckRegexDecimal(ByVal _str As String) As Boolean

        ' Accepts digits with an optional comma followed by at least one digit. "12", "12,50" and
        ' "0,5" match, while "12,", ",5", "-3", "1.5" and "1 000" do not. No negative value passes
        ' wherever this check is used.
        Dim regex = New Regex("^[0-9]\d*(\,\d+)?$")
        Return regex.IsMatch(_str)
    End Function

    Private Sub txtMontantUnitaire_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPrixUnitaire.KeyPress
        ' Swaps a typed '.' for ',' so keyboard input already matches the comma form
        ' CheckRegexDecimal requires.
        If e.KeyChar.ToString = "." Then
            e.KeyChar = ","c
        End If
    End Sub

    Private Sub txtMontantUnitaire_GotFocus(sender As Object, e As EventArgs) Handles txtPrixUnitaire.GotFocus
        ' Clears a zero placeholder in either of the two formats this control writes, so the user
        ' can type over it. The comparison uses comma text, so it matches only when Format
        ' produced a comma.
        If (Me.txtPrixUnitaire.Text = "0,00") Or (Me.txtPrixUnitaire.Text = "0,0000") Then
            Me.txtPrixUnitaire.Text = ""
        End If
    End Sub

    Private Sub txtQty_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtQty.KeyPress
        ' Applies the same dot-to-comma swap as for the unit price.
        If e.KeyChar.ToString = "." Then
            e.KeyChar = ","c
        End If
    End Sub

    Private Sub txtQty_GotFocus(sender As Object, e As EventArgs) Handles txtQty.GotFocus
        ' Applies the same zero-placeholder clearing as for the unit price.
        If (Me.txtQty.Text = "0,00") Or (Me.txtQty.Text = "0,0000") Then
            Me.txtQty.Text = ""
        End If
    End Sub

    Private Sub txtReducClient_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPourcentReducClient.KeyPress
        ' Applies the same dot-to-comma swap as for the unit price.
        If e.KeyChar.ToString = "." Then
            e.KeyChar = ","c
        End If
    End Sub

    Private Sub txtReducClient_GotFocus(sender As Object, e As EventArgs) Handles txtPourcentReducClient.GotFocus
        ' Applies the same zero-placeholder clearing as for the unit price.
        If (Me.txtPourcentReducClient.Text = "0,00") Or (Me.txtPourcentReducClient.Text = "0,0000") Then
            Me.txtPourcentReducClient.Text = ""
        End If
    End Sub

    Private Sub txtMontant_TextChanged(sender As Object, e As EventArgs) Handles txtPrixUnitaire.TextChanged
        ' Clears only the price error. The total is then recomputed from all three boxes and
        ' written with 2 or 4 decimals, following LimiteA2Decimal.
        ErrorProvider1.SetError(Me.txtPrixUnitaire, String.Empty)
        If m_AppContext.LimiteA2Decimal Then
            Me.txtTotalLigne.Text = Format(CalculTotalLigne, "0.00")
        Else
            Me.txtTotalLigne.Text = Format(CalculTotalLigne, "0.0000")
        End If
    End Sub
    Private Sub txtQty_TextChanged(sender As Object, e As EventArgs) Handles txtQty.TextChanged
        ' Same as for the price: clear this box's error, then rewrite the total in the configured
        ' precision.
        ErrorProvider1.SetError(Me.txtQty, String.Empty)
        If m_AppContext.LimiteA2Decimal Then
            Me.txtTotalLigne.Text = Format(CalculTotalLigne, "0.00")

        Else
            Me.txtTotalLigne.Text = Format(CalculTotalLigne, "0.0000")
        End If
    End Sub

    Private Sub txtLibelle_TextChanged(sender As Object, e As EventArgs) Handles txtLibelle.TextChanged
        ' Typing clears the marker that CheckLibelle set.
        ErrorProvider1.SetError(Me.txtLibelle, String.Empty)
    End Sub
    Private Sub txtReducClient_TextChanged(sender As Object, e As EventArgs) Handles txtPourcentReducClient.TextChanged
        ' Same as for the price: clear this box's error, then rewrite the total in the configured
        ' precision.
        ErrorProvider1.SetError(Me.txtPourcentReducClient, String.Empty)
        If m_AppContext.LimiteA2Decimal Then
            Me.txtTotalLigne.Text = Format(CalculTotalLigne, "0.00")

        Else
            Me.txtTotalLigne.Text = Format(CalculTotalLigne, "0.0000")
        End If
    End Sub

    Private Sub txtOrdreLigne_TextChanged(sender As Object, e As EventArgs) Handles txtOrdreLigne.TextChanged
        ' Typing clears the marker that CheckNumOrdreLigne set.
        ErrorProvider1.SetError(Me.txtOrdreLigne, String.Empty)
    End Sub
    ''' <summary>
    ''' Runs when the article combo reports a selection. The article becomes m_CurrentArticle and
    ''' its defaults are pushed into the boxes, whose TextChanged handlers then recompute the total.
    ''' </summary>
    Public Sub ArticleSelectedChanged(sender As Object, e As EventCodeArticleSelectedEventArgs)
        If CtrlCboArticleComptableWpf1.CurrentArticleCompatble IsNot Nothing Then
            m_CurrentArticle = CtrlCboArticleComptableWpf1.CurrentArticleCompatble
            If m_CurrentArticle IsNot Nothing Then
                'Libelle selection comme texte par défaut pour la facture
                If (m_CurrentArticle.Description IsNot Nothing AndAlso m_CurrentArticle.Description.Trim <> "") Then
                    txtLibelle.Text = m_CurrentArticle.Description
                Else
                    txtLibelle.Text = m_CurrentArticle.Libelle
                End If
                'Affichage Prix Unitaire par defaut
                'MontantTarif unitaire
                If m_AppContext.LimiteA2Decimal Then
                    Me.txtQty.Text = Format(m_CurrentArticle.QtyParDefaut, "0.00")
                    txtPrixUnitaire.Text = Format(m_CurrentArticle.PrixParDefaut, "0.00")
                Else
                    Me.txtQty.Text = Format(m_CurrentArticle.QtyParDefaut, "0.0000")
                    txtPrixUnitaire.Text = Format(m_CurrentArticle.PrixParDefaut, "0.0000")
                End If

                ' Only an article linked to an item (IdItemLier > 0) can be priced from a tariff;
                ' for any other article both tariff combos are disabled.
                If m_CurrentArticle.IdItemLier > 0 Then
                    CboFrequenceTarification1.Enabled = True
                    CboTypeTarif1.Enabled = True
                    ' The tariff price is read after these selections, so it uses whatever type
                    ' and frequency they leave selected; with TarifA and Jour, that column is
                    ' Tarif_1J_A.
                    CboTypeTarif1.SelectTypeTarifById(TypeTarifEnum.TarifA)
                    CboFrequenceTarification1.SelectFrequenceTarificationById(FrequenceTarificationEnum.Jour)
                    'Tarif item comme prix par defaut
                    GetTarifItemLier()
                Else
                    CboFrequenceTarification1.Enabled = False
                    CboTypeTarif1.Enabled = False
                End If
            End If

            ' Clears any article error left by CheckArticleComptable.
            ErrorProvider1.SetError(ElementHost3, String.Empty)
        End If
    End Sub
    ''' <summary>
    ''' Changing the tariff type re-prices a linked article. The item's base tariff is found by
    ''' IdItemLier, and the column for the new type and current frequency replaces the unit price.
    ''' If there is no tariff row, the price is left as it is.
    ''' </summary>
    Private Sub CboTypeTarif1_TypeTarifSelected(sender As Object, e As EventArgs) Handles CboTypeTarif1.TypeTarifSelected
        If m_CurrentArticle IsNot Nothing Then
            If (m_CurrentArticle.IdItemLier > 0) Then
                If m_LstTarifBaseItem IsNot Nothing Then
                    Dim it As galrarix.soltetia.CoreStd.Item = Nothing
                    Dim tar As galrarix.soltetia.CoreStd.TarifsBaseItem = Nothing
                    If m_LstItem IsNot Nothing AndAlso m_LstItem.Count > 0 Then
                        it = m_LstItem.getById(m_CurrentArticle.IdItemLier)
                    End If
                    If m_LstTarifBaseItem IsNot Nothing AndAlso m_LstTarifBaseItem.Count > 0 Then
                        tar = m_LstTarifBaseItem.GetByIdItem(m_CurrentArticle.IdItemLier)
                    End If
                    If tar IsNot Nothing Then
                        If m_AppContext.LimiteA2Decimal Then
                            Me.txtPrixUnitaire.Text = Format(GetTarifBaseItem(tar), "0.00")
                        Else
                            Me.txtPrixUnitaire.Text = Format(GetTarifBaseItem(tar), "0.0000")
                        End If
                    End If
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Does the same re-pricing as the tariff-type handler, triggered here by a frequency change.
    ''' </summary>
    Private Sub CboFrequenceTarification1_FrequenceTarificationSelected(sender As Object, e As EventArgs) Handles CboFrequenceTarification1.FrequenceTarificationSelected
        If m_CurrentArticle IsNot Nothing Then
            If (m_CurrentArticle.IdItemLier > 0) Then
                If m_LstTarifBaseItem IsNot Nothing Then
                    Dim it As galrarix.soltetia.CoreStd.Item = Nothing
                    Dim tar As galrarix.soltetia.CoreStd.TarifsBaseItem = Nothing
                    If m_LstItem IsNot Nothing AndAlso m_LstItem.Count > 0 Then
                        it = m_LstItem.getById(m_CurrentArticle.IdItemLier)
                    End If
                    If m_LstTarifBaseItem IsNot Nothing AndAlso m_LstTarifBaseItem.Count > 0 Then
                        tar = m_LstTarifBaseItem.GetByIdItem(m_CurrentArticle.IdItemLier)
                    End If
                    If tar IsNot Nothing Then
                        If m_AppContext.LimiteA2Decimal Then
                            Me.txtPrixUnitaire.Text = Format(GetTarifBaseItem(tar), "0.00")
                        Else
                            Me.txtPrixUnitaire.Text = Format(GetTarifBaseItem(tar), "0.0000")
                        End If
                    End If
                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' Shared lookup run after an article is selected. Unlike the combo handlers, it does not test
    ''' m_CurrentArticle for Nothing, so it is called only once an article is set.
    ''' </summary>
    Private Sub GetTarifItemLier()
        If m_CurrentArticle.IdItemLier > 0 Then
            If m_LstTarifBaseItem IsNot Nothing Then
                Dim it As galrarix.soltetia.CoreStd.Item = Nothing
                Dim tar As galrarix.soltetia.CoreStd.TarifsBaseItem = Nothing

                If m_LstItem IsNot Nothing AndAlso m_LstItem.Count > 0 Then
                    it = m_LstItem.getById(m_CurrentArticle.IdItemLier)
                End If
                If m_LstTarifBaseItem IsNot Nothing AndAlso m_LstTarifBaseItem.Count > 0 Then
                    tar = m_LstTarifBaseItem.GetByIdItem(m_CurrentArticle.IdItemLier)
                End If

                If tar IsNot Nothing Then
                    If m_AppContext.LimiteA2Decimal Then
                        Me.txtPrixUnitaire.Text = Format(GetTarifBaseItem(tar), "0.00")
                    Else
                        Me.txtPrixUnitaire.Text = Format(GetTarifBaseItem(tar), "0.0000")
                    End If

                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Maps the selected type (A, B or C) and frequency to one of the tariff's thirty price
    ''' columns; for example, TarifB with Semaine gives Tarif_Semaine_B. Returns 0, since Nothing
    ''' assigned to a Decimal is 0, when the tariff is Nothing, when either combo has no selection,
    ''' or when the type or frequency is not listed.
    ''' </summary>
    Private Function GetTarifBaseItem(ByVal _tarif As TarifsBaseItem) As Decimal
        Dim tarifUnitaire As Decimal
        If _tarif IsNot Nothing Then
            If CboTypeTarif1.SelectedTypeTarif IsNot Nothing AndAlso CboFrequenceTarification1.SelectedFrequenceTarification IsNot Nothing Then
                Select Case CboTypeTarif1.SelectedTypeTarif.id
                    Case TypeTarifEnum.TarifA
                        Select Case CboFrequenceTarification1.SelectedFrequenceTarification.id
                            Case FrequenceTarificationEnum.Demi_Heure
                                tarifUnitaire = _tarif.Tarif_DemiH_A
                            Case FrequenceTarificationEnum.Heure
                                tarifUnitaire = _tarif.Tarif_1H_A
                            Case FrequenceTarificationEnum.Demi_Journee
                                tarifUnitaire = _tarif.Tarif_DemiJ_A
                            Case FrequenceTarificationEnum.Jour
                                tarifUnitaire = _tarif.Tarif_1J_A
                            Case FrequenceTarificationEnum.Trois_Jour
                                tarifUnitaire = _tarif.Tarif_3J_A
                            Case FrequenceTarificationEnum.Cinq_Jour
                                tarifUnitaire = _tarif.Tarif_5J_A
                            Case FrequenceTarificationEnum.Semaine
                                tarifUnitaire = _tarif.Tarif_Semaine_A
                            Case FrequenceTarificationEnum.Mois
                                tarifUnitaire = _tarif.Tarif_Mois_A
                            Case FrequenceTarificationEnum.Trimestre
                                tarifUnitaire = _tarif.Tarif_Trimestre_A
                            Case FrequenceTarificationEnum.Annee
                                tarifUnitaire = _tarif.Tarif_Annee_A
                            Case Else
                                tarifUnitaire = Nothing
                        End Select
                    Case TypeTarifEnum.TarifB
                        Select Case CboFrequenceTarification1.SelectedFrequenceTarification.id
                            Case FrequenceTarificationEnum.Demi_Heure
                                tarifUnitaire = _tarif.Tarif_DemiH_B
                            Case FrequenceTarificationEnum.Heure
                                tarifUnitaire = _tarif.Tarif_1H_B
                            Case FrequenceTarificationEnum.Demi_Journee
                                tarifUnitaire = _tarif.Tarif_DemiJ_B
                            Case FrequenceTarificationEnum.Jour
                                tarifUnitaire = _tarif.Tarif_1J_B
                            Case FrequenceTarificationEnum.Trois_Jour
                                tarifUnitaire = _tarif.Tarif_3J_B
                            Case FrequenceTarificationEnum.Cinq_Jour
                                tarifUnitaire = _tarif.Tarif_5J_B
                            Case FrequenceTarificationEnum.Semaine
                                tarifUnitaire = _tarif.Tarif_Semaine_B
                            Case FrequenceTarificationEnum.Mois
                                tarifUnitaire = _tarif.Tarif_Mois_B
                            Case FrequenceTarificationEnum.Trimestre
                                tarifUnitaire = _tarif.Tarif_Trimestre_B
                            Case FrequenceTarificationEnum.Annee
                                tarifUnitaire = _tarif.Tarif_Annee_B
                            Case Else
                                tarifUnitaire = Nothing
                        End Select
                    Case TypeTarifEnum.TarifC
                        Select Case CboFrequenceTarification1.SelectedFrequenceTarification.id
                            Case FrequenceTarificationEnum.Demi_Heure
                                tarifUnitaire = _tarif.Tarif_DemiH_C
                            Case FrequenceTarificationEnum.Heure
                                tarifUnitaire = _tarif.Tarif_1H_C
                            Case FrequenceTarificationEnum.Demi_Journee
                                tarifUnitaire = _tarif.Tarif_DemiJ_C
                            Case FrequenceTarificationEnum.Jour
                                tarifUnitaire = _tarif.Tarif_1J_C
                            Case FrequenceTarificationEnum.Trois_Jour
                                tarifUnitaire = _tarif.Tarif_3J_C
                            Case FrequenceTarificationEnum.Cinq_Jour
                                tarifUnitaire = _tarif.Tarif_5J_C
                            Case FrequenceTarificationEnum.Semaine
                                tarifUnitaire = _tarif.Tarif_Semaine_C
                            Case FrequenceTarificationEnum.Mois
                                tarifUnitaire = _tarif.Tarif_Mois_C
                            Case FrequenceTarificationEnum.Trimestre
                                tarifUnitaire = _tarif.Tarif_Trimestre_C
                            Case FrequenceTarificationEnum.Annee
                                tarifUnitaire = _tarif.Tarif_Annee_C
                            Case Else
                                tarifUnitaire = Nothing
                        End Select
                End Select
            End If
        Else
            tarifUnitaire = Nothing
        End If
        Return tarifUnitaire
    End Function

    ''' <summary>
    ''' Fills the article grid and both tariff combos without an "Aucun" entry, then preselects the
    ''' first type and frequency so GetTarifBaseItem has a selection to map.
    ''' </summary>
    Public Sub PerformLoad()
        Me.CtrlCboArticleComptableWpf1.CboGridArticleComptable1.ShowElementAucun = False
        Me.CtrlCboArticleComptableWpf1.CboGridArticleComptable1.ShowArticleComptable()
        Me.CboTypeTarif1.ShowElementAucun = False
        Me.CboTypeTarif1.ShowTypeTarifs()
        Me.CboTypeTarif1.SelectFirst()
        Me.CboFrequenceTarification1.ShowElementAucun = False
        Me.CboFrequenceTarification1.ShowFrequenceTarifications()
        Me.CboFrequenceTarification1.SelectFirst()

    End Sub
    ''' <summary>
    ''' Computes unit price × quantity × (1 − discount/100). A price or quantity that is 0 or
    ''' invalid stays 0, which makes the total 0. The discount applies only when it is strictly
    ''' between 0 and 100; otherwise the factor stays 1. Example: price 10, quantity 3 and discount
    ''' 20 give 10 × 3 × 0,8 = 24.
    ''' </summary>
    Private Function CalculTotalLigne() As Decimal
        Dim resultMontant As Decimal = 0
        Dim montantLigneHt As Decimal = 0
        Dim qty As Decimal = 0
        Dim pourcentReduc As Decimal = 1
        Dim pcRemise As Decimal = 0


        ' Each getter reparses its box and may rewrite it with ',' in place of '.'.
        If GetMontantUnitaire() > 0 Then
            montantLigneHt = GetMontantUnitaire
        End If

        If GetQty() > 0 Then
            qty = GetQty()
        End If

        If GetPourcentageReduc() > 0 And GetPourcentageReduc() < 100 Then
            pourcentReduc = 1 - (GetPourcentageReduc() / 100)
        End If

        resultMontant = montantLigneHt * qty * pourcentReduc

        Return resultMontant

    End Function

    ''' <summary>
    ''' Shows an existing line and throws when CurrentFactLigne2018 is Nothing. It also reads
    ''' m_CurrentArticle, so an article must already be current.
    ''' </summary>
    Public Sub ShowFactLigne2018()
        If m_CurrentFactLigne2018 Is Nothing Then
            Throw New NullReferenceException("Aucune ligne de facturation assignée au control")
        End If


        'la facture existe on affiche l'article facture par defaut
        Me.CtrlCboArticleComptableWpf1.CboGridArticleComptable1.SelectArticleComptableById(m_CurrentFactLigne2018.IdArticleComptable)

        ' Restores the tariff type and frequency stored on the line.
        Me.CboTypeTarif1.SelectTypeTarifById(m_CurrentFactLigne2018.IdTarifBaseType)
        Me.CboFrequenceTarification1.SelectFrequenceTarificationById(m_CurrentFactLigne2018.IdTarifBaseFrequence)
        Me.txtNumLigne.Text = CStr(m_CurrentFactLigne2018.Id)
        Me.txtLibelle.Text = m_CurrentFactLigne2018.LibelleLigne
        Me.txtOrdreLigne.Text = m_CurrentFactLigne2018.OrdreLigneSurFacture.ToString
        ' Quantity, discount and price are filled before the total, so CalculTotalLigne reads the
        ' stored values. Each assignment also fires its own TextChanged recomputation.
        If m_AppContext.LimiteA2Decimal Then
            Me.txtQty.Text = Format(m_CurrentFactLigne2018.Quantite, "0.00")
            Me.txtPrixUnitaire.Text = Format(m_CurrentArticle.PrixParDefaut, "0.00")
            Me.txtPourcentReducClient.Text = Format(m_CurrentFactLigne2018.PourcentageReduction, "0.00")
            ' The box ends up showing the line's stored unit amount, because this assignment comes
            ' last.
            Me.txtPrixUnitaire.Text = m_CurrentFactLigne2018.MontantUnitaire.ToString("0.00")
            Me.txtTotalLigne.Text = Format(CalculTotalLigne, "0.00")
        Else
            Me.txtQty.Text = Format(m_CurrentFactLigne2018.Quantite, "0.0000")
            Me.txtPrixUnitaire.Text = Format(m_CurrentArticle.PrixParDefaut, "0.0000")
            Me.txtPourcentReducClient.Text = Format(m_CurrentFactLigne2018.PourcentageReduction, "0.0000")
            Me.txtPrixUnitaire.Text = m_CurrentFactLigne2018.MontantUnitaire.ToString("0.0000")
            Me.txtTotalLigne.Text = Format(CalculTotalLigne, "0.0000")
        End If
    End Sub

    ''' <summary>
    ''' Copies the edited values into CurrentFactLigne2018, creating a new line with Id 0 and order
    ''' 0 when none is set. The numbers come from the getters, so invalid text is stored as 0. Run
    ''' checkValues first so the order box holds a number for CInt.
    ''' </summary>
    Public Sub updateFactLigne2018()
        If (m_CurrentFactLigne2018 Is Nothing) Then
            m_CurrentFactLigne2018 = New FactLigne2018
            m_CurrentFactLigne2018.Id = 0
            m_CurrentFactLigne2018.OrdreLigneSurFacture = 0
        End If

        ' Article, Famille, Compte and Tva are dereferenced without checks. The lookups run in
        ' CheckArticleComptable are where this control fills the family chain.
        m_CurrentFactLigne2018.Article = m_CurrentArticle
        m_CurrentFactLigne2018.Article.Famille = m_CurrentArticle.Famille
        m_CurrentFactLigne2018.MontantUnitaire = GetMontantUnitaire()
        m_CurrentFactLigne2018.Quantite = GetQty()
        m_CurrentFactLigne2018.PourcentageReduction = GetPourcentageReduc()
        m_CurrentFactLigne2018.LibelleLigne = Me.txtLibelle.Text
        m_CurrentFactLigne2018.OrdreLigneSurFacture = CInt(Me.txtOrdreLigne.Text)
        m_CurrentFactLigne2018.IdArticleComptable = m_CurrentArticle.Id
        m_CurrentFactLigne2018.CodeComptable = m_CurrentArticle.Famille.Compte.CodeComptable
        m_CurrentFactLigne2018.SensOpderationComptable = m_CurrentArticle.Famille.SensOperationComptable
        m_CurrentFactLigne2018.TauxTva = m_CurrentArticle.Famille.Tva.Taux

        ' Tariff ids are copied only when a combo has a selection; otherwise the line keeps its
        ' earlier values.
        If CboTypeTarif1.SelectedTypeTarif IsNot Nothing Then
            m_CurrentFactLigne2018.IdTarifBaseType = CboTypeTarif1.SelectedTypeTarif.id
        End If

        If CboFrequenceTarification1.SelectedFrequenceTarification IsNot Nothing Then
            m_CurrentFactLigne2018.IdTarifBaseFrequence = CboFrequenceTarification1.SelectedFrequenceTarification.id
        End If

    End Sub

    ''' <summary>
    ''' Parses the unit price box after turning '.' into ',' and writing that back to the box.
    ''' Empty, non-numeric or regex-failing text gives 0, so a returned 0 means either zero or
    ''' invalid input.
    ''' </summary>
    Public Function GetMontantUnitaire() As Decimal
        Dim MontantUnitaire As Decimal
        If Me.txtPrixUnitaire.Text <> "" Then
            Me.txtPrixUnitaire.Text = Me.txtPrixUnitaire.Text.Replace(".", ",")
            If IsNumeric(Me.txtPrixUnitaire.Text) Then
                If CheckRegexDecimal(Me.txtPrixUnitaire.Text) Then
                    MontantUnitaire = CustomFonctionHelper.GetDecimalValue_FromString(Me.txtPrixUnitaire.Text)
                Else
                    MontantUnitaire = Nothing
                End If
            Else
                MontantUnitaire = Nothing
            End If
        Else
            MontantUnitaire = Nothing
        End If

        Return MontantUnitaire
    End Function

    ''' <summary>
    ''' Applies the same parsing rules as GetMontantUnitaire, to the quantity box.
    ''' </summary>
    Public Function GetQty() As Decimal
        Dim qty As Decimal
        If Me.txtQty.Text <> "" Then
            Me.txtQty.Text = Me.txtQty.Text.Replace(".", ",")
            If IsNumeric(Me.txtQty.Text) Then
                If CheckRegexDecimal(Me.txtQty.Text) Then
                    qty = CustomFonctionHelper.GetDecimalValue_FromString(Me.txtQty.Text)
                Else
                    qty = Nothing
                End If
            Else
                qty = Nothing
            End If
        Else
            qty = Nothing
        End If

        Return qty
    End Function

    ''' <summary>
    ''' Applies the same parsing rules as GetMontantUnitaire to the discount box; the value is a
    ''' percentage, for example "15" for 15%.
    ''' </summary>
    Public Function GetPourcentageReduc() As Decimal
        Dim PourcentageReduc As Decimal
        If Me.txtPourcentReducClient.Text <> "" Then
            Me.txtPourcentReducClient.Text = Me.txtPourcentReducClient.Text.Replace(".", ",")
            If IsNumeric(Me.txtPourcentReducClient.Text) Then
                If CheckRegexDecimal(Me.txtPourcentReducClient.Text) Then
                    PourcentageReduc = CustomFonctionHelper.GetDecimalValue_FromString(Me.txtPourcentReducClient.Text)
                Else
                    PourcentageReduc = Nothing
                End If
            Else
                PourcentageReduc = Nothing
            End If
        Else
            PourcentageReduc = Nothing
        End If

        Return PourcentageReduc
    End Function
    ''' <summary>
    ''' Reads back the displayed total under the same rules instead of recomputing it with
    ''' CalculTotalLigne.
    ''' </summary>
    Public Function GetTotalLigne() As Decimal
        Dim totalLigne As Decimal
        If Me.txtTotalLigne.Text <> "" Then
            Me.txtTotalLigne.Text = Me.txtTotalLigne.Text.Replace(".", ",")
            If IsNumeric(Me.txtTotalLigne.Text) Then
                If CheckRegexDecimal(Me.txtTotalLigne.Text) Then
                    totalLigne = CustomFonctionHelper.GetDecimalValue_FromString(Me.txtTotalLigne.Text)
                Else
                    totalLigne = Nothing
                End If
            Else
                totalLigne = Nothing
            End If
        Else
            totalLigne = Nothing
        End If

        Return totalLigne
    End Function
    ''' <summary>
    ''' Order matters: the family is found first from m_LstFamilleComptable, and the account, VAT
    ''' and journal lookups then work on m_CurrentArticle.Famille. m_CurrentArticle must be set
    ''' before this runs.
    ''' </summary>
    Private Sub GetFamilleAndCompteForCurrentArticle()

        m_Fact2018Helper.ChercheFamilleForArticle(m_CurrentArticle, m_LstFamilleComptable)
        m_Fact2018Helper.ChercheCompteForFamille(m_CurrentArticle.Famille, m_LstCompteComptable)
        m_Fact2018Helper.ChercheTvaForFamille(m_CurrentArticle.Famille, m_LstTauxTva)
        m_Fact2018Helper.ChercheJournalForFamille(m_CurrentArticle.Famille, m_LstJournalComptable)

    End Sub
#End Region
End Class
