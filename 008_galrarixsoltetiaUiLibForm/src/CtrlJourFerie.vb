' Edits one public holiday, a label plus a date, inside a host container that drives it through
' IContainable. The host can assign CurrentJourFerie and call ShowJourFerie to fill the fields, or
' leave it empty for a new entry. PerformOK only validates through checkValues, and
' updateJourFerie then copies the fields back into the held holiday. Validation marks are shown
' with ErrorProvider1 and cleared as soon as the user edits the related field.
Imports galrarix.soltetia.CoreStd

Public Class CtrlJourFerie
    Implements IContainable

    ' cet événement est "declenché" lorsque l'utilisateur clique sur
    ' les boutons Valider ou Fermer
    Private myEvents As New ContainableEvents

    ' ce contrôle est "statefull", c-à-d qu'il peut porte 
    ' un état, ici il s'agit d'un Jour Ferie
    ' si on a besoin de l'afficher ou de sauvegarder le Jour
    ' Ferie saisi par l'utilisateur 
    ' il faudra l'affecter avant de l'afficher dans une popup  
    Private m_CurrentJourFerie As JourFerie

    Public Property CurrentJourFerie As JourFerie
        Get
            Return Me.m_CurrentJourFerie
        End Get
        Set(value As JourFerie)
            Me.m_CurrentJourFerie = value
        End Set
    End Property

    'déclarer une variable pour le contexte 

    Private WithEvents m_AppContext As CoreStd.ParametrageGeneral

    Public Property AppContext As CoreStd.ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As CoreStd.ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
    End Sub

#Region " REALISATION INTERFACE CONTAINABLE "
    ''' <summary>
    ''' The result comes only from checkValues. It does not write the fields into CurrentJourFerie,
    ''' so updateJourFerie must still be called to keep the user's input.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK


        ' faire la validation avant

        If (Me.checkValues = True) Then
            Return True
        Else
            Return False
        End If


    End Function
    ''' <summary>
    ''' Closing is always allowed, with no check for unsaved edits.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function
    ''' <summary>
    ''' A new ContainableProperties is built on each read, so changes made to a returned instance
    ''' are not kept.
    ''' </summary>
    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Dim props As New ContainableProperties
            props.Title = "Gestion Jours Feriés "
            props.BackColor = Color.Transparent
            props.NoAcceptBouton = True
            Return props
        End Get


    End Property

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property
#End Region

#Region "Chargement du contrôle"


    ''' <summary>
    ''' ShowJourFerie repeats these picker settings, so a display change must be made in both
    ''' places.
    ''' </summary>
    Public Sub PerformLoad()

        DTP_JourFerier.CustomFormat = "dd/MM/yyyy"
        DTP_JourFerier.Format = DateTimePickerFormat.Custom
        DTP_JourFerier.ShowUpDown = False
        DTP_JourFerier.Width = 80

    End Sub

#End Region


#Region "Vérifications avant validation"


    ''' <summary>
    ''' And does not short-circuit, so both checks always run and both fields can get their error
    ''' mark in one pass. The result is True only when both pass, because Not (b = False) equals b.
    ''' </summary>
    Public Function checkValues() As Boolean
        Dim b As Boolean = True

        b = b And CheckLibelle()
        b = b And CheckDate()
        Return Not (b = False)

    End Function

    Public Function CheckLibelle() As Boolean

        Dim resultat As Boolean
        ' verifier le libelle
        If Not txtLibelle.Text = "" Then
            resultat = True
        Else
            Me.ErrorProvider1.SetError(txtLibelle, "Le libellé est obligatoire !")
            resultat = False
        End If
        Return resultat
    End Function

    Public Function CheckDate() As Boolean

        Dim resultat As Boolean
        ' Only the date part is compared with 1 January 2000, so 31/12/1999 fails and 01/01/2000
        ' passes.
        If DTP_JourFerier.Value.Date < New Date(2000, 1, 1) Then
            Me.ErrorProvider1.SetError(DTP_JourFerier, "Date non valide !")
            resultat = False
        Else
            Me.ErrorProvider1.SetError(DTP_JourFerier, System.String.Empty)
            resultat = True
        End If

        Return resultat

    End Function

#End Region

#Region "Effacer erreur après modification"

    ''' <summary>
    ''' Clearing on every edit keeps an old error from staying visible after the user corrects the
    ''' field.
    ''' </summary>
    Private Sub TxtLibelle_TextChanged(sender As Object, e As EventArgs) Handles txtLibelle.TextChanged
        Me.ErrorProvider1.SetError(Me.txtLibelle, System.String.Empty)
    End Sub

    Private Sub DTP_JourFerier_ValueChanged(sender As Object, e As EventArgs) Handles DTP_JourFerier.ValueChanged
        Me.ErrorProvider1.SetError(Me.DTP_JourFerier, System.String.Empty)
    End Sub

#End Region

    Private Sub CtrlControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtLibelle.Select()
    End Sub
    ''' <summary>
    ''' Throws when no holiday has been assigned. The Id is shown as text in txtId.
    ''' </summary>
    Public Sub ShowJourFerie()
        If (m_CurrentJourFerie Is Nothing) Then
            Throw New NullReferenceException("Aucun Jour Ferie assignée au control ")
        End If
        txtId.Text = CStr(m_CurrentJourFerie.Id)
        txtLibelle.Text = m_CurrentJourFerie.Libelle

        Me.DTP_JourFerier.CustomFormat = "dd/MM/yyyy"
        Me.DTP_JourFerier.Format = DateTimePickerFormat.Custom
        Me.DTP_JourFerier.Value = m_CurrentJourFerie.DateJourFerie
        Me.DTP_JourFerier.ShowUpDown = False
        Me.DTP_JourFerier.Width = 80
    End Sub

    ''' <summary>
    ''' When no holiday was assigned, a new one with Id 0 is created. The time part of the picker
    ''' value is dropped, and NumJourFerieDansAnnee is always set to 1.
    ''' </summary>
    Public Sub updateJourFerie()
        If (m_CurrentJourFerie Is Nothing) Then
            m_CurrentJourFerie = New JourFerie
            m_CurrentJourFerie.Id = 0
        End If
        m_CurrentJourFerie.Libelle = txtLibelle.Text
        m_CurrentJourFerie.DateJourFerie = DTP_JourFerier.Value.Date
        m_CurrentJourFerie.NumJourFerieDansAnnee = 1
    End Sub

End Class
