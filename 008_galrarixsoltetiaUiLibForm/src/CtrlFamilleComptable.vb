' Edits one accounting family (FamilleComptable) in a container that drives the control through
' IContainable. PerformLoad fills the five combos and selects their first entry,
' ShowFamilleComptable copies the current family into the fields, and updateFamilleComptable
' copies the fields back into that same object. PerformOK only validates; it saves nothing. A
' failed check puts a message on the field through ErrorProvider1, and each field's change or
' selection handler clears that message again.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports galrarix.soltetia.CoreStd
''' <summary>
''' Description : Composant de gestion d'une famille comptable
''' </summary>
''' <remarks></remarks>
Public Class CtrlFamilleComptable
    Inherits UserControl
    Implements IContainable

    ''' <summary>
    ''' The same instance is handed out by CustomEvents on every read, so handlers that the
    ''' container attaches stay attached.
    ''' </summary>
    Private myEvents As New ContainableEvents

    ''' <summary>
    ''' Shared state: ShowFamilleComptable reads it, updateFamilleComptable writes into it or
    ''' creates it when it is Nothing.
    ''' </summary>
    Private m_CurrentFamilleComptable As FamilleComptable

    Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

    ''' <summary>
    ''' Permet de définir la famille à gérer 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CurrentFamilleComptable() As FamilleComptable
        Get
            Return m_CurrentFamilleComptable
        End Get
        Set(ByVal value As FamilleComptable)
            ' Only stores the reference; the fields change only when ShowFamilleComptable is
            ' called afterwards.
            m_CurrentFamilleComptable = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the result of checkValues unchanged, so the container gets False while any required
    ''' field is missing.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        '-- verification avant enregistrement 
        If checkValues() Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Closing is never refused, even with unsaved edits.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function


    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            ' A new object is built on every read, so changing a property on the returned value
            ' has no lasting effect.
            Dim _props As New ContainableProperties

            _props.Title = "Enregistrement des opérations en comptabilité "
            _props.BackColor = Color.Transparent
            _props.NoAcceptBouton = True
            Return _props
        End Get
    End Property

    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get

            Return myEvents
        End Get
    End Property

    ''' <summary>
    ''' Verification des données avant validation
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function checkValues() As Boolean

        '-- verifier les données avant de commencer 
        Dim _ret As Boolean = True

        ' And, not AndAlso, is used, so every check runs and every missing field gets its error at
        ' once. For example, with an empty label and no journal, both errors show, not just the
        ' label's.
        _ret = _ret And CheckLibelle() And CheckTypeOperation() And CheckCodeComptable() And CheckJournalComptable() And CheckTauxTva()

        Return _ret
    End Function

    ''' <summary>
    ''' Vérification du libelle
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckLibelle() As Boolean

        ' Only an empty string fails; a label of spaces passes.
        If txtLibelle.Text <> "" Then
            Return True
        Else
            ErrorProvider1.SetError(txtLibelle, "Le libellé est obligatoire ")
            Return False
        End If

    End Function

    ''' <summary>
    ''' Vérification du code comptable
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckCodeComptable() As Boolean

        ' The three combo checks below follow the same pattern: no selection sets the error on
        ' that combo and returns False. The direction combo has no check.
        If CboCompteComptable1.SelectedCompteComptable Is Nothing Then
            ErrorProvider1.SetError(CboCompteComptable1, "Le code comptable est obligatoire")
            Return False
        Else
            Return True
        End If

    End Function
    ''' <summary>
    ''' verification du type d'operation 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckTypeOperation() As Boolean

        If CboTypeOperationComptable1.SelectedTypeOperationComptable Is Nothing Then
            ErrorProvider1.SetError(CboTypeOperationComptable1, "Le type operation est obligatoire")
            Return False
        Else
            Return True
        End If

    End Function
    ''' <summary>
    ''' Verification du taux de TVA 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckTauxTva() As Boolean
        If CboTauxTva1.SelectedTauxTva Is Nothing Then
            ErrorProvider1.SetError(CboTauxTva1, "Le taux de tva est obligatoire")
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Vérification du journal comptable 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckJournalComptable() As Boolean

        If CboJournalComptable1.SelectedJournalComptable Is Nothing Then
            ErrorProvider1.SetError(CboJournalComptable1, "Le journal comptable est obligatoire")
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Vérification d'un prix au format : 1 chiffres + virgule + deux chiffres après la virgule 
    ''' </summary>
    ''' <param name="_str"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckRegexDecimal(ByVal _str As String) As Boolean

        ' One or more digits, optionally followed by a comma and one or more digits: "12", "12,5"
        ' and "3,125" match; "12.50", "12," and ",5" do not.
        Dim _myRegex As New Regex("^[0-9]\d*(\,\d+)?$")
        Return _myRegex.IsMatch(_str)

    End Function

    ''' <summary>
    ''' Typing clears the label error at once, even before the text is valid again.
    ''' </summary>
    Private Sub txtLibelle_TextChanged(sender As Object, e As EventArgs) Handles txtLibelle.TextChanged
        '-- supression de l'avertissement sur le libellé 
        ErrorProvider1.SetError(txtLibelle, String.Empty)
    End Sub
    ''' <summary>
    ''' The selection handlers below each clear their own combo's error, the same way.
    ''' </summary>
    Private Sub CboTypeOperationComptable1_TypeOperationComptableSelected(sender As Object, e As EventArgs) Handles CboTypeOperationComptable1.TypeOperationComptableSelected
        ErrorProvider1.SetError(CboTypeOperationComptable1, String.Empty)
    End Sub
    Private Sub CboTauxTva1_TauxTvaSelected(sender As Object, e As EventArgs) Handles CboTauxTva1.TauxTvaSelected
        ErrorProvider1.SetError(CboTauxTva1, String.Empty)
    End Sub
    Private Sub CboCompteComptable1_CompteComptableSelected(sender As Object, e As EventArgs) Handles CboCompteComptable1.CompteComptableSelected
        ErrorProvider1.SetError(CboCompteComptable1, String.Empty)
    End Sub
    Private Sub CboJournalComptable1_JournalComptableSelected(sender As Object, e As EventArgs) Handles CboJournalComptable1.JournalComptableSelected
        '-- supression de l'avertissement sur le journal comptable 
        ErrorProvider1.SetError(CboJournalComptable1, String.Empty)
    End Sub

    ''' <summary>
    ''' Fills the lists that ShowFamilleComptable later picks from by id, so it belongs before that
    ''' call. ShowElementAucun is set to False before each list is shown.
    ''' </summary>
    Public Sub PerformLoad()
        '-- affichage des cbo 

        CboCompteComptable1.ShowElementAucun = False
        CboCompteComptable1.ShowCompteComptables()
        ' Selecting the first entry gives each combo a default, so the combo checks fail only if a
        ' list has no entry to select.
        CboCompteComptable1.SelectFirst()

        CboTypeOperationComptable1.ShowElementAucun = False
        CboTypeOperationComptable1.ShowTypeOperationComptables()
        CboTypeOperationComptable1.SelectFirst()

        CboTauxTva1.ShowElementAucun = False
        CboTauxTva1.ShowTauxTvas()
        CboTauxTva1.SelectFirst()

        CboJournalComptable1.ShowElementAucun = False
        CboJournalComptable1.ShowJournalComptables()
        CboJournalComptable1.SelectFirst()

        CboSensOperationComptable1.ShowElementAucun = False
        CboSensOperationComptable1.ShowSensOperationComptables()
        CboSensOperationComptable1.SelectFirst()

    End Sub

    ''' <summary>
    ''' ShowFamilleComptable sets txtId.Enabled itself, so if it runs after Load, it decides whether
    ''' the id can be edited.
    ''' </summary>
    Private Sub CtrlControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DesactiveChampsId()
        txtLibelle.Select()
    End Sub
    Public Sub ShowFamilleComptable()
        ' Unlike updateFamilleComptable, this method does not create a family when there is none;
        ' it throws instead.
        If m_CurrentFamilleComptable Is Nothing Then
            Throw New NullReferenceException("Aucune Famille assignée au control de gestion de Acompte")
        End If
        Dim _modifiable As Boolean = True
        ' The seven listed ids are locked; any other id, including 0 for a new family, leaves
        ' every field editable.
        Select Case m_CurrentFamilleComptable.Id
            Case FamilleComptableEnum.location_bien_immo
                _modifiable = False
            Case FamilleComptableEnum.location_materiel_et_vehicule
                _modifiable = False
            Case FamilleComptableEnum.location_tva_reduite
                _modifiable = False
            Case FamilleComptableEnum.vente_marchandise
                _modifiable = False
            Case FamilleComptableEnum.vente_produit_fini
                _modifiable = False
            Case FamilleComptableEnum.reparation_entretien
                _modifiable = False
            Case FamilleComptableEnum.revente_immobilisation
                _modifiable = False
        End Select

        '-- verrouillage des champs non modifiables 

        If Not _modifiable Then
            txtId.Enabled = False
            txtLibelle.Enabled = False
            CboTypeOperationComptable1.Enabled = False
            ' For a locked family, the account and VAT rate stay editable while the id, label,
            ' operation type and journal are disabled.
            CboCompteComptable1.Enabled = True
            CboTauxTva1.Enabled = True
            CboJournalComptable1.Enabled = False
            lblNonModifiable.Visible = True
        Else
            txtId.Enabled = True
            txtLibelle.Enabled = True
            CboTypeOperationComptable1.Enabled = True
            CboCompteComptable1.Enabled = True
            CboTauxTva1.Enabled = True
            CboJournalComptable1.Enabled = True
            lblNonModifiable.Visible = False
        End If

        '-- affichage de l'id
        txtId.Text = m_CurrentFamilleComptable.Id

        '-- affichage  du libelle 
        txtLibelle.Text = m_CurrentFamilleComptable.Libelle

        '-- affichage des comptes comptables 
        If m_CurrentFamilleComptable.IdCompteComptable >= 0 Then
            ' A negative id skips the selection, so the combo keeps whatever PerformLoad or an
            ' earlier display selected.
            CboCompteComptable1.SelectCompteComptableById(m_CurrentFamilleComptable.IdCompteComptable)

        End If
        '-- affichage des type d'operations 
        If m_CurrentFamilleComptable.IdTypeOperationComptable >= 0 Then
            CboTypeOperationComptable1.SelectTypeOperationComptableById(m_CurrentFamilleComptable.IdTypeOperationComptable)

        End If

        '-- affichage Sens Operation
        If m_CurrentFamilleComptable.SensOperationComptable >= 0 Then
            ' The direction is shown here but has no check in checkValues.
            CboSensOperationComptable1.SelectSensOperationComptableById(m_CurrentFamilleComptable.SensOperationComptable)

        End If

        '-- affichage des taux de tva 
        If m_CurrentFamilleComptable.IdTauxTva >= 0 Then
            CboTauxTva1.SelectTauxTvaById(m_CurrentFamilleComptable.IdTauxTva)

        End If

        '-- affichage des journaux comptable
        If m_CurrentFamilleComptable.IdJournal >= 0 Then
            CboJournalComptable1.SelectJournalComptableById(m_CurrentFamilleComptable.IdJournal)

        End If


    End Sub

    ''' <summary>
    ''' Permet de mettre à jour la famille comptable
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub updateFamilleComptable()
        ' When no family was assigned, a new one starts with Id 0 and IdJournal 0; IdJournal is
        ' then replaced if a journal is selected.
        If m_CurrentFamilleComptable Is Nothing Then
            m_CurrentFamilleComptable = New FamilleComptable
            m_CurrentFamilleComptable.Id = 0
            m_CurrentFamilleComptable.IdJournal = 0

        End If

        m_CurrentFamilleComptable.Libelle = txtLibelle.Text
        ' Each value is copied only when its combo has a selection; otherwise the family keeps its
        ' previous value, which may have been set by ShowFamilleComptable.
        If CboCompteComptable1.SelectedCompteComptable IsNot Nothing Then
            m_CurrentFamilleComptable.IdCompteComptable = CboCompteComptable1.SelectedCompteComptable.Id
        End If
        ' The direction combo is hidden, so no user picks a direction; a family is stored as a
        ' credit (2), as the built-in ones are.
        If CboSensOperationComptable1.SelectedSensOperationComptable IsNot Nothing Then
            m_CurrentFamilleComptable.SensOperationComptable = SensOperationComptableEnum.Credit
        End If
        If CboTauxTva1.SelectedTauxTva IsNot Nothing Then
            m_CurrentFamilleComptable.IdTauxTva = CboTauxTva1.SelectedTauxTva.Id
        End If
        If CboTypeOperationComptable1.SelectedTypeOperationComptable IsNot Nothing Then
            m_CurrentFamilleComptable.IdTypeOperationComptable = CboTypeOperationComptable1.SelectedTypeOperationComptable.Id
        End If
        If CboJournalComptable1.SelectedJournalComptable IsNot Nothing Then
            m_CurrentFamilleComptable.IdJournal = CboJournalComptable1.SelectedJournalComptable.Id
        End If

    End Sub

    ''' <summary>
    ''' Public, so a caller can lock the id field again after ShowFamilleComptable has enabled it
    ''' for an editable family.
    ''' </summary>
    Public Sub DesactiveChampsId()
        txtId.Enabled = False
    End Sub

End Class
