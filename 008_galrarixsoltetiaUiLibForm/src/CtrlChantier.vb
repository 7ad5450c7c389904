Imports galrarix.soltetia.CoreStd

''' <summary>
''' Edits one worksite in a FrmContainer; CtrlChantiers saves it.
''' </summary>
Public Class CtrlChantier
    Implements IContainable

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub

#Region ":: interface IContainable"

    ''' <summary>
    ''' One instance is kept and returned by CustomEvents, so the container always subscribes to the
    ''' same events object.
    ''' </summary>
    Dim myEvents As ContainableEvents = New ContainableEvents

    ''' <summary>
    ''' Set this before ShowChantier, which throws without it; updateChantier creates a worksite
    ''' when it is Nothing.
    ''' </summary>
    Public Property CurrentChantier As Chantier

    ''' <summary>
    ''' Only validates; updateChantier copies the fields into the worksite.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return Me.checkValues
    End Function

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Properties = New ContainableProperties
            Properties.Title = "Gestion Chantier "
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
        ' And rather than AndAlso, so both errors show in the same pass.
        Return Me.CheckCodeAffaire And Me.CheckLibelle
    End Function

    Public Function CheckCodeAffaire() As Boolean
        ' No trim is done, so a code made only of spaces passes.
        If Me.txtCodeAffaire.Text <> "" Then
            Return True
        Else
            Me.ErrorProvider1.SetError(Me.txtCodeAffaire, "Le code affaire est obligatoire")
            Return False
        End If
    End Function

    Public Function CheckLibelle() As Boolean
        If Me.txtLibelle.Text <> "" Then
            Return True
        Else
            Me.ErrorProvider1.SetError(Me.txtLibelle, "Le libellé est obligatoire")
            Return False
        End If
    End Function

    ''' <summary>
    ''' Each field's error mark is cleared on its own edit; the other field keeps its mark.
    ''' </summary>
    Private Sub txtCodeAffaire_TextChanged(sender As Object, e As EventArgs) Handles txtCodeAffaire.TextChanged
        Me.ErrorProvider1.SetError(Me.txtCodeAffaire, String.Empty)
    End Sub

    Private Sub txtLibelle_TextChanged(sender As Object, e As EventArgs) Handles txtLibelle.TextChanged
        Me.ErrorProvider1.SetError(Me.txtLibelle, String.Empty)
    End Sub

    ''' <summary>
    ''' The combos must be filled before ShowChantier, because ShowChantier selects the agency and
    ''' the client by id among these loaded items.
    ''' </summary>
    Public Sub PerformLoad()
        Me.CboAgence1.ShowAgence()
        ' For a new worksite the first agency and the first client become the defaults that
        ' updateChantier will save.
        Me.CboAgence1.SelectFirst()
        Me.CboClient1.ShowClients()
        Me.CboClient1.SelectFirst()
        ' A new worksite is active, as CreateChantierForAgence makes them.
        Me.ChkEstActif.Checked = True
    End Sub

    Public Sub ShowChantier()

        If CurrentChantier Is Nothing Then
            Throw New NullReferenceException("Aucun Chantier assigné au control de gestion")
        End If

        ' The id is only displayed; updateChantier never writes it back.
        Me.txtId.Text = CurrentChantier.IdChantier
        Me.txtCodeAffaire.Text = CurrentChantier.CodeAffaire
        Me.txtLibelle.Text = CurrentChantier.Libelle
        Me.CboAgence1.SelectAgenceById(CurrentChantier.IdAgence)
        Me.CboClient1.SelectClientById(CurrentChantier.IdClient)
        ' This replaces the EstActif = True that PerformLoad set, so an inactive worksite shows as
        ' inactive.
        Me.ChkEstActif.Checked = CurrentChantier.EstActif
        Me.ChkEstArchive.Checked = CurrentChantier.EstArchive
        Me.txtRemarque.Text = CurrentChantier.Remarque

    End Sub

    ''' <summary>
    ''' This writes into the object in place; in CtrlChantiers.Modifier that object is the grid's
    ''' bound item.
    ''' </summary>
    Public Sub updateChantier()

        ' With no worksite assigned, a new one is created, so this also serves for a new entry.
        If CurrentChantier Is Nothing Then CurrentChantier = New Chantier

        CurrentChantier.CodeAffaire = Me.txtCodeAffaire.Text
        CurrentChantier.Libelle = Me.txtLibelle.Text
        ' With no agency or client selected, the id keeps its previous value, or the new
        ' worksite's initial value.
        If Me.CboAgence1.SelectedAgence IsNot Nothing Then CurrentChantier.IdAgence = Me.CboAgence1.SelectedAgence.IdAgence
        If Me.CboClient1.SelectedClient IsNot Nothing Then CurrentChantier.IdClient = Me.CboClient1.SelectedClient.idClient
        CurrentChantier.EstActif = Me.ChkEstActif.Checked
        CurrentChantier.EstArchive = Me.ChkEstArchive.Checked
        CurrentChantier.Remarque = Me.txtRemarque.Text

    End Sub

End Class
