' Lets the user pick, from the accounting articles, the article used for each of three kinds of
' contract invoice line: rental, delivery and insurance. The constructor obtains the invoice
' service. Performload then fetches the article list once and binds it to three combos.
' ShowArticleComptableForContrat selects, in each combo, the article the list returns for that
' line kind. The three m_ArticleFor fields hold the current picks, which are updated both by the
' selection handlers and by UpdateArticleComptableForContrat, and the host drives the control
' through IContainable, where OK runs CheckValues.
Imports System.ComponentModel
Imports System.Text
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

Public Class CtrlArticleComptableContrat
    Implements IContainable, INotifyPropertyChanged

    ''' <summary>
    ''' Never reassigned, so CustomEvents hands the host the same instance for the control's whole
    ''' lifetime.
    ''' </summary>
    Private myEvents As New ContainableEvents()

    ''' <summary>
    ''' Created in the constructor and never replaced; Performload and
    ''' ShowArticleComptableForContrat both fetch the article list through it.
    ''' </summary>
    Private m_svcFact2018 As IServiceFacture2018

    ''' <summary>
    ''' OK succeeds only when CheckValues does; on failure CheckValues has already shown its message
    ''' box, so the caller needs no extra error display.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        If CheckValues() Then Return True Else Return False
    End Function

    ''' <summary>
    ''' Closing is not vetoed by this control.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            ' A new object is built on each read, so the title is whatever TitreFormulaire holds
            ' at read time; set the title before the host reads Properties. The close button is
            ' hidden.
            Dim oProps As New ContainableProperties
            oProps.AffichageBoutonFermer = False
            oProps.Title = m_TitreFormulaire

            Return oProps
        End Get
    End Property

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub NotifyPropertyChanged(_nomProperty As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(_nomProperty))
    End Sub

    Private m_TitreFormulaire As String
    Public Property TitreFormulaire As String
        Get
            Return m_TitreFormulaire
        End Get
        Set(value As String)
            m_TitreFormulaire = value
        End Set
    End Property

    Private m_AppContext As galrarix.soltetia.CoreStd.ParametrageGeneral
    Public Property AppContext As galrarix.soltetia.CoreStd.ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As galrarix.soltetia.CoreStd.ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property

    ''' <summary>
    ''' Performload overwrites this with a fresh list from the service, so a list assigned through
    ''' ArticlesComptables beforehand is discarded; ShowArticleComptableForContrat only fetches when
    ''' it is still Nothing.
    ''' </summary>
    Private m_ArticlesComptables As galrarix.soltetia.CoreStd.ArticleComptableList
    Public Property ArticlesComptables As ArticleComptableList
        Get
            Return m_ArticlesComptables
        End Get
        Set(value As ArticleComptableList)
            m_ArticlesComptables = value
        End Set
    End Property


    ''' <summary>
    ''' Current rental-line article; the selection handler may set it to Nothing or to an article
    ''' with Id 0, while UpdateArticleComptableForContrat only ever replaces it with an article
    ''' whose Id is above 0.
    ''' </summary>
    Private m_ArticleForLigneLocation As galrarix.soltetia.CoreStd.ArticleComptable
    Public Property ArticleForLigneLocation As ArticleComptable
        Get
            Return m_ArticleForLigneLocation
        End Get
        Set(value As ArticleComptable)
            m_ArticleForLigneLocation = value
        End Set
    End Property

    Private m_ArticleForLigneLivraison As galrarix.soltetia.CoreStd.ArticleComptable
    Public Property ArticleForLigneLivraison As ArticleComptable
        Get
            Return m_ArticleForLigneLivraison
        End Get
        Set(value As ArticleComptable)
            m_ArticleForLigneLivraison = value
        End Set
    End Property

    Private m_ArticleForLigneAssurance As galrarix.soltetia.CoreStd.ArticleComptable
    Public Property ArticleForLigneAssurance As ArticleComptable
        Get
            Return m_ArticleForLigneAssurance
        End Get
        Set(value As ArticleComptable)
            m_ArticleForLigneAssurance = value
        End Set
    End Property

    ''' <summary>
    ''' Used here only to clear the error border on a combo once its selection is accepted.
    ''' </summary>
    Private m_ErrorHelper As New ErrorHelperWPF()

    Public Property ErrorHelper As ErrorHelperWPF
        Get
            Return m_ErrorHelper
        End Get
        Set(value As ErrorHelperWPF)
            m_ErrorHelper = value
        End Set
    End Property

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        m_svcFact2018 = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceFacture2018()
    End Sub

    ''' <summary>
    ''' Call after AppContext is set, because each combo copies m_AppContext here. All three combos
    ''' share one list, get ShowElementAucun turned on and start on their first entry;
    ''' ShowArticleComptableForContrat can then move each selection to the configured article.
    ''' </summary>
    Public Sub Performload()
        m_ArticlesComptables = m_svcFact2018.GetArticleComptableList(True)
        CboArticlePourLoc.ShowElementAucun = True
        CboArticlePourLoc.AppContext = m_AppContext
        CboArticlePourLoc.LstAllArticlesComptables = m_ArticlesComptables
        CboArticlePourLoc.ShowArticleComptable()
        CboArticlePourLoc.SelectFirst()

        CboArticlePourLivr.ShowElementAucun = True
        CboArticlePourLivr.AppContext = m_AppContext
        CboArticlePourLivr.LstAllArticlesComptables = m_ArticlesComptables
        CboArticlePourLivr.ShowArticleComptable()
        CboArticlePourLivr.SelectFirst()

        CboArticlePourAssurance.ShowElementAucun = True
        CboArticlePourAssurance.AppContext = m_AppContext
        CboArticlePourAssurance.LstAllArticlesComptables = m_ArticlesComptables
        CboArticlePourAssurance.ShowArticleComptable()
        CboArticlePourAssurance.SelectFirst()
    End Sub

    Public Sub ShowArticleComptableForContrat()
        ' The lazy fetch lets this run without Performload, but the combos are only filled by
        ' Performload, so the selections below need it to have run first.
        If m_ArticlesComptables Is Nothing Then m_ArticlesComptables = m_svcFact2018.GetArticleComptableList(True)

        If m_ArticlesComptables IsNot Nothing Then
            m_ArticleForLigneLocation = m_ArticlesComptables.GetArticleForGenerateFactLignes_Location()
            m_ArticleForLigneLivraison = m_ArticlesComptables.GetArticleForGenerateFactLignes_Livraison()
            m_ArticleForLigneAssurance = m_ArticlesComptables.GetArticleForGenerateFactLignes_Assurance()

            ' An article that is Nothing or has Id 0 or below leaves its combo on the entry
            ' Performload selected.
            If m_ArticleForLigneLocation IsNot Nothing AndAlso m_ArticleForLigneLocation.Id > 0 Then CboArticlePourLoc.SelectArticleComptableById(m_ArticleForLigneLocation.Id)
            If m_ArticleForLigneLivraison IsNot Nothing AndAlso m_ArticleForLigneLivraison.Id > 0 Then CboArticlePourLivr.SelectArticleComptableById(m_ArticleForLigneLivraison.Id)
            If m_ArticleForLigneAssurance IsNot Nothing AndAlso m_ArticleForLigneAssurance.Id > 0 Then CboArticlePourAssurance.SelectArticleComptableById(m_ArticleForLigneAssurance.Id)
        End If
    End Sub

    ''' <summary>
    ''' Each field changes only when its combo holds an article with Id above 0; for example, a
    ''' combo left on an item with Id 0 keeps the previous field value instead of clearing it.
    ''' </summary>
    Public Sub UpdateArticleComptableForContrat()
        If CboArticlePourLoc.SelectedArticleComptable IsNot Nothing AndAlso CboArticlePourLoc.SelectedArticleComptable.Id > 0 Then
            m_ArticleForLigneLocation = CboArticlePourLoc.SelectedArticleComptable
        End If

        If CboArticlePourLivr.SelectedArticleComptable IsNot Nothing AndAlso CboArticlePourLivr.SelectedArticleComptable.Id > 0 Then
            m_ArticleForLigneLivraison = CboArticlePourLivr.SelectedArticleComptable
        End If

        If CboArticlePourAssurance.SelectedArticleComptable IsNot Nothing AndAlso CboArticlePourAssurance.SelectedArticleComptable.Id > 0 Then
            m_ArticleForLigneAssurance = CboArticlePourAssurance.SelectedArticleComptable
        End If
    End Sub

    Public Function CheckValues() As Boolean
        Dim st As New StringBuilder("Certains champs contiennent des erreurs :" & Environment.NewLine)
        Dim retour As Boolean = True
        ' And, unlike AndAlso, evaluates every check, so each one can still append its own message
        ' to st after an earlier one has failed.
        retour = retour And CheckArticleLigneLoc(st)
        retour = retour And CheckArticleLigneLivr(st)
        retour = retour And CheckArticleLigneAssurance(st)
        ' The header line and any appended messages appear together in one message box, and only
        ' when some check returned False.
        If Not retour Then System.Windows.Forms.MessageBox.Show(st.ToString())
        Return retour
    End Function

    Private Function CheckArticleLigneAssurance(_st As StringBuilder) As Boolean
        Return True
    End Function


    Private Function CheckArticleLigneLivr(_st As StringBuilder) As Boolean
        Return True
    End Function


    Private Function CheckArticleLigneLoc(_st As StringBuilder) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Unlike UpdateArticleComptableForContrat, this accepts Nothing and Id 0, so clearing the
    ''' combo or picking such an item replaces the field; a negative Id leaves both the field and
    ''' the error border unchanged.
    ''' </summary>
    Private Sub CboArticlePourAssurance_CodeArticleSelected(sender As Object, e As EventCodeArticleSelectedEventArgs)
        If CboArticlePourAssurance.SelectedArticleComptable Is Nothing OrElse CboArticlePourAssurance.SelectedArticleComptable.Id >= 0 Then
            m_ArticleForLigneAssurance = CboArticlePourAssurance.SelectedArticleComptable
            m_ErrorHelper.SetBorderRemoveErreur(CboArticlePourAssurance)
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the insurance handler, applied to the delivery combo and its field.
    ''' </summary>
    Private Sub CboArticlePourLivr_CodeArticleSelected(sender As Object, e As EventCodeArticleSelectedEventArgs)
        If CboArticlePourLivr.SelectedArticleComptable Is Nothing OrElse CboArticlePourLivr.SelectedArticleComptable.Id >= 0 Then
            m_ArticleForLigneLivraison = CboArticlePourLivr.SelectedArticleComptable
            m_ErrorHelper.SetBorderRemoveErreur(CboArticlePourLivr)
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the insurance handler, applied to the rental combo and its field.
    ''' </summary>
    Private Sub CboArticlePourLoc_CodeArticleSelected(sender As Object, e As EventCodeArticleSelectedEventArgs)
        If CboArticlePourLoc.SelectedArticleComptable Is Nothing OrElse CboArticlePourLoc.SelectedArticleComptable.Id >= 0 Then
            m_ArticleForLigneLocation = CboArticlePourLoc.SelectedArticleComptable
            m_ErrorHelper.SetBorderRemoveErreur(CboArticlePourLoc)
        End If
    End Sub
End Class
