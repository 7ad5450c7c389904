' Edits one Utilisateur record and its rights in a user control that a host drives through
' IContainable. ShowUtilisateur copies the object held in CurrentUtilisateur into the text boxes
' and check boxes, and PerformOK validates the three required text fields. updateUtilisateur then
' writes the controls back into that same object. The CheckedChanged handlers keep the rights grid
' consistent as a cascade: admin implies every global right, a global right implies its per-entity
' rights, and any create, update or delete right on an entity implies its show right. The cascade
' only ever adds checks; unchecking a box never clears another, and CurrentUtilisateur must be set
' before ShowUtilisateur runs.
Imports System.Windows.Forms.ErrorProvider
Imports galrarix.soltetia.CoreStd

Public Class CtrlUtilisateur
    Implements IContainable

#Region "implements IContainable"
    ' implements IContainable
#Region "variables for IContainable"

  ''' <summary>
  ''' Created once with the control and returned unchanged by CustomEvents, so the host always
  ''' receives the same event object.
  ''' </summary>
  Private myEvents As New ContainableEvents


    'Save value of CurrentUtilisateur
    Private m_CurrentUtilisateur As Utilisateur

#End Region

#Region "methods for IContainable"
    ''' <summary>
    ''' Lets the host accept only when every required field is filled; on failure the error markers
    ''' set by checkValues stay visible next to the empty boxes.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        If checkValues() = True Then
            Return True
        Else
            Return False
        End If


    End Function


    ''' <summary>
    ''' Closing is never refused by this control.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing


        Return True

    End Function

#End Region

#Region "properties for IContainable"

    ''' <summary>
    ''' A new ContainableProperties is built on every read, so each caller gets its own object with
    ''' the same fixed title, a transparent background and NoAcceptBouton set to True.
    ''' </summary>
    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            Dim props As New ContainableProperties()

            props.Title = "Gestion des Utilisateurs "
            props.BackColor = Color.Transparent
            props.NoAcceptBouton = True

            Return props
        End Get
    End Property

    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

#End Region
#End Region


    ''' <summary>
    ''' Uses the non-short-circuit And rather than AndAlso so all three checks run and each empty
    ''' field gets its own marker in one pass. For example, with an empty login and an empty
    ''' password, CheckNom returns True, CheckLogin and CheckPassword still both run and mark their
    ''' boxes, and the result is False.
    ''' </summary>
    Public Function checkValues() As Boolean

        Dim ret As Boolean = True

        ret = ret And CheckNom()
        ret = ret And CheckLogin()
        ret = ret And CheckPassword()


        Return ret

    End Function

    ''' <summary>
    ''' Only the empty string fails; a name made only of spaces passes. Setting the error to
    ''' String.Empty removes any marker left by an earlier failed check.
    ''' </summary>
    Public Function CheckNom() As Boolean

        Dim ret As Boolean = True

        If Me.txtNomPrenom.Text = "" Then
            ErrorProvider1.SetError(Me.txtNomPrenom, "Le nom est obligatoire")
            ret = False
        Else
            ErrorProvider1.SetError(Me.txtNomPrenom, String.Empty)
            ret = True
        End If

        Return ret

    End Function

    ''' <summary>
    ''' Same rule as CheckNom, applied to the login box.
    ''' </summary>
    Public Function CheckLogin() As Boolean

        Dim ret As Boolean = True

        If Me.txtLogin.Text = "" Then
            ErrorProvider1.SetError(Me.txtLogin, "Le login est obligatoire")
            ret = False
        Else
            ErrorProvider1.SetError(Me.txtLogin, String.Empty)
            ret = True
        End If

        Return ret

    End Function
    ''' <summary>
    ''' Same rule for the password box: only an empty text fails.
    ''' </summary>
    Public Function CheckPassword() As Boolean

        Dim ret As Boolean = True

        If Me.txtPassword.Text = "" Then
            ErrorProvider1.SetError(Me.txtPassword, "Le mot de passe ne peut pas être vide")
            ret = False
        Else
            ErrorProvider1.SetError(Me.txtPassword, String.Empty)
            ret = True
        End If

        Return ret

    End Function

    ''' <summary>
    ''' While the global delete box is checked, any attempt to uncheck this box is undone at once.
    ''' Once it is checked, it also checks the matching show box, so delete on an entity always
    ''' carries show on it. The next three handlers repeat this for events, clients and Chantier.
    ''' </summary>
    Private Sub ChkCanDeleteItem_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkCanDeleteItem.CheckedChanged

        If ChkCanDelete.Checked Then
            ChkCanDeleteItem.Checked = True
        End If
        If ChkCanDeleteItem.Checked Then
            ChkCanShowItem.Checked = True
        End If

    End Sub

    Private Sub ChkCanDeleteEvt_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkCanDeleteEvt.CheckedChanged

        If ChkCanDelete.Checked Then
            ChkCanDeleteEvt.Checked = True
        End If
        If ChkCanDeleteEvt.Checked Then
            ChkCanShowEvt.Checked = True
        End If

    End Sub

    Private Sub ChkCanDeleteClient_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkCanDeleteClient.CheckedChanged

        If ChkCanDelete.Checked Then
            ChkCanDeleteClient.Checked = True
        End If
        If ChkCanDeleteClient.Checked Then
            ChkCanShowClient.Checked = True
        End If

    End Sub

    Private Sub ChkCanDeleteChantier_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkCanDeleteChantier.CheckedChanged

        If ChkCanDelete.Checked Then
            ChkCanDeleteChantier.Checked = True
        End If
        If ChkCanDeleteChantier.Checked Then
            ChkCanShowChantier.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' With admin checked this box cannot be cleared. Setting it back to True raises CheckedChanged
    ''' once more, which then finds nothing to change, so the re-entry stops. Without admin,
    ''' checking it checks the four per-entity delete boxes, whose own handlers then check the
    ''' matching show boxes. Unchecking it leaves the per-entity boxes as they are.
    ''' </summary>
    Private Sub ChkCanDelete_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkCanDelete.CheckedChanged

        If ChkIsAdmin.Checked Then
            ChkCanDelete.Checked = True  ' can't be false
        Else
            If ChkCanDelete.Checked Then
                ChkCanDeleteEvt.Checked = True
                ChkCanDeleteItem.Checked = True
                ChkCanDeleteClient.Checked = True
                ChkCanDeleteChantier.Checked = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Update counterpart of the per-entity delete handlers: the box is forced on while
    ''' ChkCanUpdate is checked, and it pulls the matching show box on.
    ''' </summary>
    Private Sub ChkCanUpdateItem_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkCanUpdateItem.CheckedChanged

        If ChkCanUpdate.Checked Then
            ChkCanUpdateItem.Checked = True
        End If
        If ChkCanUpdateItem.Checked Then
            ChkCanShowItem.Checked = True
        End If

    End Sub

    Private Sub ChkCanUpdateEvt_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkCanUpdateEvt.CheckedChanged

        If ChkCanUpdate.Checked Then
            ChkCanUpdateEvt.Checked = True
        End If
        If ChkCanUpdateEvt.Checked Then
            ChkCanShowEvt.Checked = True
        End If

    End Sub

    Private Sub ChkCanUpdateClient_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkCanUpdateClient.CheckedChanged

        If ChkCanUpdate.Checked Then
            ChkCanUpdateClient.Checked = True
        End If
        If ChkCanUpdateClient.Checked Then
            ChkCanShowClient.Checked = True
        End If

    End Sub

    Private Sub ChkCanUpdateChantier_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkCanUpdateChantier.CheckedChanged
        If ChkCanUpdate.Checked Then
            ChkCanUpdateChantier.Checked = True
        End If
        If ChkCanUpdateChantier.Checked Then
            ChkCanShowChantier.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the global delete handler, applied to the four update boxes.
    ''' </summary>
    Private Sub ChkCanUpdate_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkCanUpdate.CheckedChanged

        If ChkIsAdmin.Checked Then
            ChkCanUpdate.Checked = True  ' can't be false
        Else
            If ChkCanUpdate.Checked Then
                ChkCanUpdateEvt.Checked = True
                ChkCanUpdateItem.Checked = True
                ChkCanUpdateClient.Checked = True
                ChkCanUpdateChantier.Checked = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Create counterpart: the box is forced on while chkCanCreate is checked, and it pulls the
    ''' matching show box on.
    ''' </summary>
    Private Sub ChkCanCreateItem_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkCanCreateItem.CheckedChanged

        If chkCanCreate.Checked Then
            ChkCanCreateItem.Checked = True
        End If
        If ChkCanCreateItem.Checked Then
            ChkCanShowItem.Checked = True
        End If

    End Sub

    Private Sub ChkCanCreateEvt_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkCanCreateEvt.CheckedChanged

        If chkCanCreate.Checked Then
            ChkCanCreateEvt.Checked = True
        End If
        If ChkCanCreateEvt.Checked Then
            ChkCanShowEvt.Checked = True
        End If

    End Sub

    Private Sub ChkCanCreateClient_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkCanCreateClient.CheckedChanged

        If chkCanCreate.Checked Then
            ChkCanCreateClient.Checked = True
        End If
        If ChkCanCreateClient.Checked Then
            ChkCanShowClient.Checked = True
        End If

    End Sub

    Private Sub ChkCanCreateChantier_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkCanCreateChantier.CheckedChanged

        If chkCanCreate.Checked Then
            ChkCanCreateChantier.Checked = True
        End If
        If ChkCanCreateChantier.Checked Then
            ChkCanShowChantier.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as the other global handlers, applied to the four create boxes.
    ''' </summary>
    Private Sub chkCanCreate_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkCanCreate.CheckedChanged

        If ChkIsAdmin.Checked Then
            chkCanCreate.Checked = True
        Else
            If chkCanCreate.Checked Then
                ChkCanCreateEvt.Checked = True
                ChkCanCreateItem.Checked = True
                ChkCanCreateClient.Checked = True
                ChkCanCreateChantier.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The condition reduces to chkCanShow Or ChkCanCreateEvt Or ChkCanUpdateEvt Or
    ''' ChkCanDeleteEvt; while any of them is checked, unchecking event show is undone. For example,
    ''' with only ChkCanUpdateEvt checked, clearing ChkCanShowEvt re-checks it, while with all four
    ''' clear it stays cleared. The three handlers below apply the same rule to items, clients and
    ''' Chantier.
    ''' </summary>
    Private Sub ChkCanShowEvt_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkCanShowEvt.CheckedChanged

        If Not (Not chkCanShow.Checked AndAlso Not ChkCanCreateEvt.Checked AndAlso Not ChkCanUpdateEvt.Checked) OrElse ChkCanDeleteEvt.Checked Then
            ChkCanShowEvt.Checked = True
        End If

    End Sub

    Private Sub ChkCanShowItem_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkCanShowItem.CheckedChanged

        If Not (Not chkCanShow.Checked AndAlso Not ChkCanCreateItem.Checked AndAlso Not ChkCanUpdateItem.Checked) OrElse ChkCanDeleteItem.Checked Then
            ChkCanShowItem.Checked = True
        End If

    End Sub

    Private Sub ChkCanShowClient_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkCanShowClient.CheckedChanged

        If Not (Not chkCanShow.Checked AndAlso Not ChkCanCreateClient.Checked AndAlso Not ChkCanUpdateClient.Checked) OrElse ChkCanDeleteClient.Checked Then
            ChkCanShowClient.Checked = True
        End If

    End Sub

    Private Sub ChkCanShowChantier_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkCanShowChantier.CheckedChanged

        If Not (Not chkCanShow.Checked AndAlso Not ChkCanCreateChantier.Checked AndAlso Not ChkCanUpdateChantier.Checked) OrElse ChkCanDeleteChantier.Checked Then
            ChkCanShowChantier.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Global show handler: locked on under admin, and checking it checks the four per-entity show
    ''' boxes. Unchecking it releases them, but each stays checked while a create, update or delete
    ''' right on its entity is set.
    ''' </summary>
    Private Sub chkCanShow_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkCanShow.CheckedChanged

        If ChkIsAdmin.Checked Then
            chkCanShow.Checked = True
        Else
            If chkCanShow.Checked Then
                ChkCanShowEvt.Checked = True
                ChkCanShowItem.Checked = True
                ChkCanShowClient.Checked = True
                ChkCanShowChantier.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Print sub-boxes are forced on only while ChkCanPrint is checked. Print rights have no link
    ''' to the show rights.
    ''' </summary>
    Private Sub ChkCanPrintRapport_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkCanPrintRapport.CheckedChanged
        If ChkCanPrint.Checked Then
            ChkCanPrintRapport.Checked = True
        End If
    End Sub
    Private Sub ChkCanPrintPlanning_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkCanPrintPlanning.CheckedChanged
        If ChkCanPrint.Checked Then
            ChkCanPrintPlanning.Checked = True
        End If
    End Sub


    Private Sub ChkCanPrintContrat_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkCanPrintContratLoc.CheckedChanged

        If ChkCanPrint.Checked Then
            ChkCanPrintContratLoc.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as the other global handlers, applied to the three print boxes.
    ''' </summary>
    Private Sub ChkCanPrint_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkCanPrint.CheckedChanged

        If ChkIsAdmin.Checked Then
            ChkCanPrint.Checked = True
        Else
            If ChkCanPrint.Checked Then
                ChkCanPrintRapport.Checked = True
                ChkCanPrintPlanning.Checked = True
                ChkCanPrintContratLoc.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Has no sub-boxes, and no other box sets it except admin.
    ''' </summary>
    Private Sub ChkCanParam_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkCanParam.CheckedChanged

        If ChkIsAdmin.Checked Then
            ChkCanParam.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' The ChkCanFacturation sub-boxes follow the same rule as the print sub-boxes: while
    ''' ChkCanFacturation is checked, none of its five boxes can be cleared.
    ''' </summary>
    Private Sub chkCanUpdateTarifItem_CheckedChanged(sender As Object, e As EventArgs) Handles chkCanFactTarifItem.CheckedChanged
        If ChkCanFacturation.Checked Then
            chkCanFactTarifItem.Checked = True
        End If
    End Sub

    Private Sub chkCanUpdateTarifEvt_CheckedChanged(sender As Object, e As EventArgs) Handles chkCanFactTarifEvt.CheckedChanged
        If ChkCanFacturation.Checked Then
            chkCanFactTarifEvt.Checked = True
        End If
    End Sub

    Private Sub ChkCanFactLigneManuelle_CheckedChanged(sender As Object, e As EventArgs) Handles ChkCanFactLigneManuelle.CheckedChanged
        If ChkCanFacturation.Checked Then
            ChkCanFactLigneManuelle.Checked = True
        End If
    End Sub

    Private Sub ChkCanPeriodeNonFacturee_CheckedChanged(sender As Object, e As EventArgs) Handles ChkCanFactPeriodeNonFacturee.CheckedChanged
        If ChkCanFacturation.Checked Then
            ChkCanFactPeriodeNonFacturee.Checked = True
        End If
    End Sub


    Private Sub ChkCanCaution_CheckedChanged(sender As Object, e As EventArgs) Handles ChkCanFactCaution.CheckedChanged
        If ChkCanFacturation.Checked Then
            ChkCanFactCaution.Checked = True
        End If
    End Sub


    ''' <summary>
    ''' Global handler for ChkCanFacturation: locked on under admin, and otherwise checking it
    ''' checks its five sub-boxes.
    ''' </summary>
    Private Sub ChkCanParamFacturation_CheckedChanged(sender As Object, e As EventArgs) Handles ChkCanFacturation.CheckedChanged
        If ChkIsAdmin.Checked Then
            ChkCanFacturation.Checked = True
        Else
            If ChkCanFacturation.Checked Then
                chkCanFactTarifItem.Checked = True
                chkCanFactTarifEvt.Checked = True
                ChkCanFactLigneManuelle.Checked = True
                ChkCanFactPeriodeNonFacturee.Checked = True
                ChkCanFactCaution.Checked = True
                ChkCanFacturation.Checked = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' Only the change to checked does anything. Unchecking admin leaves every right box checked,
    ''' and each can then be cleared by hand only as far as the remaining cascade rules allow.
    ''' </summary>
    Private Sub ChkIsAdmin_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkIsAdmin.CheckedChanged

        If ChkIsAdmin.Checked Then
            CocheTousDroit()
        End If

    End Sub

    ''' <summary>
    ''' Runs from the admin handler, so ChkIsAdmin is already checked. Each global box therefore
    ''' takes its handler's admin branch, which does not cascade, and every per-entity box has to be
    ''' set explicitly below.
    ''' </summary>
    Private Sub CocheTousDroit()
        chkCanShow.Checked = True
        chkCanCreate.Checked = True
        ChkCanUpdate.Checked = True
        ChkCanDelete.Checked = True
        ChkCanPrint.Checked = True
        ChkCanParam.Checked = True
        ChkCanFacturation.Checked = True


        ChkCanShowEvt.Checked = True
        ChkCanCreateEvt.Checked = True
        ChkCanUpdateEvt.Checked = True
        ChkCanDeleteEvt.Checked = True

        ChkCanShowItem.Checked = True
        ChkCanCreateItem.Checked = True
        ChkCanUpdateItem.Checked = True
        ChkCanDeleteItem.Checked = True

        ChkCanShowClient.Checked = True
        ChkCanCreateClient.Checked = True
        ChkCanUpdateClient.Checked = True
        ChkCanDeleteClient.Checked = True

        ChkCanShowChantier.Checked = True
        ChkCanCreateChantier.Checked = True
        ChkCanUpdateChantier.Checked = True
        ChkCanDeleteChantier.Checked = True

        ChkCanPrintRapport.Checked = True
        ChkCanPrintPlanning.Checked = True
        ChkCanPrintContratLoc.Checked = True

        chkCanFactTarifItem.Checked = True
        chkCanFactTarifEvt.Checked = True
        ChkCanFactLigneManuelle.Checked = True
        ChkCanFactPeriodeNonFacturee.Checked = True
        ChkCanFactCaution.Checked = True
        ChkCanFacturation.Checked = True


    End Sub

    ''' <summary>
    ''' Typing in a field clears its error marker straight away instead of waiting for the next
    ''' PerformOK. The text assignments in ShowUtilisateur pass through these handlers too.
    ''' </summary>
    Private Sub txtLogin_TextChanged(sender As Object, e As EventArgs) Handles txtLogin.TextChanged
        ErrorProvider1.SetError(Me.txtLogin, String.Empty)
    End Sub

    Private Sub txpPassword_TextChanged(sender As Object, e As EventArgs) Handles txtPassword.TextChanged
        ErrorProvider1.SetError(Me.txtPassword, String.Empty)
    End Sub

    Private Sub txtNomPrenom_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtNomPrenom.TextChanged
        ErrorProvider1.SetError(Me.txtNomPrenom, String.Empty)
    End Sub

    Public Sub PerformLoad()

    End Sub

    ''' <summary>
    ''' Runs when the control is first loaded: the ID box is disabled so it is only filled by
    ''' ShowUtilisateur, and focus goes to the name box.
    ''' </summary>
    Private Sub CtrlControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Perform all the needed initialization Of the control.
        DesactiveChampsId()
        txtNomPrenom.Select()
    End Sub


    ''' <summary>
    ''' Fills the controls from m_CurrentUtilisateur. CurrentUtilisateur must be assigned first, or
    ''' the NullReferenceException below is thrown.
    ''' </summary>
    Public Sub ShowUtilisateur()

        If m_CurrentUtilisateur Is Nothing Then
            Throw New NullReferenceException("Aucune Utilisateur assignée au control de gestion de Utilisateur")
        End If


        ' The account with IdUserLogiciel 1 has its name, login, password and admin flag locked
        ' against editing.
        If m_CurrentUtilisateur.IdUserLogiciel = 1 Then

            txtNomPrenom.Enabled = False
            txtLogin.Enabled = False
            txtPassword.Enabled = False
            ChkIsAdmin.Enabled = False

            ' modif informations liés au système ( le login admin ne peut être modifié ou supprimé )
        End If

        ' The numeric id is turned into its text by VB implicit conversion; updateUtilisateur
        ' later parses it back with CShort.
        txtIdUser.Text = m_CurrentUtilisateur.IdUserLogiciel
        txtNomPrenom.Text = m_CurrentUtilisateur.Nom
        txtLogin.Text = m_CurrentUtilisateur.Login
        txtPassword.Text = m_CurrentUtilisateur.Password
        ' When Autorisation is Nothing, every check box keeps whatever state it already had.
        If Not m_CurrentUtilisateur.Autorisation Is Nothing Then
            ' Order matters because each assignment fires the cascade handlers. ChkIsAdmin comes
            ' first; if it is True, CocheTousDroit checks everything and every later False is
            ' undone, so an admin always shows fully checked. For a non-admin, with CanDelete True
            ' and CanDeleteEvt False, ChkCanDelete checks ChkCanDeleteEvt, and the later False is
            ' reverted by its handler, so the box shows checked.
            ChkIsAdmin.Checked = m_CurrentUtilisateur.Autorisation.IsAdmin
            chkCanShow.Checked = m_CurrentUtilisateur.Autorisation.CanShow
            chkCanCreate.Checked = m_CurrentUtilisateur.Autorisation.CanCreate
            ChkCanUpdate.Checked = m_CurrentUtilisateur.Autorisation.CanUpdate
            ChkCanDelete.Checked = m_CurrentUtilisateur.Autorisation.CanDelete
            ChkCanPrint.Checked = m_CurrentUtilisateur.Autorisation.CanPrint
            ChkCanParam.Checked = m_CurrentUtilisateur.Autorisation.CanParam
            ChkCanFacturation.Checked = m_CurrentUtilisateur.Autorisation.CanFact

            ' Show is loaded before create, update and delete. With CanShowEvt False and
            ' CanUpdateEvt True, the show box is first cleared, then re-checked by
            ' ChkCanUpdateEvt's handler.
            ChkCanShowEvt.Checked = m_CurrentUtilisateur.Autorisation.CanShowEvt
            ChkCanCreateEvt.Checked = m_CurrentUtilisateur.Autorisation.CanCreateEvt
            ChkCanUpdateEvt.Checked = m_CurrentUtilisateur.Autorisation.CanUpdateEvt
            ChkCanDeleteEvt.Checked = m_CurrentUtilisateur.Autorisation.CanDeleteEvt

            ChkCanShowItem.Checked = m_CurrentUtilisateur.Autorisation.CanShowItem
            ChkCanCreateItem.Checked = m_CurrentUtilisateur.Autorisation.CanCreateItem
            ChkCanUpdateItem.Checked = m_CurrentUtilisateur.Autorisation.CanUpdateItem
            ChkCanDeleteItem.Checked = m_CurrentUtilisateur.Autorisation.CanDeleteItem


            ChkCanShowClient.Checked = m_CurrentUtilisateur.Autorisation.CanShowClient
            ChkCanCreateClient.Checked = m_CurrentUtilisateur.Autorisation.CanCreateClient
            ChkCanUpdateClient.Checked = m_CurrentUtilisateur.Autorisation.CanUpdateClient
            ChkCanDeleteClient.Checked = m_CurrentUtilisateur.Autorisation.CanDeleteClient


            ChkCanShowChantier.Checked = m_CurrentUtilisateur.Autorisation.CanShowChantier
            ChkCanCreateChantier.Checked = m_CurrentUtilisateur.Autorisation.CanCreateChantier
            ChkCanUpdateChantier.Checked = m_CurrentUtilisateur.Autorisation.CanUpdateChantier
            ChkCanDeleteChantier.Checked = m_CurrentUtilisateur.Autorisation.CanDeleteChantier

            ChkCanPrintContratLoc.Checked = m_CurrentUtilisateur.Autorisation.CanPrintContratLoc
            ChkCanPrintPlanning.Checked = m_CurrentUtilisateur.Autorisation.CanPrintPlanning
            ChkCanPrintRapport.Checked = m_CurrentUtilisateur.Autorisation.CanPrintRapport

            chkCanFactTarifEvt.Checked = m_CurrentUtilisateur.Autorisation.CanFactTarifEvt
            chkCanFactTarifItem.Checked = m_CurrentUtilisateur.Autorisation.CanFactTarifItem
            ChkCanFactPeriodeNonFacturee.Checked = m_CurrentUtilisateur.Autorisation.CanFactPeriodeNonFacturee
            ChkCanFactCaution.Checked = m_CurrentUtilisateur.Autorisation.CanFactCaution
            ChkCanFactLigneManuelle.Checked = m_CurrentUtilisateur.Autorisation.CanFactLigneManuelle
        End If

    End Sub

    ''' <summary>
    ''' Copies the controls back into m_CurrentUtilisateur, the same object the caller assigned
    ''' through CurrentUtilisateur, so the caller sees the changes without reading the property
    ''' again. The stored rights are the boxes as shown, including any the cascade forced on.
    ''' </summary>
    Public Sub updateUtilisateur()

        ' With no record set, a new one starts with IdUserLogiciel 0, which a non-empty ID box
        ' then replaces.
        If m_CurrentUtilisateur Is Nothing Then
            m_CurrentUtilisateur = New Utilisateur()
            m_CurrentUtilisateur.IdUserLogiciel = 0
        End If

        ' Ensures the rights object exists before the assignments below write into it.
        If m_CurrentUtilisateur.Autorisation Is Nothing Then
            m_CurrentUtilisateur.Autorisation = New UtilisateurDroit()

        End If
        ' An empty ID box keeps the current id. A non-empty one is converted with CShort, which
        ' throws if the text is not a number within the Short range.
        If Not Me.txtIdUser.Text = "" Then
            m_CurrentUtilisateur.IdUserLogiciel = CShort(txtIdUser.Text)
        End If

        ' No validation happens here, so PerformOK or checkValues must run first if an empty name,
        ' login or password is to be refused.
        m_CurrentUtilisateur.Nom = Me.txtNomPrenom.Text
        m_CurrentUtilisateur.Login = txtLogin.Text
        m_CurrentUtilisateur.Password = txtPassword.Text
        m_CurrentUtilisateur.Autorisation.IsAdmin = ChkIsAdmin.Checked
        m_CurrentUtilisateur.Autorisation.CanShow = chkCanShow.Checked
        m_CurrentUtilisateur.Autorisation.CanCreate = chkCanCreate.Checked
        m_CurrentUtilisateur.Autorisation.CanUpdate = ChkCanUpdate.Checked
        m_CurrentUtilisateur.Autorisation.CanDelete = ChkCanDelete.Checked
        m_CurrentUtilisateur.Autorisation.CanPrint = ChkCanPrint.Checked
        m_CurrentUtilisateur.Autorisation.CanParam = ChkCanParam.Checked
        m_CurrentUtilisateur.Autorisation.CanFact = ChkCanFacturation.Checked

        m_CurrentUtilisateur.Autorisation.CanShowEvt = ChkCanShowEvt.Checked
        m_CurrentUtilisateur.Autorisation.CanCreateEvt = ChkCanCreateEvt.Checked
        m_CurrentUtilisateur.Autorisation.CanUpdateEvt = ChkCanUpdateEvt.Checked
        m_CurrentUtilisateur.Autorisation.CanDeleteEvt = ChkCanDeleteEvt.Checked

        m_CurrentUtilisateur.Autorisation.CanShowItem = ChkCanShowItem.Checked
        m_CurrentUtilisateur.Autorisation.CanCreateItem = ChkCanCreateItem.Checked
        m_CurrentUtilisateur.Autorisation.CanUpdateItem = ChkCanUpdateItem.Checked
        m_CurrentUtilisateur.Autorisation.CanDeleteItem = ChkCanDeleteItem.Checked


        m_CurrentUtilisateur.Autorisation.CanShowClient = ChkCanShowClient.Checked
        m_CurrentUtilisateur.Autorisation.CanCreateClient = ChkCanCreateClient.Checked
        m_CurrentUtilisateur.Autorisation.CanUpdateClient = ChkCanUpdateClient.Checked
        m_CurrentUtilisateur.Autorisation.CanDeleteClient = ChkCanDeleteClient.Checked

        m_CurrentUtilisateur.Autorisation.CanShowChantier = ChkCanShowChantier.Checked
        m_CurrentUtilisateur.Autorisation.CanCreateChantier = ChkCanCreateChantier.Checked
        m_CurrentUtilisateur.Autorisation.CanUpdateChantier = ChkCanUpdateChantier.Checked
        m_CurrentUtilisateur.Autorisation.CanDeleteChantier = ChkCanDeleteChantier.Checked

        m_CurrentUtilisateur.Autorisation.CanPrintContratLoc = ChkCanPrintContratLoc.Checked
        m_CurrentUtilisateur.Autorisation.CanPrintPlanning = ChkCanPrintPlanning.Checked
        m_CurrentUtilisateur.Autorisation.CanPrintRapport = ChkCanPrintRapport.Checked


        m_CurrentUtilisateur.Autorisation.CanFactTarifEvt = chkCanFactTarifEvt.Checked
        m_CurrentUtilisateur.Autorisation.CanFactTarifItem = chkCanFactTarifItem.Checked
        m_CurrentUtilisateur.Autorisation.CanFactPeriodeNonFacturee = ChkCanFactPeriodeNonFacturee.Checked
        m_CurrentUtilisateur.Autorisation.CanFactCaution = ChkCanFactCaution.Checked
        m_CurrentUtilisateur.Autorisation.CanFactLigneManuelle = ChkCanFactLigneManuelle.Checked

    End Sub

    ''' <summary>
    ''' Called from the Load handler, and public so a host can also call it.
    ''' </summary>
    Public Sub DesactiveChampsId()
        txtIdUser.Enabled = False
    End Sub

    ''' <summary>
    ''' Setting only stores the reference; nothing is displayed until ShowUtilisateur runs.
    ''' </summary>
    Public Property CurrentUtilisateur() As Utilisateur
        Get
            Return m_CurrentUtilisateur
        End Get
        Set(ByVal value As Utilisateur)
            m_CurrentUtilisateur = value
        End Set
    End Property

End Class
