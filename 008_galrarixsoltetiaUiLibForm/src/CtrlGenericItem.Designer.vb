<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlGenericItem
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

    'Requise par le Concepteur de formulaires Windows
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur de formulaires Windows
    'Elle peut être modifiée à l'aide du Concepteur de formulaires Windows.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.txtLibelle = New System.Windows.Forms.TextBox()
        Me.lblLibelle = New System.Windows.Forms.Label()
        Me.txtValueChamp8 = New System.Windows.Forms.TextBox()
        Me.txtValueChamp7 = New System.Windows.Forms.TextBox()
        Me.txtValueChamp6 = New System.Windows.Forms.TextBox()
        Me.txtValueChamp5 = New System.Windows.Forms.TextBox()
        Me.txtValueChamp4 = New System.Windows.Forms.TextBox()
        Me.txtValueChamp3 = New System.Windows.Forms.TextBox()
        Me.txtValueChamp2 = New System.Windows.Forms.TextBox()
        Me.txtValueChamp1 = New System.Windows.Forms.TextBox()
        Me.LabelChamp8 = New System.Windows.Forms.Label()
        Me.LabelChamp7 = New System.Windows.Forms.Label()
        Me.LabelChamp6 = New System.Windows.Forms.Label()
        Me.LabelChamp5 = New System.Windows.Forms.Label()
        Me.LabelChamp4 = New System.Windows.Forms.Label()
        Me.LabelChamp3 = New System.Windows.Forms.Label()
        Me.LabelChamp2 = New System.Windows.Forms.Label()
        Me.LabelChamp1 = New System.Windows.Forms.Label()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.TxtRemarqueGenericItem = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CtrlItemTarif1 = New galrarix.soltetia.UiLibForm.CtrlItemTarifMulti()
        Me.txtIdItem = New System.Windows.Forms.TextBox()
        Me.lblIdItem = New System.Windows.Forms.Label()
        Me.txtReference = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CboYesNoLoc1 = New galrarix.soltetia.UiLibForm.CboYesNo()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtOptionAchat = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtNbLoyer = New System.Windows.Forms.TextBox()
        Me.txtLoyerSuivant = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt1erLoyer = New System.Windows.Forms.TextBox()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtLibelle
        '
        Me.txtLibelle.Location = New System.Drawing.Point(171, 26)
        Me.txtLibelle.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtLibelle.MaxLength = 50
        Me.txtLibelle.Name = "txtLibelle"
        Me.txtLibelle.Size = New System.Drawing.Size(497, 22)
        Me.txtLibelle.TabIndex = 35
        '
        'lblLibelle
        '
        Me.lblLibelle.AutoSize = True
        Me.lblLibelle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLibelle.Location = New System.Drawing.Point(59, 30)
        Me.lblLibelle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLibelle.Name = "lblLibelle"
        Me.lblLibelle.Size = New System.Drawing.Size(56, 17)
        Me.lblLibelle.TabIndex = 51
        Me.lblLibelle.Text = "Libellé"
        '
        'txtValueChamp8
        '
        Me.txtValueChamp8.Location = New System.Drawing.Point(171, 338)
        Me.txtValueChamp8.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtValueChamp8.MaxLength = 50
        Me.txtValueChamp8.Name = "txtValueChamp8"
        Me.txtValueChamp8.Size = New System.Drawing.Size(257, 22)
        Me.txtValueChamp8.TabIndex = 50
        '
        'txtValueChamp7
        '
        Me.txtValueChamp7.Location = New System.Drawing.Point(171, 306)
        Me.txtValueChamp7.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtValueChamp7.MaxLength = 50
        Me.txtValueChamp7.Name = "txtValueChamp7"
        Me.txtValueChamp7.Size = New System.Drawing.Size(257, 22)
        Me.txtValueChamp7.TabIndex = 49
        '
        'txtValueChamp6
        '
        Me.txtValueChamp6.Location = New System.Drawing.Point(171, 274)
        Me.txtValueChamp6.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtValueChamp6.MaxLength = 50
        Me.txtValueChamp6.Name = "txtValueChamp6"
        Me.txtValueChamp6.Size = New System.Drawing.Size(257, 22)
        Me.txtValueChamp6.TabIndex = 47
        '
        'txtValueChamp5
        '
        Me.txtValueChamp5.Location = New System.Drawing.Point(171, 242)
        Me.txtValueChamp5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtValueChamp5.MaxLength = 50
        Me.txtValueChamp5.Name = "txtValueChamp5"
        Me.txtValueChamp5.Size = New System.Drawing.Size(257, 22)
        Me.txtValueChamp5.TabIndex = 44
        '
        'txtValueChamp4
        '
        Me.txtValueChamp4.Location = New System.Drawing.Point(171, 210)
        Me.txtValueChamp4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtValueChamp4.MaxLength = 50
        Me.txtValueChamp4.Name = "txtValueChamp4"
        Me.txtValueChamp4.Size = New System.Drawing.Size(257, 22)
        Me.txtValueChamp4.TabIndex = 42
        '
        'txtValueChamp3
        '
        Me.txtValueChamp3.Location = New System.Drawing.Point(171, 178)
        Me.txtValueChamp3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtValueChamp3.MaxLength = 50
        Me.txtValueChamp3.Name = "txtValueChamp3"
        Me.txtValueChamp3.Size = New System.Drawing.Size(257, 22)
        Me.txtValueChamp3.TabIndex = 41
        '
        'txtValueChamp2
        '
        Me.txtValueChamp2.Location = New System.Drawing.Point(171, 146)
        Me.txtValueChamp2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtValueChamp2.MaxLength = 50
        Me.txtValueChamp2.Name = "txtValueChamp2"
        Me.txtValueChamp2.Size = New System.Drawing.Size(257, 22)
        Me.txtValueChamp2.TabIndex = 39
        '
        'txtValueChamp1
        '
        Me.txtValueChamp1.Location = New System.Drawing.Point(171, 114)
        Me.txtValueChamp1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtValueChamp1.MaxLength = 50
        Me.txtValueChamp1.Name = "txtValueChamp1"
        Me.txtValueChamp1.Size = New System.Drawing.Size(257, 22)
        Me.txtValueChamp1.TabIndex = 37
        '
        'LabelChamp8
        '
        Me.LabelChamp8.AutoSize = True
        Me.LabelChamp8.Location = New System.Drawing.Point(59, 342)
        Me.LabelChamp8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelChamp8.Name = "LabelChamp8"
        Me.LabelChamp8.Size = New System.Drawing.Size(104, 17)
        Me.LabelChamp8.TabIndex = 48
        Me.LabelChamp8.Text = "Libellé valeur 8"
        '
        'LabelChamp7
        '
        Me.LabelChamp7.AutoSize = True
        Me.LabelChamp7.Location = New System.Drawing.Point(59, 310)
        Me.LabelChamp7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelChamp7.Name = "LabelChamp7"
        Me.LabelChamp7.Size = New System.Drawing.Size(104, 17)
        Me.LabelChamp7.TabIndex = 46
        Me.LabelChamp7.Text = "Libellé valeur 7"
        '
        'LabelChamp6
        '
        Me.LabelChamp6.AutoSize = True
        Me.LabelChamp6.Location = New System.Drawing.Point(59, 278)
        Me.LabelChamp6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelChamp6.Name = "LabelChamp6"
        Me.LabelChamp6.Size = New System.Drawing.Size(104, 17)
        Me.LabelChamp6.TabIndex = 45
        Me.LabelChamp6.Text = "Libellé valeur 6"
        '
        'LabelChamp5
        '
        Me.LabelChamp5.AutoSize = True
        Me.LabelChamp5.Location = New System.Drawing.Point(59, 246)
        Me.LabelChamp5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelChamp5.Name = "LabelChamp5"
        Me.LabelChamp5.Size = New System.Drawing.Size(104, 17)
        Me.LabelChamp5.TabIndex = 43
        Me.LabelChamp5.Text = "Libellé valeur 5"
        '
        'LabelChamp4
        '
        Me.LabelChamp4.AutoSize = True
        Me.LabelChamp4.Location = New System.Drawing.Point(59, 214)
        Me.LabelChamp4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelChamp4.Name = "LabelChamp4"
        Me.LabelChamp4.Size = New System.Drawing.Size(104, 17)
        Me.LabelChamp4.TabIndex = 40
        Me.LabelChamp4.Text = "Libellé valeur 4"
        '
        'LabelChamp3
        '
        Me.LabelChamp3.AutoSize = True
        Me.LabelChamp3.Location = New System.Drawing.Point(59, 182)
        Me.LabelChamp3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelChamp3.Name = "LabelChamp3"
        Me.LabelChamp3.Size = New System.Drawing.Size(104, 17)
        Me.LabelChamp3.TabIndex = 38
        Me.LabelChamp3.Text = "Libellé valeur 3"
        '
        'LabelChamp2
        '
        Me.LabelChamp2.AutoSize = True
        Me.LabelChamp2.Location = New System.Drawing.Point(59, 150)
        Me.LabelChamp2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelChamp2.Name = "LabelChamp2"
        Me.LabelChamp2.Size = New System.Drawing.Size(104, 17)
        Me.LabelChamp2.TabIndex = 36
        Me.LabelChamp2.Text = "Libellé valeur 2"
        '
        'LabelChamp1
        '
        Me.LabelChamp1.AutoSize = True
        Me.LabelChamp1.Location = New System.Drawing.Point(59, 118)
        Me.LabelChamp1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelChamp1.Name = "LabelChamp1"
        Me.LabelChamp1.Size = New System.Drawing.Size(104, 17)
        Me.LabelChamp1.TabIndex = 34
        Me.LabelChamp1.Text = "Libellé valeur 1"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'TxtRemarqueGenericItem
        '
        Me.TxtRemarqueGenericItem.Location = New System.Drawing.Point(171, 382)
        Me.TxtRemarqueGenericItem.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TxtRemarqueGenericItem.MaxLength = 400
        Me.TxtRemarqueGenericItem.Multiline = True
        Me.TxtRemarqueGenericItem.Name = "TxtRemarqueGenericItem"
        Me.TxtRemarqueGenericItem.Size = New System.Drawing.Size(257, 276)
        Me.TxtRemarqueGenericItem.TabIndex = 70
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(60, 385)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(74, 17)
        Me.Label4.TabIndex = 69
        Me.Label4.Text = "Remarque"
        '
        'CtrlItemTarif1
        '
        Me.CtrlItemTarif1.AppContext = Nothing
        Me.CtrlItemTarif1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.CtrlItemTarif1.Location = New System.Drawing.Point(477, 102)
        Me.CtrlItemTarif1.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.CtrlItemTarif1.MaximumSize = New System.Drawing.Size(520, 431)
        Me.CtrlItemTarif1.MinimumSize = New System.Drawing.Size(520, 431)
        Me.CtrlItemTarif1.Name = "CtrlItemTarif1"
        Me.CtrlItemTarif1.Size = New System.Drawing.Size(520, 431)
        Me.CtrlItemTarif1.TabIndex = 68
        Me.CtrlItemTarif1.VPro = False
        '
        'txtIdItem
        '
        Me.txtIdItem.Location = New System.Drawing.Point(796, 26)
        Me.txtIdItem.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtIdItem.Name = "txtIdItem"
        Me.txtIdItem.Size = New System.Drawing.Size(132, 22)
        Me.txtIdItem.TabIndex = 72
        Me.txtIdItem.Visible = False
        '
        'lblIdItem
        '
        Me.lblIdItem.AutoSize = True
        Me.lblIdItem.Location = New System.Drawing.Point(736, 30)
        Me.lblIdItem.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblIdItem.Name = "lblIdItem"
        Me.lblIdItem.Size = New System.Drawing.Size(49, 17)
        Me.lblIdItem.TabIndex = 71
        Me.lblIdItem.Text = "Id Item"
        Me.lblIdItem.Visible = False
        '
        'txtReference
        '
        Me.txtReference.Location = New System.Drawing.Point(171, 58)
        Me.txtReference.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtReference.MaxLength = 50
        Me.txtReference.Name = "txtReference"
        Me.txtReference.Size = New System.Drawing.Size(257, 22)
        Me.txtReference.TabIndex = 73
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(59, 62)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 17)
        Me.Label1.TabIndex = 74
        Me.Label1.Text = "Référence"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(479, 62)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(121, 17)
        Me.Label2.TabIndex = 75
        Me.Label2.Text = "Mettre en location"
        '
        'CboYesNoLoc1
        '
        Me.CboYesNoLoc1.Location = New System.Drawing.Point(609, 58)
        Me.CboYesNoLoc1.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.CboYesNoLoc1.Name = "CboYesNoLoc1"
        Me.CboYesNoLoc1.Size = New System.Drawing.Size(113, 28)
        Me.CboYesNoLoc1.TabIndex = 76
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FloralWhite
        Me.GroupBox2.Controls.Add(Me.txtOptionAchat)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txtNbLoyer)
        Me.GroupBox2.Controls.Add(Me.txtLoyerSuivant)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txt1erLoyer)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(473, 540)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(524, 118)
        Me.GroupBox2.TabIndex = 348
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "LLD / LOA"
        '
        'txtOptionAchat
        '
        Me.txtOptionAchat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOptionAchat.Location = New System.Drawing.Point(387, 37)
        Me.txtOptionAchat.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtOptionAchat.MaxLength = 11
        Me.txtOptionAchat.Name = "txtOptionAchat"
        Me.txtOptionAchat.Size = New System.Drawing.Size(95, 23)
        Me.txtOptionAchat.TabIndex = 354
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(279, 41)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 17)
        Me.Label5.TabIndex = 353
        Me.Label5.Text = "Option d'achat"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(279, 73)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 17)
        Me.Label3.TabIndex = 350
        Me.Label3.Text = "Nb loyer"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(27, 73)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(107, 17)
        Me.Label6.TabIndex = 349
        Me.Label6.Text = "Loyers suivants"
        '
        'txtNbLoyer
        '
        Me.txtNbLoyer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNbLoyer.Location = New System.Drawing.Point(387, 69)
        Me.txtNbLoyer.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtNbLoyer.MaxLength = 11
        Me.txtNbLoyer.Name = "txtNbLoyer"
        Me.txtNbLoyer.Size = New System.Drawing.Size(95, 23)
        Me.txtNbLoyer.TabIndex = 348
        '
        'txtLoyerSuivant
        '
        Me.txtLoyerSuivant.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLoyerSuivant.Location = New System.Drawing.Point(141, 69)
        Me.txtLoyerSuivant.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtLoyerSuivant.MaxLength = 11
        Me.txtLoyerSuivant.Name = "txtLoyerSuivant"
        Me.txtLoyerSuivant.Size = New System.Drawing.Size(99, 23)
        Me.txtLoyerSuivant.TabIndex = 347
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(25, 41)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(111, 17)
        Me.Label7.TabIndex = 346
        Me.Label7.Text = "1er loyer + Frais"
        '
        'txt1erLoyer
        '
        Me.txt1erLoyer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt1erLoyer.Location = New System.Drawing.Point(141, 37)
        Me.txt1erLoyer.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txt1erLoyer.MaxLength = 11
        Me.txt1erLoyer.Name = "txt1erLoyer"
        Me.txt1erLoyer.Size = New System.Drawing.Size(99, 23)
        Me.txt1erLoyer.TabIndex = 345
        '
        'CtrlGenericItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.CboYesNoLoc1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtReference)
        Me.Controls.Add(Me.txtIdItem)
        Me.Controls.Add(Me.lblIdItem)
        Me.Controls.Add(Me.TxtRemarqueGenericItem)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CtrlItemTarif1)
        Me.Controls.Add(Me.txtLibelle)
        Me.Controls.Add(Me.lblLibelle)
        Me.Controls.Add(Me.txtValueChamp8)
        Me.Controls.Add(Me.txtValueChamp7)
        Me.Controls.Add(Me.txtValueChamp6)
        Me.Controls.Add(Me.txtValueChamp5)
        Me.Controls.Add(Me.txtValueChamp4)
        Me.Controls.Add(Me.txtValueChamp3)
        Me.Controls.Add(Me.txtValueChamp2)
        Me.Controls.Add(Me.txtValueChamp1)
        Me.Controls.Add(Me.LabelChamp8)
        Me.Controls.Add(Me.LabelChamp7)
        Me.Controls.Add(Me.LabelChamp6)
        Me.Controls.Add(Me.LabelChamp5)
        Me.Controls.Add(Me.LabelChamp4)
        Me.Controls.Add(Me.LabelChamp3)
        Me.Controls.Add(Me.LabelChamp2)
        Me.Controls.Add(Me.LabelChamp1)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "CtrlGenericItem"
        Me.Size = New System.Drawing.Size(1029, 679)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtLibelle As TextBox
    Friend WithEvents lblLibelle As Label
    Friend WithEvents txtValueChamp8 As TextBox
    Friend WithEvents txtValueChamp7 As TextBox
    Friend WithEvents txtValueChamp6 As TextBox
    Friend WithEvents txtValueChamp5 As TextBox
    Friend WithEvents txtValueChamp4 As TextBox
    Friend WithEvents txtValueChamp3 As TextBox
    Friend WithEvents txtValueChamp2 As TextBox
    Friend WithEvents txtValueChamp1 As TextBox
    Friend WithEvents LabelChamp8 As Label
    Friend WithEvents LabelChamp7 As Label
    Friend WithEvents LabelChamp6 As Label
    Friend WithEvents LabelChamp5 As Label
    Friend WithEvents LabelChamp4 As Label
    Friend WithEvents LabelChamp3 As Label
    Friend WithEvents LabelChamp2 As Label
    Friend WithEvents LabelChamp1 As Label
    Friend WithEvents ErrorProvider1 As ErrorProvider
    Friend WithEvents TxtRemarqueGenericItem As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents CtrlItemTarif1 As CtrlItemTarifMulti
    Friend WithEvents txtIdItem As TextBox
    Friend WithEvents lblIdItem As Label
    Friend WithEvents txtReference As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents CboYesNoLoc1 As CboYesNo
    Friend WithEvents Label2 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents txtOptionAchat As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtNbLoyer As TextBox
    Friend WithEvents txtLoyerSuivant As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txt1erLoyer As TextBox
End Class
