<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlLivraison
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.ChkPlanifAlarme = New System.Windows.Forms.CheckBox()
        Me.GroupBoxAlarme = New System.Windows.Forms.GroupBox()
        Me.CtrlAlarme1 = New galrarix.soltetia.UiLibForm.CtrlAlarme()
        Me.GroupBoxTarifLivr = New System.Windows.Forms.GroupBox()
        Me.CtrlTarification1 = New galrarix.soltetia.UiLibForm.CtrlTarificationLivraison()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CboModeleTarification1 = New galrarix.soltetia.UiLibForm.CboModeleTarification()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBoxAddressLivr = New System.Windows.Forms.GroupBox()
        Me.CboPays1 = New galrarix.soltetia.UiLibForm.CboPays()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.CtrlInfosGPS1 = New galrarix.soltetia.UiLibForm.CtrlInfosGPS()
        Me.ChkClientAdresseLivr = New System.Windows.Forms.CheckBox()
        Me.CboClientALivrer = New galrarix.soltetia.UiLibForm.CboClient()
        Me.txtVilleLivraison = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtCPLivraison = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtRueLivraison = New System.Windows.Forms.TextBox()
        Me.GroupBoxContactLivr = New System.Windows.Forms.GroupBox()
        Me.txtFaxContact = New System.Windows.Forms.MaskedTextBox()
        Me.txtTel2Contact = New System.Windows.Forms.MaskedTextBox()
        Me.txtTel1Contact = New System.Windows.Forms.MaskedTextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtRemarqueContact = New System.Windows.Forms.TextBox()
        Me.CboCiviliteType1 = New galrarix.soltetia.UiLibForm.CboCiviliteType()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtMail2Contact = New System.Windows.Forms.TextBox()
        Me.txtMail1Contact = New System.Windows.Forms.TextBox()
        Me.txtPrenomContact = New System.Windows.Forms.TextBox()
        Me.txtNomContact = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CboChantier1 = New galrarix.soltetia.UiLibForm.CboChantier()
        Me.lblCodeAffectation = New System.Windows.Forms.Label()
        Me.CboClientAFacturer = New galrarix.soltetia.UiLibForm.CboClient()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ChkItemIdentiqueALocation = New System.Windows.Forms.CheckBox()
        Me.LabelElementLoues = New System.Windows.Forms.Label()
        Me.CtrlItemsTV1 = New galrarix.soltetia.UiLibForm.CtrlItemsTV()
        Me.Titre = New System.Windows.Forms.Label()
        Me.txtLibelle = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtRemarque = New System.Windows.Forms.TextBox()
        Me.CtrlDateTimeAller = New galrarix.soltetia.UiLibForm.CtrlDateTimePiker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CtrlDateTimeRetour = New galrarix.soltetia.UiLibForm.CtrlDateTimePiker()
        Me.CboVehiculeLivraison1 = New galrarix.soltetia.UiLibForm.CboVehiculeLivraison()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtIdLivraison = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TabLivraison = New System.Windows.Forms.TabControl()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.ChkUseTarification = New System.Windows.Forms.CheckBox()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblMessModifInterdite = New System.Windows.Forms.Label()
        Me.TabPage4.SuspendLayout()
        Me.GroupBoxAlarme.SuspendLayout()
        Me.GroupBoxTarifLivr.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBoxAddressLivr.SuspendLayout()
        Me.GroupBoxContactLivr.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabLivraison.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage4.Controls.Add(Me.ChkPlanifAlarme)
        Me.TabPage4.Controls.Add(Me.GroupBoxAlarme)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(894, 409)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Alarme"
        '
        'ChkPlanifAlarme
        '
        Me.ChkPlanifAlarme.AutoSize = True
        Me.ChkPlanifAlarme.Location = New System.Drawing.Point(22, 21)
        Me.ChkPlanifAlarme.Name = "ChkPlanifAlarme"
        Me.ChkPlanifAlarme.Size = New System.Drawing.Size(297, 19)
        Me.ChkPlanifAlarme.TabIndex = 0
        Me.ChkPlanifAlarme.Text = "Planifier une alarme de rappel pour cette livraison"
        Me.ChkPlanifAlarme.UseVisualStyleBackColor = True
        '
        'GroupBoxAlarme
        '
        Me.GroupBoxAlarme.Controls.Add(Me.CtrlAlarme1)
        Me.GroupBoxAlarme.Enabled = False
        Me.GroupBoxAlarme.Location = New System.Drawing.Point(50, 44)
        Me.GroupBoxAlarme.Name = "GroupBoxAlarme"
        Me.GroupBoxAlarme.Size = New System.Drawing.Size(827, 342)
        Me.GroupBoxAlarme.TabIndex = 33
        Me.GroupBoxAlarme.TabStop = False
        Me.GroupBoxAlarme.Text = "Paramètres alarme"
        '
        'CtrlAlarme1
        '
        Me.CtrlAlarme1.AppContext = Nothing
        Me.CtrlAlarme1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CtrlAlarme1.CurrentAlarme = Nothing
        Me.CtrlAlarme1.CurrentChantier = Nothing
        Me.CtrlAlarme1.EffectueControleDateAlarmeAnterieur = True
        Me.CtrlAlarme1.IdChantierDeImagePlanning = 0
        Me.CtrlAlarme1.Location = New System.Drawing.Point(35, 43)
        Me.CtrlAlarme1.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlAlarme1.Name = "CtrlAlarme1"
        Me.CtrlAlarme1.Size = New System.Drawing.Size(736, 265)
        Me.CtrlAlarme1.TabIndex = 0
        '
        'GroupBoxTarifLivr
        '
        Me.GroupBoxTarifLivr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxTarifLivr.Controls.Add(Me.CtrlTarification1)
        Me.GroupBoxTarifLivr.Controls.Add(Me.Label7)
        Me.GroupBoxTarifLivr.Controls.Add(Me.CboModeleTarification1)
        Me.GroupBoxTarifLivr.Location = New System.Drawing.Point(21, 40)
        Me.GroupBoxTarifLivr.Name = "GroupBoxTarifLivr"
        Me.GroupBoxTarifLivr.Size = New System.Drawing.Size(854, 363)
        Me.GroupBoxTarifLivr.TabIndex = 22
        Me.GroupBoxTarifLivr.TabStop = False
        '
        'CtrlTarification1
        '
        Me.CtrlTarification1.AfficheElementAucun = False
        Me.CtrlTarification1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CtrlTarification1.AppContext = Nothing
        Me.CtrlTarification1.BackColor = System.Drawing.SystemColors.Control
        Me.CtrlTarification1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CtrlTarification1.CtrlActif = True
        Me.CtrlTarification1.CurrentTarification = Nothing
        Me.CtrlTarification1.Location = New System.Drawing.Point(33, 47)
        Me.CtrlTarification1.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlTarification1.MinimumSize = New System.Drawing.Size(362, 300)
        Me.CtrlTarification1.Name = "CtrlTarification1"
        Me.CtrlTarification1.PoucentageReductionDuClient = New Decimal(New Integer() {0, 0, 0, 0})
        Me.CtrlTarification1.Size = New System.Drawing.Size(815, 300)
        Me.CtrlTarification1.TabIndex = 1
        Me.CtrlTarification1.TmpFormule = Nothing
        Me.CtrlTarification1.TypeTotal = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(30, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 15)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Modèle prédéfini"
        '
        'CboModeleTarification1
        '
        Me.CboModeleTarification1.Location = New System.Drawing.Point(137, 16)
        Me.CboModeleTarification1.Margin = New System.Windows.Forms.Padding(4)
        Me.CboModeleTarification1.Name = "CboModeleTarification1"
        Me.CboModeleTarification1.ShowElementAucun = True
        Me.CboModeleTarification1.Size = New System.Drawing.Size(285, 23)
        Me.CboModeleTarification1.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.GroupBoxAddressLivr)
        Me.TabPage3.Controls.Add(Me.GroupBoxContactLivr)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(894, 409)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Coordonnées"
        '
        'GroupBoxAddressLivr
        '
        Me.GroupBoxAddressLivr.Controls.Add(Me.CboPays1)
        Me.GroupBoxAddressLivr.Controls.Add(Me.Label20)
        Me.GroupBoxAddressLivr.Controls.Add(Me.CtrlInfosGPS1)
        Me.GroupBoxAddressLivr.Controls.Add(Me.ChkClientAdresseLivr)
        Me.GroupBoxAddressLivr.Controls.Add(Me.CboClientALivrer)
        Me.GroupBoxAddressLivr.Controls.Add(Me.txtVilleLivraison)
        Me.GroupBoxAddressLivr.Controls.Add(Me.Label4)
        Me.GroupBoxAddressLivr.Controls.Add(Me.Label13)
        Me.GroupBoxAddressLivr.Controls.Add(Me.txtCPLivraison)
        Me.GroupBoxAddressLivr.Controls.Add(Me.Label5)
        Me.GroupBoxAddressLivr.Controls.Add(Me.txtRueLivraison)
        Me.GroupBoxAddressLivr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxAddressLivr.Location = New System.Drawing.Point(24, 26)
        Me.GroupBoxAddressLivr.Name = "GroupBoxAddressLivr"
        Me.GroupBoxAddressLivr.Size = New System.Drawing.Size(844, 160)
        Me.GroupBoxAddressLivr.TabIndex = 24
        Me.GroupBoxAddressLivr.TabStop = False
        Me.GroupBoxAddressLivr.Text = "Adresse livraison"
        '
        'CboPays1
        '
        Me.CboPays1.Location = New System.Drawing.Point(105, 127)
        Me.CboPays1.Margin = New System.Windows.Forms.Padding(4)
        Me.CboPays1.Name = "CboPays1"
        Me.CboPays1.ShowElementAucun = True
        Me.CboPays1.Size = New System.Drawing.Size(227, 23)
        Me.CboPays1.TabIndex = 39
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(42, 131)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(39, 16)
        Me.Label20.TabIndex = 38
        Me.Label20.Text = "Pays"
        '
        'CtrlInfosGPS1
        '
        Me.CtrlInfosGPS1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CtrlInfosGPS1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtrlInfosGPS1.Location = New System.Drawing.Point(555, 35)
        Me.CtrlInfosGPS1.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlInfosGPS1.Name = "CtrlInfosGPS1"
        Me.CtrlInfosGPS1.Size = New System.Drawing.Size(249, 112)
        Me.CtrlInfosGPS1.TabIndex = 6
        '
        'ChkClientAdresseLivr
        '
        Me.ChkClientAdresseLivr.AutoSize = True
        Me.ChkClientAdresseLivr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkClientAdresseLivr.Location = New System.Drawing.Point(45, 25)
        Me.ChkClientAdresseLivr.Name = "ChkClientAdresseLivr"
        Me.ChkClientAdresseLivr.Size = New System.Drawing.Size(190, 20)
        Me.ChkClientAdresseLivr.TabIndex = 37
        Me.ChkClientAdresseLivr.Text = "Livrer chez un client existant"
        Me.ChkClientAdresseLivr.UseVisualStyleBackColor = True
        '
        'CboClientALivrer
        '
        Me.CboClientALivrer.Enabled = False
        Me.CboClientALivrer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboClientALivrer.Location = New System.Drawing.Point(250, 21)
        Me.CboClientALivrer.Margin = New System.Windows.Forms.Padding(4)
        Me.CboClientALivrer.Name = "CboClientALivrer"
        Me.CboClientALivrer.ShowElementAucun = True
        Me.CboClientALivrer.ShowTousLesElements = False
        Me.CboClientALivrer.Size = New System.Drawing.Size(264, 23)
        Me.CboClientALivrer.TabIndex = 0
        '
        'txtVilleLivraison
        '
        Me.txtVilleLivraison.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVilleLivraison.Location = New System.Drawing.Point(250, 101)
        Me.txtVilleLivraison.Name = "txtVilleLivraison"
        Me.txtVilleLivraison.Size = New System.Drawing.Size(271, 21)
        Me.txtVilleLivraison.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(210, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 16)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Ville"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(42, 104)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(26, 16)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "CP"
        '
        'txtCPLivraison
        '
        Me.txtCPLivraison.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCPLivraison.Location = New System.Drawing.Point(105, 101)
        Me.txtCPLivraison.Name = "txtCPLivraison"
        Me.txtCPLivraison.Size = New System.Drawing.Size(81, 21)
        Me.txtCPLivraison.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(42, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 16)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Rue"
        '
        'txtRueLivraison
        '
        Me.txtRueLivraison.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRueLivraison.Location = New System.Drawing.Point(105, 53)
        Me.txtRueLivraison.Multiline = True
        Me.txtRueLivraison.Name = "txtRueLivraison"
        Me.txtRueLivraison.Size = New System.Drawing.Size(416, 42)
        Me.txtRueLivraison.TabIndex = 1
        '
        'GroupBoxContactLivr
        '
        Me.GroupBoxContactLivr.Controls.Add(Me.txtFaxContact)
        Me.GroupBoxContactLivr.Controls.Add(Me.txtTel2Contact)
        Me.GroupBoxContactLivr.Controls.Add(Me.txtTel1Contact)
        Me.GroupBoxContactLivr.Controls.Add(Me.Label10)
        Me.GroupBoxContactLivr.Controls.Add(Me.txtRemarqueContact)
        Me.GroupBoxContactLivr.Controls.Add(Me.CboCiviliteType1)
        Me.GroupBoxContactLivr.Controls.Add(Me.Label21)
        Me.GroupBoxContactLivr.Controls.Add(Me.txtMail2Contact)
        Me.GroupBoxContactLivr.Controls.Add(Me.txtMail1Contact)
        Me.GroupBoxContactLivr.Controls.Add(Me.txtPrenomContact)
        Me.GroupBoxContactLivr.Controls.Add(Me.txtNomContact)
        Me.GroupBoxContactLivr.Controls.Add(Me.Label19)
        Me.GroupBoxContactLivr.Controls.Add(Me.Label18)
        Me.GroupBoxContactLivr.Controls.Add(Me.Label17)
        Me.GroupBoxContactLivr.Controls.Add(Me.Label16)
        Me.GroupBoxContactLivr.Controls.Add(Me.Label15)
        Me.GroupBoxContactLivr.Controls.Add(Me.Label14)
        Me.GroupBoxContactLivr.Controls.Add(Me.Label12)
        Me.GroupBoxContactLivr.Location = New System.Drawing.Point(24, 192)
        Me.GroupBoxContactLivr.Name = "GroupBoxContactLivr"
        Me.GroupBoxContactLivr.Size = New System.Drawing.Size(844, 211)
        Me.GroupBoxContactLivr.TabIndex = 21
        Me.GroupBoxContactLivr.TabStop = False
        Me.GroupBoxContactLivr.Text = "Contact livraison"
        '
        'txtFaxContact
        '
        Me.txtFaxContact.Location = New System.Drawing.Point(468, 85)
        Me.txtFaxContact.Mask = "00 00 00 00 00"
        Me.txtFaxContact.Name = "txtFaxContact"
        Me.txtFaxContact.Size = New System.Drawing.Size(81, 20)
        Me.txtFaxContact.TabIndex = 5
        '
        'txtTel2Contact
        '
        Me.txtTel2Contact.Location = New System.Drawing.Point(304, 85)
        Me.txtTel2Contact.Mask = "00 00 00 00 00"
        Me.txtTel2Contact.Name = "txtTel2Contact"
        Me.txtTel2Contact.Size = New System.Drawing.Size(81, 20)
        Me.txtTel2Contact.TabIndex = 4
        '
        'txtTel1Contact
        '
        Me.txtTel1Contact.Location = New System.Drawing.Point(105, 85)
        Me.txtTel1Contact.Mask = "00 00 00 00 00"
        Me.txtTel1Contact.Name = "txtTel1Contact"
        Me.txtTel1Contact.Size = New System.Drawing.Size(81, 20)
        Me.txtTel1Contact.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(42, 145)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(248, 30)
        Me.Label10.TabIndex = 32
        Me.Label10.Text = "Remarque concernant contact ou livraison " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(remarque sera affichée sur co" & _
    "ntrat location)"
        '
        'txtRemarqueContact
        '
        Me.txtRemarqueContact.Location = New System.Drawing.Point(296, 142)
        Me.txtRemarqueContact.Multiline = True
        Me.txtRemarqueContact.Name = "txtRemarqueContact"
        Me.txtRemarqueContact.Size = New System.Drawing.Size(480, 53)
        Me.txtRemarqueContact.TabIndex = 8
        '
        'CboCiviliteType1
        '
        Me.CboCiviliteType1.Location = New System.Drawing.Point(105, 27)
        Me.CboCiviliteType1.Margin = New System.Windows.Forms.Padding(4)
        Me.CboCiviliteType1.Name = "CboCiviliteType1"
        Me.CboCiviliteType1.ShowElementAucun = True
        Me.CboCiviliteType1.Size = New System.Drawing.Size(124, 23)
        Me.CboCiviliteType1.TabIndex = 0
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(44, 34)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(42, 15)
        Me.Label21.TabIndex = 29
        Me.Label21.Text = "Civilité"
        '
        'txtMail2Contact
        '
        Me.txtMail2Contact.Location = New System.Drawing.Point(468, 112)
        Me.txtMail2Contact.Name = "txtMail2Contact"
        Me.txtMail2Contact.Size = New System.Drawing.Size(307, 20)
        Me.txtMail2Contact.TabIndex = 7
        '
        'txtMail1Contact
        '
        Me.txtMail1Contact.Location = New System.Drawing.Point(105, 111)
        Me.txtMail1Contact.Name = "txtMail1Contact"
        Me.txtMail1Contact.Size = New System.Drawing.Size(280, 20)
        Me.txtMail1Contact.TabIndex = 6
        '
        'txtPrenomContact
        '
        Me.txtPrenomContact.Location = New System.Drawing.Point(468, 62)
        Me.txtPrenomContact.Name = "txtPrenomContact"
        Me.txtPrenomContact.Size = New System.Drawing.Size(307, 20)
        Me.txtPrenomContact.TabIndex = 2
        '
        'txtNomContact
        '
        Me.txtNomContact.Location = New System.Drawing.Point(105, 59)
        Me.txtNomContact.Name = "txtNomContact"
        Me.txtNomContact.Size = New System.Drawing.Size(280, 20)
        Me.txtNomContact.TabIndex = 1
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(42, 112)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(38, 15)
        Me.Label19.TabIndex = 17
        Me.Label19.Text = "Mail1"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(410, 88)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(27, 15)
        Me.Label18.TabIndex = 16
        Me.Label18.Text = "Fax"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(410, 115)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(38, 15)
        Me.Label17.TabIndex = 15
        Me.Label17.Text = "Mail2"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(410, 65)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(51, 15)
        Me.Label16.TabIndex = 14
        Me.Label16.Text = "Prénom"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(44, 88)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(31, 15)
        Me.Label15.TabIndex = 13
        Me.Label15.Text = "Tel1"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(238, 88)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(31, 15)
        Me.Label14.TabIndex = 12
        Me.Label14.Text = "Tel2"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(44, 58)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(34, 15)
        Me.Label12.TabIndex = 11
        Me.Label12.Text = "Nom"
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(894, 409)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Paramètres"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CboChantier1)
        Me.GroupBox2.Controls.Add(Me.lblCodeAffectation)
        Me.GroupBox2.Controls.Add(Me.CboClientAFacturer)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.ChkItemIdentiqueALocation)
        Me.GroupBox2.Controls.Add(Me.LabelElementLoues)
        Me.GroupBox2.Controls.Add(Me.CtrlItemsTV1)
        Me.GroupBox2.Controls.Add(Me.Titre)
        Me.GroupBox2.Controls.Add(Me.txtLibelle)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtRemarque)
        Me.GroupBox2.Controls.Add(Me.CtrlDateTimeAller)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.CtrlDateTimeRetour)
        Me.GroupBox2.Controls.Add(Me.CboVehiculeLivraison1)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txtIdLivraison)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(15, 9)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(864, 387)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'CboChantier1
        '
        Me.CboChantier1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboChantier1.BlockEnvoiEvtCboSelected = False
        Me.CboChantier1.IdAgence = 0
        Me.CboChantier1.Location = New System.Drawing.Point(619, 36)
        Me.CboChantier1.Margin = New System.Windows.Forms.Padding(4)
        Me.CboChantier1.Name = "CboChantier1"
        Me.CboChantier1.ShowElementAucun = True
        Me.CboChantier1.ShowTousLesElements = False
        Me.CboChantier1.Size = New System.Drawing.Size(227, 23)
        Me.CboChantier1.TabIndex = 69
        '
        'lblCodeAffectation
        '
        Me.lblCodeAffectation.AutoSize = True
        Me.lblCodeAffectation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodeAffectation.Location = New System.Drawing.Point(616, 20)
        Me.lblCodeAffectation.Name = "lblCodeAffectation"
        Me.lblCodeAffectation.Size = New System.Drawing.Size(164, 16)
        Me.lblCodeAffectation.TabIndex = 68
        Me.lblCodeAffectation.Text = "Code Affaire / Chantier"
        '
        'CboClientAFacturer
        '
        Me.CboClientAFacturer.Location = New System.Drawing.Point(131, 148)
        Me.CboClientAFacturer.Margin = New System.Windows.Forms.Padding(4)
        Me.CboClientAFacturer.Name = "CboClientAFacturer"
        Me.CboClientAFacturer.ShowElementAucun = True
        Me.CboClientAFacturer.ShowTousLesElements = False
        Me.CboClientAFacturer.Size = New System.Drawing.Size(253, 23)
        Me.CboClientAFacturer.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(23, 152)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(92, 15)
        Me.Label6.TabIndex = 66
        Me.Label6.Text = "Client à facturer"
        '
        'ChkItemIdentiqueALocation
        '
        Me.ChkItemIdentiqueALocation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ChkItemIdentiqueALocation.AutoSize = True
        Me.ChkItemIdentiqueALocation.Location = New System.Drawing.Point(415, 100)
        Me.ChkItemIdentiqueALocation.Name = "ChkItemIdentiqueALocation"
        Me.ChkItemIdentiqueALocation.Size = New System.Drawing.Size(205, 19)
        Me.ChkItemIdentiqueALocation.TabIndex = 8
        Me.ChkItemIdentiqueALocation.Text = "Livrer les éléments de la location"
        Me.ChkItemIdentiqueALocation.UseVisualStyleBackColor = True
        Me.ChkItemIdentiqueALocation.Visible = False
        '
        'LabelElementLoues
        '
        Me.LabelElementLoues.AutoSize = True
        Me.LabelElementLoues.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelElementLoues.Location = New System.Drawing.Point(412, 76)
        Me.LabelElementLoues.Name = "LabelElementLoues"
        Me.LabelElementLoues.Size = New System.Drawing.Size(124, 16)
        Me.LabelElementLoues.TabIndex = 64
        Me.LabelElementLoues.Text = "Eléments à livrer"
        '
        'CtrlItemsTV1
        '
        Me.CtrlItemsTV1.AfficheAccessoire = True
        Me.CtrlItemsTV1.AfficheNodeTousLesElements = False
        Me.CtrlItemsTV1.AfficherUniquementGroupItem = False
        Me.CtrlItemsTV1.AfficherUniquementItemDisplayed = True
        Me.CtrlItemsTV1.AppContext = Nothing
        Me.CtrlItemsTV1.AutorisePro = False
        Me.CtrlItemsTV1.CurrentChantier = Nothing
        Me.CtrlItemsTV1.InterdireModifTV = False
        Me.CtrlItemsTV1.ItemGroupTypes = Nothing
        Me.CtrlItemsTV1.Location = New System.Drawing.Point(415, 123)
        Me.CtrlItemsTV1.lstRestrictionIdItemInTV = Nothing
        Me.CtrlItemsTV1.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlItemsTV1.Name = "CtrlItemsTV1"
        Me.CtrlItemsTV1.Size = New System.Drawing.Size(431, 243)
        Me.CtrlItemsTV1.TabIndex = 9
        '
        'Titre
        '
        Me.Titre.AutoSize = True
        Me.Titre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Titre.Location = New System.Drawing.Point(23, 42)
        Me.Titre.Name = "Titre"
        Me.Titre.Size = New System.Drawing.Size(40, 16)
        Me.Titre.TabIndex = 34
        Me.Titre.Text = "Titre"
        '
        'txtLibelle
        '
        Me.txtLibelle.Location = New System.Drawing.Point(131, 39)
        Me.txtLibelle.MaxLength = 99
        Me.txtLibelle.Name = "txtLibelle"
        Me.txtLibelle.Size = New System.Drawing.Size(463, 20)
        Me.txtLibelle.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(23, 221)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 35)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "Remarque livraison"
        '
        'txtRemarque
        '
        Me.txtRemarque.Location = New System.Drawing.Point(131, 217)
        Me.txtRemarque.Multiline = True
        Me.txtRemarque.Name = "txtRemarque"
        Me.txtRemarque.Size = New System.Drawing.Size(253, 149)
        Me.txtRemarque.TabIndex = 7
        '
        'CtrlDateTimeAller
        '
        Me.CtrlDateTimeAller.DTP_DateWidth = 0
        Me.CtrlDateTimeAller.DTP_TimeWidth = 0
        Me.CtrlDateTimeAller.Location = New System.Drawing.Point(131, 76)
        Me.CtrlDateTimeAller.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlDateTimeAller.MinimumSize = New System.Drawing.Size(210, 22)
        Me.CtrlDateTimeAller.ModeDateSeule = False
        Me.CtrlDateTimeAller.ModeHeureSeul = False
        Me.CtrlDateTimeAller.Name = "CtrlDateTimeAller"
        Me.CtrlDateTimeAller.ShowUpDownDate = False
        Me.CtrlDateTimeAller.ShowUpDownTime = True
        Me.CtrlDateTimeAller.Size = New System.Drawing.Size(253, 22)
        Me.CtrlDateTimeAller.TabIndex = 2
        Me.CtrlDateTimeAller.TypeFormatDate = Nothing
        Me.CtrlDateTimeAller.TypeFormatTime = Nothing
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(23, 76)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Date aller"
        '
        'CtrlDateTimeRetour
        '
        Me.CtrlDateTimeRetour.DTP_DateWidth = 0
        Me.CtrlDateTimeRetour.DTP_TimeWidth = 0
        Me.CtrlDateTimeRetour.Location = New System.Drawing.Point(131, 104)
        Me.CtrlDateTimeRetour.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlDateTimeRetour.ModeDateSeule = False
        Me.CtrlDateTimeRetour.ModeHeureSeul = False
        Me.CtrlDateTimeRetour.Name = "CtrlDateTimeRetour"
        Me.CtrlDateTimeRetour.ShowUpDownDate = False
        Me.CtrlDateTimeRetour.ShowUpDownTime = True
        Me.CtrlDateTimeRetour.Size = New System.Drawing.Size(224, 22)
        Me.CtrlDateTimeRetour.TabIndex = 3
        Me.CtrlDateTimeRetour.TypeFormatDate = Nothing
        Me.CtrlDateTimeRetour.TypeFormatTime = Nothing
        '
        'CboVehiculeLivraison1
        '
        Me.CboVehiculeLivraison1.Location = New System.Drawing.Point(131, 177)
        Me.CboVehiculeLivraison1.Margin = New System.Windows.Forms.Padding(4)
        Me.CboVehiculeLivraison1.Name = "CboVehiculeLivraison1"
        Me.CboVehiculeLivraison1.ShowElementAucun = True
        Me.CboVehiculeLivraison1.Size = New System.Drawing.Size(253, 23)
        Me.CboVehiculeLivraison1.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(23, 112)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(91, 16)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Date Retour"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(23, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(73, 15)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "N° Livraison"
        '
        'txtIdLivraison
        '
        Me.txtIdLivraison.Location = New System.Drawing.Point(131, 13)
        Me.txtIdLivraison.Name = "txtIdLivraison"
        Me.txtIdLivraison.ReadOnly = True
        Me.txtIdLivraison.Size = New System.Drawing.Size(115, 20)
        Me.txtIdLivraison.TabIndex = 13
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 180)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(102, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Véhicule livraison"
        '
        'Label11
        '
        Me.Label11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.BackColor = System.Drawing.Color.OrangeRed
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(3, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(902, 45)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Livraison"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabLivraison
        '
        Me.TabLivraison.Controls.Add(Me.TabPage1)
        Me.TabLivraison.Controls.Add(Me.TabPage3)
        Me.TabLivraison.Controls.Add(Me.TabPage4)
        Me.TabLivraison.Controls.Add(Me.TabPage5)
        Me.TabLivraison.Location = New System.Drawing.Point(15, 53)
        Me.TabLivraison.Name = "TabLivraison"
        Me.TabLivraison.SelectedIndex = 0
        Me.TabLivraison.Size = New System.Drawing.Size(902, 435)
        Me.TabLivraison.TabIndex = 34
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage5.Controls.Add(Me.ChkUseTarification)
        Me.TabPage5.Controls.Add(Me.GroupBoxTarifLivr)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(894, 409)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Tarification"
        '
        'ChkUseTarification
        '
        Me.ChkUseTarification.AutoSize = True
        Me.ChkUseTarification.Checked = True
        Me.ChkUseTarification.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkUseTarification.Location = New System.Drawing.Point(21, 17)
        Me.ChkUseTarification.Name = "ChkUseTarification"
        Me.ChkUseTarification.Size = New System.Drawing.Size(250, 19)
        Me.ChkUseTarification.TabIndex = 0
        Me.ChkUseTarification.Text = "Définir une tarification pour cette livraison"
        Me.ChkUseTarification.UseVisualStyleBackColor = True
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblMessModifInterdite)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Location = New System.Drawing.Point(8, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(912, 490)
        Me.Panel1.TabIndex = 35
        '
        'lblMessModifInterdite
        '
        Me.lblMessModifInterdite.BackColor = System.Drawing.Color.OrangeRed
        Me.lblMessModifInterdite.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessModifInterdite.ForeColor = System.Drawing.Color.Red
        Me.lblMessModifInterdite.Location = New System.Drawing.Point(10, 0)
        Me.lblMessModifInterdite.Name = "lblMessModifInterdite"
        Me.lblMessModifInterdite.Size = New System.Drawing.Size(895, 13)
        Me.lblMessModifInterdite.TabIndex = 2
        Me.lblMessModifInterdite.Text = "modif interdite"
        Me.lblMessModifInterdite.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CtrlLivraison
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabLivraison)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "CtrlLivraison"
        Me.Size = New System.Drawing.Size(927, 509)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.GroupBoxAlarme.ResumeLayout(False)
        Me.GroupBoxTarifLivr.ResumeLayout(False)
        Me.GroupBoxTarifLivr.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBoxAddressLivr.ResumeLayout(False)
        Me.GroupBoxAddressLivr.PerformLayout()
        Me.GroupBoxContactLivr.ResumeLayout(False)
        Me.GroupBoxContactLivr.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TabLivraison.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBoxTarifLivr As System.Windows.Forms.GroupBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBoxAlarme As System.Windows.Forms.GroupBox
    Friend WithEvents CtrlAlarme1 As galrarix.soltetia.UiLibForm.CtrlAlarme
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents CtrlDateTimeAller As galrarix.soltetia.UiLibForm.CtrlDateTimePiker
    Friend WithEvents txtRemarque As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxContactLivr As System.Windows.Forms.GroupBox
    Friend WithEvents CboCiviliteType1 As galrarix.soltetia.UiLibForm.CboCiviliteType
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtMail2Contact As System.Windows.Forms.TextBox
    Friend WithEvents txtMail1Contact As System.Windows.Forms.TextBox
    Friend WithEvents txtPrenomContact As System.Windows.Forms.TextBox
    Friend WithEvents txtNomContact As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents CtrlDateTimeRetour As galrarix.soltetia.UiLibForm.CtrlDateTimePiker
    Friend WithEvents CboVehiculeLivraison1 As galrarix.soltetia.UiLibForm.CboVehiculeLivraison
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtIdLivraison As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TabLivraison As System.Windows.Forms.TabControl
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Titre As System.Windows.Forms.Label
    Friend WithEvents txtLibelle As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents ChkPlanifAlarme As System.Windows.Forms.CheckBox
    Friend WithEvents ChkUseTarification As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CboModeleTarification1 As galrarix.soltetia.UiLibForm.CboModeleTarification
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtRemarqueContact As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CtrlItemsTV1 As galrarix.soltetia.UiLibForm.CtrlItemsTV
    Friend WithEvents ChkItemIdentiqueALocation As System.Windows.Forms.CheckBox
    Friend WithEvents LabelElementLoues As System.Windows.Forms.Label
    Friend WithEvents CtrlTarification1 As galrarix.soltetia.UiLibForm.CtrlTarificationLivraison
    Friend WithEvents CboClientAFacturer As galrarix.soltetia.UiLibForm.CboClient
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBoxAddressLivr As System.Windows.Forms.GroupBox
    Friend WithEvents ChkClientAdresseLivr As System.Windows.Forms.CheckBox
    Friend WithEvents CboClientALivrer As galrarix.soltetia.UiLibForm.CboClient
    Friend WithEvents txtVilleLivraison As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtCPLivraison As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtRueLivraison As System.Windows.Forms.TextBox
    Friend WithEvents CtrlInfosGPS1 As galrarix.soltetia.UiLibForm.CtrlInfosGPS
    Friend WithEvents lblMessModifInterdite As System.Windows.Forms.Label
    Friend WithEvents txtFaxContact As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtTel2Contact As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtTel1Contact As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblCodeAffectation As System.Windows.Forms.Label
    Friend WithEvents CboChantier1 As galrarix.soltetia.UiLibForm.CboChantier
    Friend WithEvents CboPays1 As galrarix.soltetia.UiLibForm.CboPays
    Friend WithEvents Label20 As System.Windows.Forms.Label

End Class
