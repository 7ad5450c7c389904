' Edits a delivery pricing template by pairing its own id and label boxes with an embedded
' CtrlTarificationLivraison that edits the pricing fields. The host sets AppContext and calls
' PerformLoad. It then assigns CurrentModeleTarification and calls
' ShowModeleTarificationLivraison, which copies the template into a new Tarification for the child
' control. On OK, PerformOK validates both parts, and updateModeleTarification reads the child's
' Tarification back and copies it into the template. IContainable lets a host form query title and
' options and ask for validation.
Imports galrarix.soltetia.CoreStd

Public Class CtrlModeleTarificationLivraison
    Implements IContainable

    ''' <summary>
    ''' Déclare les évènéments qui seront déclenchés par le control
    ''' Dans notre cas, il n'y en a pas mais la propriété doit être retourner à la forme conteneur
    ''' Elle ne peut donc retourner Nothing
    ''' </summary>
    ''' <remarks></remarks>
    Dim myEvents As ContainableEvents = New ContainableEvents

    ''' <summary>
    ''' ShowModeleTarificationLivraison requires this to be set; updateModeleTarification creates
    ''' one when it is Nothing.
    ''' </summary>
    Dim m_CurrentModeleTarification As ModeleTarification
    Public Property CurrentModeleTarification() As ModeleTarification
        Get
            Return m_CurrentModeleTarification
        End Get
        Set(ByVal value As ModeleTarification)
            m_CurrentModeleTarification = value
        End Set
    End Property

    ''' <summary>
    ''' The pricing shared with the child control; it is replaced by a new object on show and by the
    ''' child's object on update.
    ''' </summary>
    Private m_CurrentTarification As Tarification
    Public Property CurrentTarification() As Tarification
        Get
            Return m_CurrentTarification
        End Get
        Set(ByVal value As Tarification)
            m_CurrentTarification = value
        End Set
    End Property


    Dim m_AppContext As ParametrageGeneral
    Public Property AppContext() As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal value As ParametrageGeneral)
            m_AppContext = value
            ' The context is forwarded to the child at once, so both controls work with the same
            ' instance.
            Me.CtrlTarificationLivraison1.AppContext = m_AppContext
        End Set
    End Property

    ''' <summary>
    ''' Only validates; the host must still call updateModeleTarification to copy values into the
    ''' template.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        If Me.checkValues() Then
            Return True
        End If
        Return False
    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        ' Closing is never blocked.
        Return True
    End Function


    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            ' A new object is built on every read, so changes a host makes to the returned object
            ' are not kept.
            Dim myProp As ContainableProperties = New ContainableProperties
            myProp.Title = "Gestion Modèle Tarification"
            myProp.BackColor = Color.Transparent
            myProp.NoAcceptBouton = True
            Return myProp
        End Get
    End Property

    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    Function checkValues() As Boolean
        Dim isOk As Boolean = True     ' Hypothèse 

        ' And, not AndAlso, runs both checks even when the first fails, so an empty label and
        ' invalid pricing are flagged together.
        isOk = isOk And CheckLibelle()
        isOk = isOk And Me.CtrlTarificationLivraison1.CheckValues()
        Return isOk
    End Function

    Function CheckLibelle() As Boolean
        ' Only an empty string is rejected; a label of spaces passes.
        If txtLibelle.Text <> "" Then
            Return True
        End If
        ErrorProvider1.SetError(Me.txtLibelle, "Le libellé est obligatoire")
        Return False
    End Function

    Private Sub txtLibelle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLibelle.TextChanged
        ' Clears the error as soon as the user types, so the message does not stay after a
        ' correction.
        ErrorProvider1.SetError(Me.txtLibelle, String.Empty)
    End Sub

    Sub PerformLoad()
        Me.CtrlTarificationLivraison1.AppContext = AppContext
        ' The child's id fields are hidden because the template's id is shown in txtId.
        Me.CtrlTarificationLivraison1.lblIdTarification.Visible = False
        Me.CtrlTarificationLivraison1.txtIdTarification.Visible = False
        ' Runs after the context is assigned so the child loads with it.
        Me.CtrlTarificationLivraison1.PerformLoad()
    End Sub

#Region "Afficher Modele"
    Sub ShowModeleTarificationLivraison()
        If m_CurrentModeleTarification Is Nothing Then
            Throw New NullReferenceException("Aucun Modele Tarification assignée au control de gestion")
        End If

        txtId.Text = CStr(m_CurrentModeleTarification.IdModele)
        txtLibelle.Text = m_CurrentModeleTarification.Libelle

        ' A fresh Tarification means edits in the child do not touch the template until
        ' updateModeleTarification copies them back; note MontantBaseHT maps to TarifBaseHT.
        m_CurrentTarification = New Tarification

        m_CurrentTarification.IdTarification = CurrentModeleTarification.IdTarification
        m_CurrentTarification.Distance = CurrentModeleTarification.Distance
        m_CurrentTarification.TarifBaseHT = CurrentModeleTarification.MontantBaseHT
        m_CurrentTarification.PourcentageReduction = CurrentModeleTarification.PourcentageReduction
        m_CurrentTarification.PrixKM = CurrentModeleTarification.PrixKM
        m_CurrentTarification.Remarque = CurrentModeleTarification.Remarque
        m_CurrentTarification.TauxTVA = CurrentModeleTarification.TauxTVA
        m_CurrentTarification.TotalCalculerParFormule = CurrentModeleTarification.TotalCalculerParFormule
        m_CurrentTarification.TotalFixeHT = CurrentModeleTarification.TotalFixeHT
        m_CurrentTarification.TypeTotal = CurrentModeleTarification.TypeTotal
        m_CurrentTarification.Forfait_Livr = CurrentModeleTarification.Forfait_Livr
        m_CurrentTarification.Formule = CurrentModeleTarification.Formule
        m_CurrentTarification.NbTrajetLivr = m_CurrentModeleTarification.NbTrajetLivr
        m_CurrentTarification.Remarque = CurrentModeleTarification.Remarque

        ' Showing the template sets its TauxAssurance to 0 in memory.
        m_CurrentModeleTarification.TauxAssurance = 0

        ' The child shows whatever CurrentTarification holds, so it must be assigned before
        ' ShowTarification.
        Me.CtrlTarificationLivraison1.CurrentTarification = m_CurrentTarification
        Me.CtrlTarificationLivraison1.ShowTarification()

    End Sub
#End Region

#Region "Ajouter et modifier Modele "

    Public Sub updateModeleTarification()

        ' With no template assigned, a new one is created, which supports adding as well as
        ' editing.
        If m_CurrentModeleTarification Is Nothing Then m_CurrentModeleTarification = New ModeleTarification

        'en cas engistrement sans Id modele
        If Me.txtId.Text <> "" Then
            ' CShort throws on non-numeric text such as "abc" and on values above 32767; an empty
            ' box gives 0.
            m_CurrentModeleTarification.IdModele = CShort(txtId.Text)
        Else
            m_CurrentModeleTarification.IdModele = 0
        End If

        m_CurrentModeleTarification.Libelle = txtLibelle.Text

        ' The child must first write its fields into its Tarification, otherwise stale values
        ' would be read back here.
        Me.CtrlTarificationLivraison1.updateTarification()
        Me.CurrentTarification = CtrlTarificationLivraison1.CurrentTarification


        m_CurrentModeleTarification.IdTarification = m_CurrentTarification.IdTarification

        ' Every template saved through this control is marked as a delivery source.
        m_CurrentModeleTarification.SourceModele = SourceModeleTarificationEnum.Livraison
        m_CurrentModeleTarification.MontantBaseHT = m_CurrentTarification.TarifBaseHT
        m_CurrentModeleTarification.PourcentageReduction = m_CurrentTarification.PourcentageReduction
        m_CurrentModeleTarification.Distance = m_CurrentTarification.Distance
        m_CurrentModeleTarification.PrixKM = m_CurrentTarification.PrixKM
        m_CurrentModeleTarification.TauxTVA = m_CurrentTarification.TauxTVA
        m_CurrentModeleTarification.TypeTotal = m_CurrentTarification.TypeTotal
        m_CurrentModeleTarification.TotalFixeHT = m_CurrentTarification.TotalFixeHT
        m_CurrentModeleTarification.TotalCalculerParFormule = m_CurrentTarification.TotalCalculerParFormule
        m_CurrentModeleTarification.Formule = m_CurrentTarification.Formule
        m_CurrentModeleTarification.Forfait_Livr = m_CurrentTarification.Forfait_Livr

        ' The insurance rate is not edited here and is always stored as 0.
        m_CurrentModeleTarification.TauxAssurance = 0
        m_CurrentModeleTarification.NbTrajetLivr = m_CurrentTarification.NbTrajetLivr
        m_CurrentModeleTarification.Remarque = m_CurrentTarification.Remarque

    End Sub

#End Region


    Public Sub DesactiveChampsId()
        ' Prevents editing the id; the caller decides when to call this.
        txtId.Enabled = False
    End Sub
End Class
