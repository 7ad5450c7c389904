<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlUtilisateur
    Inherits System.Windows.Forms.UserControl

    'UserControl1 remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.lblIdUser = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ChkIsAdmin = New System.Windows.Forms.CheckBox()
        Me.txtNomPrenom = New System.Windows.Forms.TextBox()
        Me.txtIdUser = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtLogin = New System.Windows.Forms.TextBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.ChkCanShowChantier = New System.Windows.Forms.CheckBox()
        Me.ChkCanCreateChantier = New System.Windows.Forms.CheckBox()
        Me.ChkCanUpdateChantier = New System.Windows.Forms.CheckBox()
        Me.ChkCanDeleteChantier = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.chkCanFactTarifEvt = New System.Windows.Forms.CheckBox()
        Me.chkCanFactTarifItem = New System.Windows.Forms.CheckBox()
        Me.ChkCanFactCaution = New System.Windows.Forms.CheckBox()
        Me.ChkCanFactPeriodeNonFacturee = New System.Windows.Forms.CheckBox()
        Me.ChkCanFactLigneManuelle = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.ChkCanShowClient = New System.Windows.Forms.CheckBox()
        Me.ChkCanCreateClient = New System.Windows.Forms.CheckBox()
        Me.ChkCanUpdateClient = New System.Windows.Forms.CheckBox()
        Me.ChkCanDeleteClient = New System.Windows.Forms.CheckBox()
        Me.GroupBoxDroitPrint = New System.Windows.Forms.GroupBox()
        Me.ChkCanPrintPlanning = New System.Windows.Forms.CheckBox()
        Me.ChkCanPrintRapport = New System.Windows.Forms.CheckBox()
        Me.ChkCanPrintContratLoc = New System.Windows.Forms.CheckBox()
        Me.GroupBoxDroitPrincipaux = New System.Windows.Forms.GroupBox()
        Me.ChkCanFacturation = New System.Windows.Forms.CheckBox()
        Me.ChkCanPrint = New System.Windows.Forms.CheckBox()
        Me.ChkCanDelete = New System.Windows.Forms.CheckBox()
        Me.ChkCanUpdate = New System.Windows.Forms.CheckBox()
        Me.ChkCanParam = New System.Windows.Forms.CheckBox()
        Me.chkCanCreate = New System.Windows.Forms.CheckBox()
        Me.chkCanShow = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ChkCanShowItem = New System.Windows.Forms.CheckBox()
        Me.ChkCanCreateItem = New System.Windows.Forms.CheckBox()
        Me.ChkCanUpdateItem = New System.Windows.Forms.CheckBox()
        Me.ChkCanDeleteItem = New System.Windows.Forms.CheckBox()
        Me.GroupBoxDroitEvt = New System.Windows.Forms.GroupBox()
        Me.ChkCanShowEvt = New System.Windows.Forms.CheckBox()
        Me.ChkCanCreateEvt = New System.Windows.Forms.CheckBox()
        Me.ChkCanUpdateEvt = New System.Windows.Forms.CheckBox()
        Me.ChkCanDeleteEvt = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBoxDroitPrint.SuspendLayout()
        Me.GroupBoxDroitPrincipaux.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBoxDroitEvt.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'lblIdUser
        '
        Me.lblIdUser.AutoSize = True
        Me.lblIdUser.Location = New System.Drawing.Point(648, 28)
        Me.lblIdUser.Name = "lblIdUser"
        Me.lblIdUser.Size = New System.Drawing.Size(16, 13)
        Me.lblIdUser.TabIndex = 0
        Me.lblIdUser.Text = "Id"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(218, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Login"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 28)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Nom"
        '
        'ChkIsAdmin
        '
        Me.ChkIsAdmin.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkIsAdmin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkIsAdmin.Location = New System.Drawing.Point(15, 27)
        Me.ChkIsAdmin.Name = "ChkIsAdmin"
        Me.ChkIsAdmin.Size = New System.Drawing.Size(130, 17)
        Me.ChkIsAdmin.TabIndex = 2
        Me.ChkIsAdmin.Text = "Est Administrateur "
        Me.ChkIsAdmin.UseVisualStyleBackColor = True
        '
        'txtNomPrenom
        '
        Me.txtNomPrenom.Location = New System.Drawing.Point(41, 25)
        Me.txtNomPrenom.MaxLength = 30
        Me.txtNomPrenom.Name = "txtNomPrenom"
        Me.txtNomPrenom.Size = New System.Drawing.Size(143, 20)
        Me.txtNomPrenom.TabIndex = 0
        '
        'txtIdUser
        '
        Me.txtIdUser.Location = New System.Drawing.Point(670, 25)
        Me.txtIdUser.Name = "txtIdUser"
        Me.txtIdUser.Size = New System.Drawing.Size(48, 20)
        Me.txtIdUser.TabIndex = 11
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(428, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Password"
        '
        'txtLogin
        '
        Me.txtLogin.Location = New System.Drawing.Point(257, 25)
        Me.txtLogin.MaxLength = 20
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.Size = New System.Drawing.Size(143, 20)
        Me.txtLogin.TabIndex = 14
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(487, 25)
        Me.txtPassword.MaxLength = 30
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(8226)
        Me.txtPassword.Size = New System.Drawing.Size(143, 20)
        Me.txtPassword.TabIndex = 15
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox6)
        Me.GroupBox1.Controls.Add(Me.GroupBox5)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Controls.Add(Me.GroupBoxDroitPrint)
        Me.GroupBox1.Controls.Add(Me.GroupBoxDroitPrincipaux)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.GroupBoxDroitEvt)
        Me.GroupBox1.Location = New System.Drawing.Point(21, 64)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(753, 396)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Droits utilisateur"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.ChkCanShowChantier)
        Me.GroupBox6.Controls.Add(Me.ChkCanCreateChantier)
        Me.GroupBox6.Controls.Add(Me.ChkCanUpdateChantier)
        Me.GroupBox6.Controls.Add(Me.ChkCanDeleteChantier)
        Me.GroupBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.Location = New System.Drawing.Point(23, 305)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(339, 72)
        Me.GroupBox6.TabIndex = 18
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Droits sur chantiers"
        '
        'ChkCanShowChantier
        '
        Me.ChkCanShowChantier.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCanShowChantier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCanShowChantier.Location = New System.Drawing.Point(19, 25)
        Me.ChkCanShowChantier.Name = "ChkCanShowChantier"
        Me.ChkCanShowChantier.Size = New System.Drawing.Size(126, 17)
        Me.ChkCanShowChantier.TabIndex = 3
        Me.ChkCanShowChantier.Text = "Visualisation"
        Me.ChkCanShowChantier.UseVisualStyleBackColor = True
        '
        'ChkCanCreateChantier
        '
        Me.ChkCanCreateChantier.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCanCreateChantier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCanCreateChantier.Location = New System.Drawing.Point(19, 48)
        Me.ChkCanCreateChantier.Name = "ChkCanCreateChantier"
        Me.ChkCanCreateChantier.Size = New System.Drawing.Size(126, 17)
        Me.ChkCanCreateChantier.TabIndex = 6
        Me.ChkCanCreateChantier.Text = "Création"
        Me.ChkCanCreateChantier.UseVisualStyleBackColor = True
        '
        'ChkCanUpdateChantier
        '
        Me.ChkCanUpdateChantier.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCanUpdateChantier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCanUpdateChantier.Location = New System.Drawing.Point(167, 25)
        Me.ChkCanUpdateChantier.Name = "ChkCanUpdateChantier"
        Me.ChkCanUpdateChantier.Size = New System.Drawing.Size(130, 17)
        Me.ChkCanUpdateChantier.TabIndex = 5
        Me.ChkCanUpdateChantier.Text = "Modification"
        Me.ChkCanUpdateChantier.UseVisualStyleBackColor = True
        '
        'ChkCanDeleteChantier
        '
        Me.ChkCanDeleteChantier.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCanDeleteChantier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCanDeleteChantier.Location = New System.Drawing.Point(167, 48)
        Me.ChkCanDeleteChantier.Name = "ChkCanDeleteChantier"
        Me.ChkCanDeleteChantier.Size = New System.Drawing.Size(130, 17)
        Me.ChkCanDeleteChantier.TabIndex = 4
        Me.ChkCanDeleteChantier.Text = "Suppression"
        Me.ChkCanDeleteChantier.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.chkCanFactTarifEvt)
        Me.GroupBox5.Controls.Add(Me.chkCanFactTarifItem)
        Me.GroupBox5.Controls.Add(Me.ChkCanFactCaution)
        Me.GroupBox5.Controls.Add(Me.ChkCanFactPeriodeNonFacturee)
        Me.GroupBox5.Controls.Add(Me.ChkCanFactLigneManuelle)
        Me.GroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(368, 203)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(379, 174)
        Me.GroupBox5.TabIndex = 19
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Droits sur paramètres Facturation"
        '
        'chkCanFactTarifEvt
        '
        Me.chkCanFactTarifEvt.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCanFactTarifEvt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCanFactTarifEvt.Location = New System.Drawing.Point(6, 42)
        Me.chkCanFactTarifEvt.Name = "chkCanFactTarifEvt"
        Me.chkCanFactTarifEvt.Size = New System.Drawing.Size(362, 17)
        Me.chkCanFactTarifEvt.TabIndex = 10
        Me.chkCanFactTarifEvt.Text = "Création et gestion de la tarification aplliquée aux évenements"
        Me.chkCanFactTarifEvt.UseVisualStyleBackColor = True
        '
        'chkCanFactTarifItem
        '
        Me.chkCanFactTarifItem.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCanFactTarifItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCanFactTarifItem.Location = New System.Drawing.Point(6, 19)
        Me.chkCanFactTarifItem.Name = "chkCanFactTarifItem"
        Me.chkCanFactTarifItem.Size = New System.Drawing.Size(362, 17)
        Me.chkCanFactTarifItem.TabIndex = 9
        Me.chkCanFactTarifItem.Text = "Création et gestion de la tarification appliquée aux éléments louables"
        Me.chkCanFactTarifItem.UseVisualStyleBackColor = True
        '
        'ChkCanFactCaution
        '
        Me.ChkCanFactCaution.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCanFactCaution.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCanFactCaution.Location = New System.Drawing.Point(6, 111)
        Me.ChkCanFactCaution.Name = "ChkCanFactCaution"
        Me.ChkCanFactCaution.Size = New System.Drawing.Size(362, 17)
        Me.ChkCanFactCaution.TabIndex = 8
        Me.ChkCanFactCaution.Text = "Création et gestion des Caution - Accompte - Ahrres"
        Me.ChkCanFactCaution.UseVisualStyleBackColor = True
        '
        'ChkCanFactPeriodeNonFacturee
        '
        Me.ChkCanFactPeriodeNonFacturee.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCanFactPeriodeNonFacturee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCanFactPeriodeNonFacturee.Location = New System.Drawing.Point(6, 88)
        Me.ChkCanFactPeriodeNonFacturee.Name = "ChkCanFactPeriodeNonFacturee"
        Me.ChkCanFactPeriodeNonFacturee.Size = New System.Drawing.Size(362, 17)
        Me.ChkCanFactPeriodeNonFacturee.TabIndex = 7
        Me.ChkCanFactPeriodeNonFacturee.Text = "Création et gestion des périodes non facturées"
        Me.ChkCanFactPeriodeNonFacturee.UseVisualStyleBackColor = True
        '
        'ChkCanFactLigneManuelle
        '
        Me.ChkCanFactLigneManuelle.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCanFactLigneManuelle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCanFactLigneManuelle.Location = New System.Drawing.Point(6, 65)
        Me.ChkCanFactLigneManuelle.Name = "ChkCanFactLigneManuelle"
        Me.ChkCanFactLigneManuelle.Size = New System.Drawing.Size(362, 17)
        Me.ChkCanFactLigneManuelle.TabIndex = 6
        Me.ChkCanFactLigneManuelle.Text = "Création et gestion des lignes de facturation manuelle"
        Me.ChkCanFactLigneManuelle.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.ChkCanShowClient)
        Me.GroupBox4.Controls.Add(Me.ChkCanCreateClient)
        Me.GroupBox4.Controls.Add(Me.ChkCanUpdateClient)
        Me.GroupBox4.Controls.Add(Me.ChkCanDeleteClient)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(368, 28)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(379, 78)
        Me.GroupBox4.TabIndex = 17
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Droits sur clients"
        '
        'ChkCanShowClient
        '
        Me.ChkCanShowClient.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCanShowClient.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCanShowClient.Location = New System.Drawing.Point(15, 28)
        Me.ChkCanShowClient.Name = "ChkCanShowClient"
        Me.ChkCanShowClient.Size = New System.Drawing.Size(130, 17)
        Me.ChkCanShowClient.TabIndex = 3
        Me.ChkCanShowClient.Text = "Visualisation"
        Me.ChkCanShowClient.UseVisualStyleBackColor = True
        '
        'ChkCanCreateClient
        '
        Me.ChkCanCreateClient.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCanCreateClient.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCanCreateClient.Location = New System.Drawing.Point(15, 51)
        Me.ChkCanCreateClient.Name = "ChkCanCreateClient"
        Me.ChkCanCreateClient.Size = New System.Drawing.Size(130, 17)
        Me.ChkCanCreateClient.TabIndex = 6
        Me.ChkCanCreateClient.Text = "Création"
        Me.ChkCanCreateClient.UseVisualStyleBackColor = True
        '
        'ChkCanUpdateClient
        '
        Me.ChkCanUpdateClient.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCanUpdateClient.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCanUpdateClient.Location = New System.Drawing.Point(167, 27)
        Me.ChkCanUpdateClient.Name = "ChkCanUpdateClient"
        Me.ChkCanUpdateClient.Size = New System.Drawing.Size(132, 17)
        Me.ChkCanUpdateClient.TabIndex = 5
        Me.ChkCanUpdateClient.Text = "Modification"
        Me.ChkCanUpdateClient.UseVisualStyleBackColor = True
        '
        'ChkCanDeleteClient
        '
        Me.ChkCanDeleteClient.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCanDeleteClient.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCanDeleteClient.Location = New System.Drawing.Point(167, 51)
        Me.ChkCanDeleteClient.Name = "ChkCanDeleteClient"
        Me.ChkCanDeleteClient.Size = New System.Drawing.Size(132, 17)
        Me.ChkCanDeleteClient.TabIndex = 4
        Me.ChkCanDeleteClient.Text = "Suppression"
        Me.ChkCanDeleteClient.UseVisualStyleBackColor = True
        '
        'GroupBoxDroitPrint
        '
        Me.GroupBoxDroitPrint.Controls.Add(Me.ChkCanPrintPlanning)
        Me.GroupBoxDroitPrint.Controls.Add(Me.ChkCanPrintRapport)
        Me.GroupBoxDroitPrint.Controls.Add(Me.ChkCanPrintContratLoc)
        Me.GroupBoxDroitPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxDroitPrint.Location = New System.Drawing.Point(368, 112)
        Me.GroupBoxDroitPrint.Name = "GroupBoxDroitPrint"
        Me.GroupBoxDroitPrint.Size = New System.Drawing.Size(379, 85)
        Me.GroupBoxDroitPrint.TabIndex = 18
        Me.GroupBoxDroitPrint.TabStop = False
        Me.GroupBoxDroitPrint.Text = "Droits impression et rapport ( contrat, planning...)"
        '
        'ChkCanPrintPlanning
        '
        Me.ChkCanPrintPlanning.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCanPrintPlanning.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCanPrintPlanning.Location = New System.Drawing.Point(208, 31)
        Me.ChkCanPrintPlanning.Name = "ChkCanPrintPlanning"
        Me.ChkCanPrintPlanning.Size = New System.Drawing.Size(125, 17)
        Me.ChkCanPrintPlanning.TabIndex = 5
        Me.ChkCanPrintPlanning.Text = "Impression Planning"
        Me.ChkCanPrintPlanning.UseVisualStyleBackColor = True
        '
        'ChkCanPrintRapport
        '
        Me.ChkCanPrintRapport.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCanPrintRapport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCanPrintRapport.Location = New System.Drawing.Point(15, 31)
        Me.ChkCanPrintRapport.Name = "ChkCanPrintRapport"
        Me.ChkCanPrintRapport.Size = New System.Drawing.Size(187, 17)
        Me.ChkCanPrintRapport.TabIndex = 4
        Me.ChkCanPrintRapport.Text = "Impression rapports et statistiques"
        Me.ChkCanPrintRapport.UseVisualStyleBackColor = True
        '
        'ChkCanPrintContratLoc
        '
        Me.ChkCanPrintContratLoc.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCanPrintContratLoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCanPrintContratLoc.Location = New System.Drawing.Point(15, 54)
        Me.ChkCanPrintContratLoc.Name = "ChkCanPrintContratLoc"
        Me.ChkCanPrintContratLoc.Size = New System.Drawing.Size(187, 17)
        Me.ChkCanPrintContratLoc.TabIndex = 3
        Me.ChkCanPrintContratLoc.Text = "Impression Contrat location"
        Me.ChkCanPrintContratLoc.UseVisualStyleBackColor = True
        '
        'GroupBoxDroitPrincipaux
        '
        Me.GroupBoxDroitPrincipaux.Controls.Add(Me.ChkCanFacturation)
        Me.GroupBoxDroitPrincipaux.Controls.Add(Me.ChkCanPrint)
        Me.GroupBoxDroitPrincipaux.Controls.Add(Me.ChkCanDelete)
        Me.GroupBoxDroitPrincipaux.Controls.Add(Me.ChkIsAdmin)
        Me.GroupBoxDroitPrincipaux.Controls.Add(Me.ChkCanUpdate)
        Me.GroupBoxDroitPrincipaux.Controls.Add(Me.ChkCanParam)
        Me.GroupBoxDroitPrincipaux.Controls.Add(Me.chkCanCreate)
        Me.GroupBoxDroitPrincipaux.Controls.Add(Me.chkCanShow)
        Me.GroupBoxDroitPrincipaux.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxDroitPrincipaux.Location = New System.Drawing.Point(23, 23)
        Me.GroupBoxDroitPrincipaux.Name = "GroupBoxDroitPrincipaux"
        Me.GroupBoxDroitPrincipaux.Size = New System.Drawing.Size(339, 121)
        Me.GroupBoxDroitPrincipaux.TabIndex = 17
        Me.GroupBoxDroitPrincipaux.TabStop = False
        Me.GroupBoxDroitPrincipaux.Text = "Droits principaux ( s'applique sur tout le logiciel )   "
        '
        'ChkCanFacturation
        '
        Me.ChkCanFacturation.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCanFacturation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCanFacturation.Location = New System.Drawing.Point(167, 28)
        Me.ChkCanFacturation.Name = "ChkCanFacturation"
        Me.ChkCanFacturation.Size = New System.Drawing.Size(130, 17)
        Me.ChkCanFacturation.TabIndex = 16
        Me.ChkCanFacturation.Text = "Peut tout facturer"
        Me.ChkCanFacturation.UseVisualStyleBackColor = True
        '
        'ChkCanPrint
        '
        Me.ChkCanPrint.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCanPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCanPrint.Location = New System.Drawing.Point(167, 72)
        Me.ChkCanPrint.Name = "ChkCanPrint"
        Me.ChkCanPrint.Size = New System.Drawing.Size(130, 17)
        Me.ChkCanPrint.TabIndex = 8
        Me.ChkCanPrint.Text = "Peut tout imprimer"
        Me.ChkCanPrint.UseVisualStyleBackColor = True
        '
        'ChkCanDelete
        '
        Me.ChkCanDelete.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCanDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCanDelete.Location = New System.Drawing.Point(167, 50)
        Me.ChkCanDelete.Name = "ChkCanDelete"
        Me.ChkCanDelete.Size = New System.Drawing.Size(130, 17)
        Me.ChkCanDelete.TabIndex = 9
        Me.ChkCanDelete.Text = "Peut tout supprimer"
        Me.ChkCanDelete.UseVisualStyleBackColor = True
        '
        'ChkCanUpdate
        '
        Me.ChkCanUpdate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCanUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCanUpdate.Location = New System.Drawing.Point(15, 95)
        Me.ChkCanUpdate.Name = "ChkCanUpdate"
        Me.ChkCanUpdate.Size = New System.Drawing.Size(130, 17)
        Me.ChkCanUpdate.TabIndex = 10
        Me.ChkCanUpdate.Text = "Peut tout modifier "
        Me.ChkCanUpdate.UseVisualStyleBackColor = True
        '
        'ChkCanParam
        '
        Me.ChkCanParam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCanParam.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCanParam.Location = New System.Drawing.Point(167, 95)
        Me.ChkCanParam.Name = "ChkCanParam"
        Me.ChkCanParam.Size = New System.Drawing.Size(130, 17)
        Me.ChkCanParam.TabIndex = 15
        Me.ChkCanParam.Text = "Peut tout paramétrer"
        Me.ChkCanParam.UseVisualStyleBackColor = True
        '
        'chkCanCreate
        '
        Me.chkCanCreate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCanCreate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCanCreate.Location = New System.Drawing.Point(15, 72)
        Me.chkCanCreate.Name = "chkCanCreate"
        Me.chkCanCreate.Size = New System.Drawing.Size(130, 17)
        Me.chkCanCreate.TabIndex = 11
        Me.chkCanCreate.Text = "Peut tout créer "
        Me.chkCanCreate.UseVisualStyleBackColor = True
        '
        'chkCanShow
        '
        Me.chkCanShow.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCanShow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCanShow.Location = New System.Drawing.Point(15, 50)
        Me.chkCanShow.Name = "chkCanShow"
        Me.chkCanShow.Size = New System.Drawing.Size(130, 17)
        Me.chkCanShow.TabIndex = 12
        Me.chkCanShow.Text = "Peut tout visualiser"
        Me.chkCanShow.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ChkCanShowItem)
        Me.GroupBox2.Controls.Add(Me.ChkCanCreateItem)
        Me.GroupBox2.Controls.Add(Me.ChkCanUpdateItem)
        Me.GroupBox2.Controls.Add(Me.ChkCanDeleteItem)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(23, 227)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(339, 72)
        Me.GroupBox2.TabIndex = 17
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Droits sur éléments louables ( matériel, bien immo,...)"
        '
        'ChkCanShowItem
        '
        Me.ChkCanShowItem.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCanShowItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCanShowItem.Location = New System.Drawing.Point(19, 25)
        Me.ChkCanShowItem.Name = "ChkCanShowItem"
        Me.ChkCanShowItem.Size = New System.Drawing.Size(126, 17)
        Me.ChkCanShowItem.TabIndex = 3
        Me.ChkCanShowItem.Text = "Visualisation"
        Me.ChkCanShowItem.UseVisualStyleBackColor = True
        '
        'ChkCanCreateItem
        '
        Me.ChkCanCreateItem.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCanCreateItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCanCreateItem.Location = New System.Drawing.Point(19, 48)
        Me.ChkCanCreateItem.Name = "ChkCanCreateItem"
        Me.ChkCanCreateItem.Size = New System.Drawing.Size(126, 17)
        Me.ChkCanCreateItem.TabIndex = 6
        Me.ChkCanCreateItem.Text = "Création"
        Me.ChkCanCreateItem.UseVisualStyleBackColor = True
        '
        'ChkCanUpdateItem
        '
        Me.ChkCanUpdateItem.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCanUpdateItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCanUpdateItem.Location = New System.Drawing.Point(167, 25)
        Me.ChkCanUpdateItem.Name = "ChkCanUpdateItem"
        Me.ChkCanUpdateItem.Size = New System.Drawing.Size(130, 17)
        Me.ChkCanUpdateItem.TabIndex = 5
        Me.ChkCanUpdateItem.Text = "Modification"
        Me.ChkCanUpdateItem.UseVisualStyleBackColor = True
        '
        'ChkCanDeleteItem
        '
        Me.ChkCanDeleteItem.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCanDeleteItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCanDeleteItem.Location = New System.Drawing.Point(167, 48)
        Me.ChkCanDeleteItem.Name = "ChkCanDeleteItem"
        Me.ChkCanDeleteItem.Size = New System.Drawing.Size(130, 17)
        Me.ChkCanDeleteItem.TabIndex = 4
        Me.ChkCanDeleteItem.Text = "Suppression"
        Me.ChkCanDeleteItem.UseVisualStyleBackColor = True
        '
        'GroupBoxDroitEvt
        '
        Me.GroupBoxDroitEvt.Controls.Add(Me.ChkCanShowEvt)
        Me.GroupBoxDroitEvt.Controls.Add(Me.ChkCanCreateEvt)
        Me.GroupBoxDroitEvt.Controls.Add(Me.ChkCanUpdateEvt)
        Me.GroupBoxDroitEvt.Controls.Add(Me.ChkCanDeleteEvt)
        Me.GroupBoxDroitEvt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxDroitEvt.Location = New System.Drawing.Point(23, 150)
        Me.GroupBoxDroitEvt.Name = "GroupBoxDroitEvt"
        Me.GroupBoxDroitEvt.Size = New System.Drawing.Size(339, 71)
        Me.GroupBoxDroitEvt.TabIndex = 16
        Me.GroupBoxDroitEvt.TabStop = False
        Me.GroupBoxDroitEvt.Text = "Droits sur évenements ( location, livraison...)   "
        '
        'ChkCanShowEvt
        '
        Me.ChkCanShowEvt.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCanShowEvt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCanShowEvt.Location = New System.Drawing.Point(15, 24)
        Me.ChkCanShowEvt.Name = "ChkCanShowEvt"
        Me.ChkCanShowEvt.Size = New System.Drawing.Size(130, 17)
        Me.ChkCanShowEvt.TabIndex = 3
        Me.ChkCanShowEvt.Text = "Visualisation"
        Me.ChkCanShowEvt.UseVisualStyleBackColor = True
        '
        'ChkCanCreateEvt
        '
        Me.ChkCanCreateEvt.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCanCreateEvt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCanCreateEvt.Location = New System.Drawing.Point(15, 47)
        Me.ChkCanCreateEvt.Name = "ChkCanCreateEvt"
        Me.ChkCanCreateEvt.Size = New System.Drawing.Size(130, 17)
        Me.ChkCanCreateEvt.TabIndex = 6
        Me.ChkCanCreateEvt.Text = "Création"
        Me.ChkCanCreateEvt.UseVisualStyleBackColor = True
        '
        'ChkCanUpdateEvt
        '
        Me.ChkCanUpdateEvt.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCanUpdateEvt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCanUpdateEvt.Location = New System.Drawing.Point(167, 24)
        Me.ChkCanUpdateEvt.Name = "ChkCanUpdateEvt"
        Me.ChkCanUpdateEvt.Size = New System.Drawing.Size(132, 17)
        Me.ChkCanUpdateEvt.TabIndex = 5
        Me.ChkCanUpdateEvt.Text = "Modification"
        Me.ChkCanUpdateEvt.UseVisualStyleBackColor = True
        '
        'ChkCanDeleteEvt
        '
        Me.ChkCanDeleteEvt.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCanDeleteEvt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCanDeleteEvt.Location = New System.Drawing.Point(167, 47)
        Me.ChkCanDeleteEvt.Name = "ChkCanDeleteEvt"
        Me.ChkCanDeleteEvt.Size = New System.Drawing.Size(132, 17)
        Me.ChkCanDeleteEvt.TabIndex = 4
        Me.ChkCanDeleteEvt.Text = "Suppression"
        Me.ChkCanDeleteEvt.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.txtNomPrenom)
        Me.GroupBox3.Controls.Add(Me.txtIdUser)
        Me.GroupBox3.Controls.Add(Me.txtPassword)
        Me.GroupBox3.Controls.Add(Me.lblIdUser)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.txtLogin)
        Me.GroupBox3.Location = New System.Drawing.Point(21, 4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(753, 54)
        Me.GroupBox3.TabIndex = 17
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Utilisateur"
        '
        'CtrlUtilisateur
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "CtrlUtilisateur"
        Me.Size = New System.Drawing.Size(791, 474)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBoxDroitPrint.ResumeLayout(False)
        Me.GroupBoxDroitPrincipaux.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBoxDroitEvt.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents ChkIsAdmin As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblIdUser As System.Windows.Forms.Label
    Friend WithEvents txtIdUser As System.Windows.Forms.TextBox
    Friend WithEvents txtNomPrenom As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtLogin As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkCanShow As System.Windows.Forms.CheckBox
    Friend WithEvents chkCanCreate As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCanUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCanDelete As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCanPrint As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCanCreateEvt As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCanUpdateEvt As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCanDeleteEvt As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCanShowEvt As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCanParam As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxDroitPrincipaux As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ChkCanShowItem As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCanCreateItem As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCanUpdateItem As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCanDeleteItem As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxDroitEvt As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxDroitPrint As System.Windows.Forms.GroupBox
    Friend WithEvents ChkCanPrintContratLoc As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents ChkCanShowClient As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCanCreateClient As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCanUpdateClient As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCanDeleteClient As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCanPrintRapport As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents ChkCanFactPeriodeNonFacturee As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCanFactLigneManuelle As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCanFactCaution As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCanPrintPlanning As System.Windows.Forms.CheckBox
    Friend WithEvents chkCanFactTarifItem As System.Windows.Forms.CheckBox
    Friend WithEvents chkCanFactTarifEvt As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCanFacturation As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents ChkCanShowChantier As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCanCreateChantier As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCanUpdateChantier As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCanDeleteChantier As System.Windows.Forms.CheckBox
End Class
