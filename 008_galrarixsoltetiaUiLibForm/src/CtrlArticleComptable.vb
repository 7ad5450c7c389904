' Edits one accounting article inside a host that works with it through IContainable. PerformLoad
' fills the two combos and sets the default price text, ShowArticleComptable copies
' CurrentArticleComptable into the fields, PerformOK runs checkValues, and updateArticleComptable
' writes the fields back, creating the article if none was set. Validation marks each bad field
' through ErrorProvider1, and the text-change and selection handlers clear that mark as soon as
' the field is touched. The service is used for code lookups, the article-number counter and
' resetting a linked item's default article, so validation itself can write to storage.
Imports System.Windows.Forms
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

Public Class CtrlArticleComptable
    Inherits UserControl
    Implements IContainable

    ''' <summary>
    ''' Created once, so CustomEvents hands the host the same instance on every call.
    ''' </summary>
    Dim myEvents As ContainableEvents = New ContainableEvents

    ''' <summary>
    ''' Created in the constructor from ServiceFactory and used for every lookup and write in the
    ''' validation checks.
    ''' </summary>
    Private m_svcFact2018 As IServiceFacture2018
    Private m_helperFact2018 As Facture2018Helper = New Facture2018Helper

    ''' <summary>
    ''' Nothing means a new article; an Id above zero marks an existing one, which the uniqueness
    ''' and default checks use to tell this article apart from others.
    ''' </summary>
    Private m_CurrentArticleComptable As galrarix.soltetia.CoreStd.ArticleComptable
    Private m_AppContext As ParametrageGeneral

    Public Property CurrentArticleComptable As galrarix.soltetia.CoreStd.ArticleComptable
        Get
            Return m_CurrentArticleComptable
        End Get
        Set(value As galrarix.soltetia.CoreStd.ArticleComptable)
            m_CurrentArticleComptable = value
        End Set
    End Property

    Public Property AppContext As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property


    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        Me.m_svcFact2018 = ServiceStd.ServiceFactory.CreateServiceFacture2018()
        Me.m_helperFact2018.AppContext = Me.m_AppContext
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
    End Sub

    ''' <summary>
    ''' The result is exactly that of checkValues, so OK succeeds only when every field check
    ''' passes.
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
    ''' A new ContainableProperties is built on every read, with no accept button shown.
    ''' </summary>
    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Dim myProp As ContainableProperties = New ContainableProperties()
            myProp.Title = "Article comptable "
            myProp.BackColor = System.Drawing.Color.Transparent
            myProp.NoAcceptBouton = True ' sans OK
            Return myProp
        End Get
    End Property

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return Me.myEvents
        End Get
    End Property

    ''' <summary>
    ''' Runs every field check and returns True only if all of them pass.
    ''' </summary>
    Public Function checkValues() As Boolean
        Dim bRet As Boolean = True
        ' The non-short-circuit And runs every check even after one fails, so all invalid fields
        ' get their error mark in one pass.
        bRet = bRet And CheckLibelle() And CheckFamilleComptable() And CheckCodeArticle() And CheckFamilleComptable() And CheckItemLier()

        bRet = bRet And CheckPrixDefaut()
        bRet = bRet And CheckQtyDefaut()
        ' AndAlso runs the default-article check only when every earlier check passed, so storage
        ' is not changed while the form still has errors.
        bRet = bRet AndAlso CheckIfAuMoins1AticleComptableParDefautExistePourItemLier()

        Return bRet

    End Function

#Region "Checks Form"

    Public Function CheckLibelle() As Boolean

        If Me.txtLibelle.Text <> "" Then

            Return True
        Else
            ' Le libellé est Obligatoire
            Me.ErrorProvider1.SetError(Me.txtLibelle, "Le libellé est obligatoire ")
            Return False
        End If
    End Function

    ''' <summary>
    ''' An entered code must be unique. With the box empty, a code is generated only when
    ''' chkGenererCodeArticle is checked; otherwise the code is required. Errors are always shown on
    ''' the checkbox, not on the text box.
    ''' </summary>
    Public Function CheckCodeArticle() As Boolean
        Dim bRet As Boolean = True
        If Me.txtCodeArticle.Text <> "" Then
            bRet = CheckUniciteCodeArticle(Me.txtCodeArticle.Text, True)
        Else
            ' Vérifier si la génération automatique est cochée 
            If Me.chkGenererCodeArticle.Checked Then
                ' Counter record 1 holds the last article number used. If it cannot be read, the
                ' check fails with the code left empty.
                Dim cmpt As CompteurFacture = Me.m_svcFact2018.GetCompteurFactureById(1)
                Dim bUniq As Boolean = False
                Dim sNewCode As String = ""
                If cmpt IsNot Nothing Then
                    ' donner un nouveau n°
                    Dim i As Integer = 0
                    ' Each attempt advances the counter and saves it before testing the code, so
                    ' rejected codes still consume numbers. Attempts run for i from 0 to 31, at
                    ' most 32 tries. For example, with CompteurArticle at 41 the first try is
                    ' "art-AA042"; tries 11 to 20 use the "art-01AA00" prefix and tries 21 and
                    ' later use "art-ZCXA10".
                    While Not bUniq
                        Dim nNewVal As Integer = cmpt.CompteurArticle + 1
                        cmpt.CompteurArticle = nNewVal
                        Me.m_svcFact2018.UpdateCompteurFacture(cmpt)
                        sNewCode = "art-AA0" & nNewVal
                        If i > 10 Then
                            sNewCode = "art-01AA00" & nNewVal
                        End If
                        If i > 20 Then
                            sNewCode = "art-ZCXA10" & nNewVal
                        End If
                        ' A failed try leaves "Le code article existe déjà" on the checkbox; a
                        ' later success clears it.
                        bUniq = CheckUniciteCodeArticle(sNewCode, False)

                        If i > 30 Then
                            Exit While
                        End If
                        i = i + 1
                    End While
                End If
                ' retour
                If bUniq Then
                    ' Setting the text also raises txtCodeArticle_TextChanged, which clears the
                    ' checkbox error too.
                    Me.txtCodeArticle.Text = sNewCode
                    Me.ErrorProvider1.SetError(Me.chkGenererCodeArticle, String.Empty)
                    bRet = True
                Else
                    Me.ErrorProvider1.SetError(Me.chkGenererCodeArticle, "Impossible d'attribuer un n° d'article automatiquement, merci de renseigner un code article manuellement ")
                    bRet = False
                End If
            Else
                Me.ErrorProvider1.SetError(Me.chkGenererCodeArticle, "Le n° d'article est obligatoire ")
                bRet = False
            End If
        End If
        Return bRet
    End Function

    ''' <summary>
    ''' Returns False when another stored article (Id above zero) already has this code. For a new
    ''' article (Nothing or Id not above zero) any match fails; for an existing one, a match fails
    ''' only if its Id differs from the current article's Id. An empty code passes.
    ''' </summary>
    Private Function CheckUniciteCodeArticle(ByVal _codearticel As String, ByVal _afficherErrorProvider As Boolean) As Boolean
        Dim bRet As Boolean = True
        If _codearticel <> "" Then
            Dim existingArt As ArticleComptable = Me.m_svcFact2018.GetArticleComptableByCodeArticle(_codearticel)
            If existingArt IsNot Nothing AndAlso existingArt.Id > 0 Then
                ' Un article avec le même code article existe, warning message

                If Me.CurrentArticleComptable Is Nothing OrElse Not Me.CurrentArticleComptable.Id > 0 Then
                    Me.ErrorProvider1.SetError(Me.chkGenererCodeArticle, "Le code article existe déjà")
                    bRet = False
                Else
                    ' éditer un existant 
                    If Me.CurrentArticleComptable IsNot Nothing AndAlso Me.CurrentArticleComptable.Id > 0 AndAlso Me.CurrentArticleComptable.Id <> existingArt.Id Then
                        Me.ErrorProvider1.SetError(Me.chkGenererCodeArticle, "Le code article existe déjà")
                        bRet = False
                    End If
                End If
            End If

        End If
        Return bRet
    End Function

    ''' <summary>
    ''' Applies only when a linked item with IdItem above zero is selected, and always returns True.
    ''' It keeps one default article per linked item by reading the stored defaults for that item
    ''' and setting chkEstDefaut. Some branches reset that item's stored defaults through the
    ''' service at once, before this article is saved.
    ''' </summary>
    Private Function CheckIfAuMoins1AticleComptableParDefautExistePourItemLier()

        If Me.CboItemLier1.SelectedItem IsNot Nothing AndAlso Me.CboItemLier1.SelectedItem.IdItem > 0 Then

            Dim filtre As New ArticleComptableFiltre()
            filtre.IdItemLier = Me.CboItemLier1.SelectedItem.IdItem
            filtre.EstDefaut = True
            Dim list As ArticleComptableList = Me.m_svcFact2018.GetArticleComptableByFiltre(filtre)
            ' With no stored default for the item, this article is forced to become the default.
            If list IsNot Nothing AndAlso list.Count > 0 Then
                ' 1 ou plusieurs articles par defaut pour cet item 
                If list.Count = 1 Then
                    ' The single default belongs to another article: an unchecked box leaves it
                    ' alone, while a checked box resets the item's defaults so this article can
                    ' take over.
                    If Me.CurrentArticleComptable Is Nothing OrElse Not list(0).Id = Me.CurrentArticleComptable.Id Then
                        ' S'il ne s'agit pas de cet article 
                        If Me.chkEstDefaut.Checked = False Then
                            ' tout est bon, sauf si la personne essaye de forcer l'action 
                        Else
                            Me.m_svcFact2018.ResetArticleParDefautForFactAutoItemLier(Me.CboItemLier1.SelectedItem.IdItem)
                            Me.chkEstDefaut.Checked = True
                        End If
                    Else
                        ' The single default is this article, so its default flag is kept.
                        Me.chkEstDefaut.Checked = True
                    End If
                End If
                ' More than one default exists, so all of them are reset and this article becomes
                ' the only one marked.
                If list.Count > 1 Then
                    ' plusieurs articles par defaut 
                    Me.m_svcFact2018.ResetArticleParDefautForFactAutoItemLier(Me.CboItemLier1.SelectedItem.IdItem)
                    Me.chkEstDefaut.Checked = True
                End If
            Else
                Me.chkEstDefaut.Checked = True
            End If
            Me.ErrorProvider1.SetError(Me.CboItemLier1, String.Empty)
        End If
        Return True
    End Function


    Public Function CheckFamilleComptable() As Boolean
        If Me.CboFamilleComptable1.SelectedFamilleComptable IsNot Nothing Then
            Me.ErrorProvider1.SetError(Me.CboFamilleComptable1, String.Empty)
            Return True
        Else
            Me.ErrorProvider1.SetError(Me.CboFamilleComptable1, "La famille comptable est obligatoire ")
            Return False
        End If
    End Function

    Public Function CheckItemLier() As Boolean
        If Me.CboItemLier1.SelectedItem IsNot Nothing Then
            Me.ErrorProvider1.SetError(Me.CboItemLier1, String.Empty)
            Return True
        Else
            Me.ErrorProvider1.SetError(Me.CboItemLier1, "L'élément locatif lié est obligatoire, sélectionner aucun si pas d'élément locatif lié")
            Return False
        End If
    End Function


    ''' <summary>
    ''' A period is turned into a comma before matching, so "12.50" becomes "12,50" and passes;
    ''' "1.2.3" becomes "1,2,3" and fails.
    ''' </summary>
    Public Function CheckPrixDefaut() As Boolean
        If Me.txtPrixDefaut.Text <> "" Then
            Me.txtPrixDefaut.Text = Me.txtPrixDefaut.Text.Replace(".", ",")
            If Me.CheckRegexDecimal(Me.txtPrixDefaut.Text) Then
                Me.ErrorProvider1.SetError(Me.txtPrixDefaut, String.Empty)
                Return True
            Else
                Me.ErrorProvider1.SetError(Me.txtPrixDefaut, "Le format saisi est incorrect")
                Return False
            End If
        Else
            Me.ErrorProvider1.SetError(Me.txtPrixDefaut, "Le prix est obligatoire")
            Return False
        End If
    End Function

    Public Function CheckQtyDefaut() As Boolean
        If Me.TxtQtyDefaut.Text <> "" Then
            Me.TxtQtyDefaut.Text = Me.TxtQtyDefaut.Text.Replace(".", ",")
            If Me.CheckRegexDecimal(Me.TxtQtyDefaut.Text) Then
                Me.ErrorProvider1.SetError(Me.TxtQtyDefaut, String.Empty)
                Return True
            Else
                Me.ErrorProvider1.SetError(Me.TxtQtyDefaut, "Le format saisi est incorrect")
                Return False
            End If
        Else
            Me.ErrorProvider1.SetError(Me.TxtQtyDefaut, "La quantité est obligatoire")
            Return False
        End If
    End Function

    ''' <summary>
    ''' Accepts digits with an optional comma followed by at least one digit: "12" and "12,5" match,
    ''' while "-1", ",5", "12," and "1,2,3" do not.
    ''' </summary>
    Private Function CheckRegexDecimal(ByVal _str As String) As Boolean
        Dim RegexDec As System.Text.RegularExpressions.Regex = New System.Text.RegularExpressions.Regex("^[0-9]\d*(\,\d+)?$")
        Return RegexDec.IsMatch(_str)
    End Function


#End Region

    Private Sub chkGenererCodeArticle_CheckedChanged(sender As Object, e As EventArgs) Handles chkGenererCodeArticle.CheckedChanged
        ' Clearing the box sends CheckCodeArticle down the generation branch.
        If Me.chkGenererCodeArticle.Checked Then
            Me.txtCodeArticle.Enabled = False
            Me.txtCodeArticle.Text = ""

        Else
            Me.txtCodeArticle.Enabled = True
            ' Unchecking restores the stored code of the current article, if one is set.
            If Me.CurrentArticleComptable IsNot Nothing Then
                Me.txtCodeArticle.Text = Me.CurrentArticleComptable.CodeArticle
            End If
        End If
    End Sub

    Private Sub CboItemLier1_ItemSelected(sender As Object, e As EventArgs) Handles CboItemLier1.ItemSelected
        Me.ErrorProvider1.SetError(Me.CboItemLier1, String.Empty)
        ' With a linked item, the price is fixed at "0.0000" and cannot be edited, and only then
        ' can the article be marked as default.
        If Me.CboItemLier1.SelectedItem IsNot Nothing AndAlso Me.CboItemLier1.SelectedItem.IdItem > 0 Then
            Me.txtPrixDefaut.Text = "0.0000"
            Me.txtPrixDefaut.Enabled = False
            Me.chkEstDefaut.Enabled = True
        Else
            Me.txtPrixDefaut.Enabled = True
            ' Without a linked item the default flag is cleared and locked, so
            ' updateArticleComptable saves EstDefaut as False.
            Me.chkEstDefaut.Checked = False
            Me.chkEstDefaut.Enabled = False
        End If
    End Sub

    Private Sub CboFamilleComptable1_FamilleComptableSelected(sender As Object, e As EventArgs) Handles CboFamilleComptable1.FamilleComptableSelected
        Me.ErrorProvider1.SetError(Me.CboFamilleComptable1, String.Empty)
    End Sub

    Private Sub txtLibelle_TextChanged(sender As Object, e As EventArgs) Handles txtLibelle.TextChanged
        Me.ErrorProvider1.SetError(Me.txtLibelle, String.Empty)
    End Sub

    Private Sub txtCodeArticle_TextChanged(sender As Object, e As EventArgs) Handles txtCodeArticle.TextChanged
        Me.ErrorProvider1.SetError(Me.chkGenererCodeArticle, String.Empty)

    End Sub

    Private Sub txtPrixDefaut_TextChanged(sender As Object, e As EventArgs) Handles txtPrixDefaut.TextChanged
        Me.ErrorProvider1.SetError(Me.txtPrixDefaut, String.Empty)
    End Sub

    Private Sub TxtQtyDefaut_TextChanged(sender As Object, e As EventArgs) Handles TxtQtyDefaut.TextChanged
        Me.ErrorProvider1.SetError(Me.TxtQtyDefaut, String.Empty)
    End Sub

#Region "Interface Publique"
    ''' <summary>
    ''' The item combo includes the "aucun" entry and the family combo does not; each combo then
    ''' selects its first entry. The price text uses two decimals only when AppContext is set and
    ''' LimiteA2Decimal is True, otherwise four.
    ''' </summary>
    Sub PerformLoad()
        Me.CboItemLier1.ShowElementAucun = True
        Me.CboItemLier1.ShowItems()
        Me.CboItemLier1.SelectFirst()

        Me.CboFamilleComptable1.ShowElementAucun = False
        Me.CboFamilleComptable1.ShowFamilleComptables()
        Me.CboFamilleComptable1.SelectFirst()

        If Me.m_AppContext IsNot Nothing AndAlso Me.m_AppContext.LimiteA2Decimal Then
            Me.txtPrixDefaut.Text = "0.00"
        Else
            Me.txtPrixDefaut.Text = "0.0000"
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The Id box is disabled and focus goes to the label field.
    ''' </summary>
    Private Sub CtrlControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.DesactiveChampsId()
        Me.txtLibelle.Select()

    End Sub

    ''' <summary>
    ''' Throws when CurrentArticleComptable is Nothing. The item and family combos are selected only
    ''' for ids of zero or more; a negative id leaves them as they are.
    ''' </summary>
    Public Sub ShowArticleComptable()
        If Me.CurrentArticleComptable Is Nothing Then Throw New NullReferenceException("Aucune article comptable assignée au control")
        Me.txtId.Text = Me.CurrentArticleComptable.Id
        Me.txtLibelle.Text = Me.CurrentArticleComptable.Libelle
        Me.TxtDescription.Text = Me.CurrentArticleComptable.Description
        Me.txtCodeArticle.Text = Me.CurrentArticleComptable.CodeArticle
        If Me.CurrentArticleComptable.IdItemLier >= 0 Then
            Me.CboItemLier1.SelectItemById(Me.CurrentArticleComptable.IdItemLier)
        End If

        If Me.CurrentArticleComptable.IdFamille >= 0 Then
            Me.CboFamilleComptable1.SelectFamilleComptableById(Me.CurrentArticleComptable.IdFamille)
        End If

        Me.chkEstDefaut.Checked = Me.CurrentArticleComptable.EstDefaut
        ' Price and quantity are shown with two or four decimals in the current culture's format.
        If Me.m_AppContext.LimiteA2Decimal Then
            Me.txtPrixDefaut.Text = Me.CurrentArticleComptable.PrixParDefaut.ToString("0.00")
            Me.TxtQtyDefaut.Text = Me.CurrentArticleComptable.QtyParDefaut.ToString("0.00")
        Else
            Me.txtPrixDefaut.Text = Me.CurrentArticleComptable.PrixParDefaut.ToString("0.0000")
            Me.TxtQtyDefaut.Text = Me.CurrentArticleComptable.QtyParDefaut.ToString("0.0000")
        End If

        Me.ChkMasqueArticle.Checked = Me.CurrentArticleComptable.EstMasquer


    End Sub

    ''' <summary>
    ''' Creates a new article with Id 0 when none is set, then copies every field onto
    ''' CurrentArticleComptable.
    ''' </summary>
    Public Sub updateArticleComptable()
        If Me.CurrentArticleComptable Is Nothing Then
            Me.CurrentArticleComptable = New CoreStd.ArticleComptable
            Me.CurrentArticleComptable.Id = 0
        End If
        Me.CurrentArticleComptable.Libelle = Me.txtLibelle.Text
        Me.CurrentArticleComptable.Description = Me.TxtDescription.Text
        Me.CurrentArticleComptable.CodeArticle = Me.txtCodeArticle.Text
        ' No item, or an item with IdItem of zero or less, is stored as IdItemLier 0.
        If Me.CboItemLier1.SelectedItem IsNot Nothing AndAlso Me.CboItemLier1.SelectedItem.IdItem > 0 Then
            Me.CurrentArticleComptable.IdItemLier = Me.CboItemLier1.SelectedItem.IdItem
        Else
            Me.CurrentArticleComptable.IdItemLier = 0
        End If

        ' With no family selected, IdFamille keeps its previous value.
        If Me.CboFamilleComptable1.SelectedFamilleComptable IsNot Nothing Then
            Me.CurrentArticleComptable.IdFamille = Me.CboFamilleComptable1.SelectedFamilleComptable.Id
        End If

        Me.CurrentArticleComptable.EstDefaut = Me.chkEstDefaut.Checked
        ' The comma in the text is read as the decimal separator whatever the current culture. Run
        ' checkValues first so the box holds digits with at most one comma.
        Me.CurrentArticleComptable.PrixParDefaut = CustomFonctionHelper.GetDecimalValue_FromString(Me.txtPrixDefaut.Text)
        Me.CurrentArticleComptable.QtyParDefaut = CustomFonctionHelper.GetDecimalValue_FromString(Me.TxtQtyDefaut.Text)
        Me.CurrentArticleComptable.EstMasquer = Me.ChkMasqueArticle.Checked
    End Sub

    ''' <summary>
    ''' The Id is shown for reference only and is never edited in the form.
    ''' </summary>
    Public Sub DesactiveChampsId()

        Me.txtId.Enabled = False
    End Sub

End Class
