' Wraps the article combo CboGridArticleComptable1 in a WPF control that a container form hosts
' through IContainable. A selection in the combo is stored in CurrentArticleCompatble and passed
' on as CodeArticleSelected with the article Id, while setting that property drives the combo the
' other way. ShowElementAucun reaches the combo only inside PerformLoad, so it must be set before
' that call. The new-article button opens CtrlArticleComptable in FrmContainer, inserts the result
' through the invoice service, reloads the combo and selects the new row.
Imports galrarix.soltetia.CoreStd

<System.ComponentModel.DefaultEvent("CodeArticleSelected")>
Partial Public Class CtrlCboArticleComptableWpf
    Implements IContainable

#Region "Events"

    Public Shared Event MyTest2 As EventHandler
    Public Event CodeArticleSelected As CodeArticleSelectedEventHandler

#End Region

    Private m_AppContext As galrarix.soltetia.CoreStd.ParametrageGeneral
    Public Property AppContext As galrarix.soltetia.CoreStd.ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As galrarix.soltetia.CoreStd.ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property

    Private myEvents As New ContainableEvents

    ''' <summary>
    ''' Field initializers run before the constructor body, so the resource set for the current UI
    ''' culture exists before InitializeComponent; GetResourceSet may create it and fall back to
    ''' parent cultures.
    ''' </summary>
    Private myAssembly As Reflection.Assembly = Me.GetType().Assembly
    Private myResourceManager As Resources.ResourceManager = New Resources.ResourceManager("galrarix.soltetia.UILibForm.Resources", myAssembly)
    Private rs As Resources.ResourceSet = myResourceManager.GetResourceSet(Globalization.CultureInfo.CurrentUICulture, True, True)

    Private m_svcFact2018 As galrarix.soltetia.ServiceStd.IServiceFacture2018

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Me.CboGridArticleComptable1.AppContext = m_AppContext
        m_svcFact2018 = galrarix.soltetia.ServiceStd.ServiceFactory.CreateServiceFacture2018
    End Sub


    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property
    ''' <summary>
    ''' Closing is never vetoed, and PerformOK accepts whenever checkValues does, which here is
    ''' always.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return Me.checkValues
    End Function

    ''' <summary>
    ''' A new ContainableProperties is built on each read, so changes a host makes to one copy do
    ''' not carry over to the next.
    ''' </summary>
    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            Dim e As ContainableProperties = New ContainableProperties
            e.Title = "Article ..."
            e.BackColor = Drawing.Color.Thistle
            e.NoAcceptBouton = True
            Return e
        End Get
    End Property
    Public Function checkValues() As Boolean
        Return True

    End Function

    ''' <summary>
    ''' With no selected article the event is ignored and CurrentArticleCompatble keeps its last
    ''' value. Otherwise the field is set directly, so the property setter's call back into the
    ''' combo is not made.
    ''' </summary>
    Private Sub CboGridArticleComptable1_CodeArticleSelected(sender As Object, e As EventArgs) Handles CboGridArticleComptable1.CodeArticleSelected
        If (Me.CboGridArticleComptable1.SelectedArticleComptable Is Nothing) Then Exit Sub
        m_CurrentArticleCompatble = CboGridArticleComptable1.SelectedArticleComptable
        RaiseEvent CodeArticleSelected(Me, New EventCodeArticleSelectedEventArgs(CboGridArticleComptable1.SelectedArticleComptable.Id))
    End Sub

    Private m_CurrentArticleCompatble As ArticleComptable
    Public Property CurrentArticleCompatble As ArticleComptable
        Get
            Return m_CurrentArticleCompatble
        End Get
        Set(value As ArticleComptable)
            ' Example: an article with Id 12 selects the combo entry with Id 12. Nothing or a
            ' negative Id is stored but leaves the combo's current selection unchanged.
            m_CurrentArticleCompatble = value
            If Not Me.m_CurrentArticleCompatble Is Nothing Then
                If Me.m_CurrentArticleCompatble.Id >= 0 Then
                    Me.CboGridArticleComptable1.SelectArticleComptableById(m_CurrentArticleCompatble.Id)
                End If
            End If

        End Set
    End Property

    ''' <summary>
    ''' Only PerformLoad reads this, so a change made after the combo has loaded has no effect until
    ''' PerformLoad runs again.
    ''' </summary>
    Private m_ShowElementAucun As Boolean = False
    Public Property ShowElementAucun As Boolean
        Get
            Return Me.m_ShowElementAucun
        End Get
        Set(value As Boolean)
            Me.m_ShowElementAucun = value
        End Set
    End Property

    Public Sub PerformLoad()
        Me.CboGridArticleComptable1.ShowElementAucun = Me.m_ShowElementAucun
        Me.CboGridArticleComptable1.PerformLoad()
        Me.CboGridArticleComptable1.ShowArticleComptable()
    End Sub

    ''' <summary>
    ''' Nothing is inserted unless the dialog returns OK, and updateArticleComptable runs before
    ''' CurrentArticleComptable is read.
    ''' </summary>
    Private Sub BtnNewArticle_Click(sender As Object, e As Windows.RoutedEventArgs) Handles BtnNewArticle.Click
        Dim tmpCtrlArticle As New CtrlArticleComptable
        tmpCtrlArticle.AppContext = Me.m_AppContext
        tmpCtrlArticle.PerformLoad()
        Dim frm As New FrmContainer(tmpCtrlArticle)
        If frm.ShowDialog() = DialogResult.OK Then
            tmpCtrlArticle.updateArticleComptable()
            Dim tmpArt As ArticleComptable = tmpCtrlArticle.CurrentArticleComptable
            ' The new Id is the one the insert gave the row. The combo is cleared and reloaded
            ' before the selection, so the new Id is in the list when SelectArticleComptableById
            ' runs.
            tmpArt.Id = m_svcFact2018.InsertArticleComptable(tmpArt)
            Me.CboGridArticleComptable1.ClearTextBoxCbo()
            Me.CboGridArticleComptable1.Clear()
            Me.CboGridArticleComptable1.ShowArticleComptable()
            Me.CboGridArticleComptable1.SelectArticleComptableById(tmpArt.Id)
        End If
    End Sub

    ''' <summary>
    ''' Only clears the combo's selection. The article list is not reloaded and
    ''' CurrentArticleCompatble keeps its value.
    ''' </summary>
    Private Sub BtnRefresh_Click(sender As Object, e As Windows.RoutedEventArgs) Handles BtnRefresh.Click
        Me.CboGridArticleComptable1.Unselect()
    End Sub

    ''' <summary>
    ''' Signature of CodeArticleSelected. The args carry the Id of the selected article.
    ''' </summary>
    Public Delegate Sub CodeArticleSelectedEventHandler(ByVal sender As Object, ByVal e As EventCodeArticleSelectedEventArgs)
End Class
