Imports galrarix.soltetia.CoreStd

''' <summary>
''' Edits one accessory in a FrmContainer; CtrlAccessoires saves it.
''' </summary>
Public Class CtrlAccessoire
    Implements IContainable

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub

#Region ":: interface IContainable"

    ''' <summary>
    ''' One instance is kept and returned by CustomEvents, so the hosting container always gets the
    ''' same events object.
    ''' </summary>
    Dim myEvents As ContainableEvents = New ContainableEvents

    ''' <summary>
    ''' Set this before ShowAccessoire, which throws without it; updateAccessoire creates an
    ''' accessory when it is Nothing.
    ''' </summary>
    Public Property CurrentAccessoire As Accessoire

    ''' <summary>
    ''' Only validates; updateAccessoire copies the fields into the accessory.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return Me.checkValues
    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            ' The implicit return variable is filled in place, so each read builds a new
            ' ContainableProperties.
            Properties = New ContainableProperties
            Properties.Title = "Gestion Accessoire "
            Properties.BackColor = Color.Transparent
            Properties.NoAcceptBouton = True
        End Get
    End Property

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return Me.myEvents
        End Get
    End Property

#End Region

    Public Function checkValues() As Boolean
        Return Me.CheckLibelle
    End Function

    Public Function CheckLibelle() As Boolean
        ' No trim is done, so a label made only of spaces passes this check.
        If Me.txtLibelle.Text <> "" Then
            Return True
        Else
            Me.ErrorProvider1.SetError(Me.txtLibelle, "Le libellé est obligatoire")
            Return False
        End If
    End Function

    Private Sub txtLibelle_TextChanged(sender As Object, e As EventArgs) Handles txtLibelle.TextChanged
        ' The error mark is cleared as soon as the label is edited, so it stays only until the
        ' next change.
        Me.ErrorProvider1.SetError(Me.txtLibelle, String.Empty)
    End Sub

    ''' <summary>
    ''' This does nothing, but CtrlAccessoires calls it before showing the dialog, so any setup
    ''' belongs here.
    ''' </summary>
    Public Sub PerformLoad()

    End Sub

    Public Sub ShowAccessoire()

        If CurrentAccessoire Is Nothing Then
            Throw New NullReferenceException("Aucun Accessoire assigné au control de gestion")
        End If

        ' The id is only displayed; updateAccessoire never writes it back, because the store
        ' assigns it.
        Me.txtId.Text = CurrentAccessoire.idAcccessoire
        Me.txtLibelle.Text = CurrentAccessoire.Libelle
        Me.txtReference.Text = CurrentAccessoire.Reference
        Me.txtRemarque.Text = CurrentAccessoire.Remarque
        Me.ChkFonctionnel.Checked = CurrentAccessoire.Fonctionnel

    End Sub

    ''' <summary>
    ''' This writes into the object in place; in CtrlAccessoires.Modifier that object is the grid's
    ''' bound item, so the grid row changes before the service is called.
    ''' </summary>
    Public Sub updateAccessoire()

        ' With no accessory assigned, a new one is created, so this also serves for a new entry.
        If CurrentAccessoire Is Nothing Then CurrentAccessoire = New Accessoire

        CurrentAccessoire.Libelle = Me.txtLibelle.Text
        CurrentAccessoire.Reference = Me.txtReference.Text
        CurrentAccessoire.Remarque = Me.txtRemarque.Text
        CurrentAccessoire.Fonctionnel = Me.ChkFonctionnel.Checked

    End Sub

End Class
