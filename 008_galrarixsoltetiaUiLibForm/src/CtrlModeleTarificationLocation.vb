' Edits a rental pricing template by splitting it between a label text box, an id text box and the
' nested CtrlTarificationLocation1, which edits the pricing fields. ShowModeleTarificationLocation
' copies the template into a fresh Tarification and hands it to the nested control.
' updateModeleTarification reverses that path: the nested control writes its fields back, and the
' result is copied onto the template. The expected order is to set AppContext, call PerformLoad,
' assign CurrentModeleTarification, then call ShowModeleTarificationLocation. PerformOK validates,
' and updateModeleTarification then collects the edited values.
Imports galrarix.soltetia.CoreStd
''' <summary>
''' Panel contenant le control ModeleTarification et object Tarification
''' </summary>
Public Class CtrlModeleTarificationLocation
    Implements IContainable

    Private myEvents As New ContainableEvents()

    Private m_CurrentModeleTarification As ModeleTarification
    Public Property CurrentModeleTarification() As ModeleTarification
        Get
            Return m_CurrentModeleTarification
        End Get
        Set(ByVal value As ModeleTarification)
            m_CurrentModeleTarification = value
        End Set
    End Property

    Private m_CurrentTarification As Tarification
    Public Property CurrentTarification() As Tarification
        Get
            Return m_CurrentTarification
        End Get
        Set(ByVal value As Tarification)
            m_CurrentTarification = value
        End Set
    End Property

    Private m_AppContext As ParametrageGeneral
    Public Property AppContext() As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal value As ParametrageGeneral)
            m_AppContext = value
            ' Keeps the nested control's context in step whenever the context is replaced.
            CtrlTarificationLocation1.AppContext = m_AppContext
        End Set
    End Property


    ''' <summary>
    ''' Returns exactly what checkValues returns, so a failed check keeps the container from
    ''' accepting.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Dim valeur As Boolean = Me.checkValues()
        If valeur = True Then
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
    ''' Propriétés du ctrl
    ''' </summary>
    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            ' A new settings object is built on each read, so changing the returned instance has
            ' no lasting effect.
            Dim prop As New ContainableProperties()
            prop.Title = "Gestion Modèle Tarification"
            prop.BackColor = Color.Transparent
            prop.NoAcceptBouton = True
            Return prop
        End Get
    End Property

    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return Me.myEvents
        End Get
    End Property

    Public Function checkValues() As Boolean
        Dim CtrlOK As Boolean = True
        ' VB's And does not short-circuit, so both the label check and the nested control's checks
        ' always run. Each one can therefore flag its own error in the same pass.
        CtrlOK = CtrlOK And Me.CheckLibelle() And CtrlTarificationLocation1.CheckValues()
        Return CtrlOK
    End Function

    Public Function CheckLibelle() As Boolean
        Dim CtrlOK As Boolean = False
        ' Only an exactly empty string fails. A label made only of spaces passes.
        If txtLibelle.Text <> "" Then
            CtrlOK = True
        Else
            ErrorProvider1.SetError(txtLibelle, "Le libellé est obligatoire")
            CtrlOK = False
        End If

        Return CtrlOK
    End Function

    Private Sub txtLibelle_TextChanged(sender As Object, e As EventArgs) Handles txtLibelle.TextChanged
        ' Any edit clears the error flag that CheckLibelle set, even if the text becomes empty
        ' again.
        ErrorProvider1.SetError(txtLibelle, String.Empty)
    End Sub

    Public Sub PerformLoad()
        ' Pushes the context again before loading, so a context set before the nested control
        ' existed is still passed on.
        CtrlTarificationLocation1.AppContext = AppContext
        CtrlTarificationLocation1.PerformLoad()
    End Sub

    Sub ShowModeleTarificationLocation()

        If m_CurrentModeleTarification Is Nothing Then
            ' Raised by hand here because the template is required. Unlike
            ' updateModeleTarification, this method does not create a default template.
            Throw New NullReferenceException("Aucun Modele Tarification assigné au control de gestion")
        End If

        txtId.Text = CStr(m_CurrentModeleTarification.IdModele)
        txtLibelle.Text = m_CurrentModeleTarification.Libelle

        ' A new Tarification is built on every call, so earlier edits held by the nested control
        ' are replaced.
        m_CurrentTarification = New Tarification
        m_CurrentTarification.IdTarification = CurrentModeleTarification.IdTarification

        m_CurrentTarification.TypeTarifBase = CurrentModeleTarification.SourceTarifBase
        m_CurrentTarification.TarifBaseHT = CurrentModeleTarification.MontantBaseHT
        m_CurrentTarification.FrequenceTarifBase = CurrentModeleTarification.FrequenceTarifBase
        ' The template's NumTarifItem is carried in the pricing's NumTarifABC field, and
        ' updateModeleTarification maps it back the same way.
        m_CurrentTarification.NumTarifABC = CurrentModeleTarification.NumTarifItem

        ' Distance and per-km price are always zero for a template, both here and in
        ' updateModeleTarification.
        m_CurrentTarification.Distance = 0D

        m_CurrentTarification.PrixKM = 0D
        m_CurrentTarification.TauxTVA = CurrentModeleTarification.TauxTVA
        m_CurrentTarification.PourcentageReduction = CurrentModeleTarification.PourcentageReduction

        m_CurrentTarification.TauxAssurance = CurrentModeleTarification.TauxAssurance

        m_CurrentTarification.TypeTotal = CurrentModeleTarification.TypeTotal
        m_CurrentTarification.TotalFixeHT = CurrentModeleTarification.TotalFixeHT
        m_CurrentTarification.Formule = CurrentModeleTarification.Formule
        m_CurrentTarification.TotalCalculerParFormule = CurrentModeleTarification.TotalCalculerParFormule

        m_CurrentTarification.Remarque = CurrentModeleTarification.Remarque

        CtrlTarificationLocation1.CurrentTarification = m_CurrentTarification
        CtrlTarificationLocation1.ShowTarification()

    End Sub


    Public Sub updateModeleTarification()
        If m_CurrentModeleTarification Is Nothing Then
            m_CurrentModeleTarification = New ModeleTarification()
        End If

        If txtId.Text <> "" Then
            ' CShort throws on text that is not a number or that is outside the Short range. For
            ' example, "12" gives 12, while "abc" throws.
            m_CurrentModeleTarification.IdModele = CShort(txtId.Text)
        Else
            ' An empty id box stores 0.
            m_CurrentModeleTarification.IdModele = 0
        End If

        m_CurrentModeleTarification.Libelle = txtLibelle.Text

        ' This call must come before the read below, so that the values taken are the ones the
        ' nested control has just written.
        CtrlTarificationLocation1.updateTarification()
        CurrentTarification = CtrlTarificationLocation1.CurrentTarification

        ' The property setter on the previous line stores into the same field read here.
        m_CurrentModeleTarification.IdTarification = m_CurrentTarification.IdTarification

        ' The source is always set to Location, whatever value the template held before.
        m_CurrentModeleTarification.SourceModele = SourceModeleTarificationEnum.Location
        m_CurrentModeleTarification.MontantBaseHT = m_CurrentTarification.TarifBaseHT
        m_CurrentModeleTarification.SourceTarifBase = m_CurrentTarification.TypeTarifBase

        m_CurrentModeleTarification.PourcentageReduction = m_CurrentTarification.PourcentageReduction
        m_CurrentModeleTarification.FrequenceTarifBase = m_CurrentTarification.FrequenceTarifBase

        m_CurrentModeleTarification.NumTarifItem = m_CurrentTarification.NumTarifABC

        m_CurrentModeleTarification.TauxTVA = m_CurrentTarification.TauxTVA
        m_CurrentModeleTarification.TypeTotal = m_CurrentTarification.TypeTotal
        m_CurrentModeleTarification.TotalFixeHT = m_CurrentTarification.TotalFixeHT

        m_CurrentModeleTarification.Distance = 0D
        m_CurrentModeleTarification.PrixKM = 0D

        m_CurrentModeleTarification.TauxAssurance = m_CurrentTarification.TauxAssurance
        m_CurrentModeleTarification.TypeTotal = m_CurrentTarification.TypeTotal
        m_CurrentModeleTarification.Formule = m_CurrentTarification.Formule
        m_CurrentModeleTarification.TotalCalculerParFormule = m_CurrentTarification.TotalCalculerParFormule

        m_CurrentModeleTarification.Remarque = m_CurrentTarification.Remarque

    End Sub

    Public Sub DesactiveChampsId()
        ' Makes the id read-only. updateModeleTarification still reads it from the box.
        txtId.Enabled = False
    End Sub
End Class
