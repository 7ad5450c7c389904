<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlPeriodeNonFacturable
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblCodeAffaire = New System.Windows.Forms.Label()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.txtIdPeriode = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CtrlDateTimePikerDebut = New galrarix.soltetia.UiLibForm.CtrlDateTimePiker()
        Me.CtrlDateTimePikerFin = New galrarix.soltetia.UiLibForm.CtrlDateTimePiker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtRemarque = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CboChantier1 = New galrarix.soltetia.UiLibForm.CboChantier()
        Me.CboItems1 = New galrarix.soltetia.UiLibForm.CboItems()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtIdEvt = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblCodeAffaire
        '
        Me.lblCodeAffaire.AutoSize = True
        Me.lblCodeAffaire.Location = New System.Drawing.Point(49, 120)
        Me.lblCodeAffaire.Name = "lblCodeAffaire"
        Me.lblCodeAffaire.Size = New System.Drawing.Size(46, 13)
        Me.lblCodeAffaire.TabIndex = 0
        Me.lblCodeAffaire.Text = "Chantier"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'txtIdPeriode
        '
        Me.txtIdPeriode.Enabled = False
        Me.txtIdPeriode.Location = New System.Drawing.Point(110, 33)
        Me.txtIdPeriode.Name = "txtIdPeriode"
        Me.txtIdPeriode.Size = New System.Drawing.Size(87, 20)
        Me.txtIdPeriode.TabIndex = 14
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(79, 36)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(16, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Id"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(50, 149)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Elément"
        '
        'CtrlDateTimePikerDebut
        '
        Me.CtrlDateTimePikerDebut.DTP_DateWidth = 0
        Me.CtrlDateTimePikerDebut.DTP_TimeWidth = 0
        Me.CtrlDateTimePikerDebut.Location = New System.Drawing.Point(110, 59)
        Me.CtrlDateTimePikerDebut.ModeDateSeule = True
        Me.CtrlDateTimePikerDebut.ModeHeureSeul = False
        Me.CtrlDateTimePikerDebut.Name = "CtrlDateTimePikerDebut"
        Me.CtrlDateTimePikerDebut.ShowUpDownDate = False
        Me.CtrlDateTimePikerDebut.ShowUpDownTime = True
        Me.CtrlDateTimePikerDebut.Size = New System.Drawing.Size(234, 22)
        Me.CtrlDateTimePikerDebut.TabIndex = 0
        Me.CtrlDateTimePikerDebut.TypeFormatDate = Nothing
        Me.CtrlDateTimePikerDebut.TypeFormatTime = Nothing
        '
        'CtrlDateTimePikerFin
        '
        Me.CtrlDateTimePikerFin.DTP_DateWidth = 0
        Me.CtrlDateTimePikerFin.DTP_TimeWidth = 0
        Me.CtrlDateTimePikerFin.Location = New System.Drawing.Point(110, 89)
        Me.CtrlDateTimePikerFin.ModeDateSeule = True
        Me.CtrlDateTimePikerFin.ModeHeureSeul = False
        Me.CtrlDateTimePikerFin.Name = "CtrlDateTimePikerFin"
        Me.CtrlDateTimePikerFin.ShowUpDownDate = False
        Me.CtrlDateTimePikerFin.ShowUpDownTime = True
        Me.CtrlDateTimePikerFin.Size = New System.Drawing.Size(234, 22)
        Me.CtrlDateTimePikerFin.TabIndex = 1
        Me.CtrlDateTimePikerFin.TypeFormatDate = Nothing
        Me.CtrlDateTimePikerFin.TypeFormatTime = Nothing
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(74, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(21, 13)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "Du"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(76, 93)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(19, 13)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "au"
        '
        'txtRemarque
        '
        Me.txtRemarque.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRemarque.Location = New System.Drawing.Point(111, 201)
        Me.txtRemarque.Multiline = True
        Me.txtRemarque.Name = "txtRemarque"
        Me.txtRemarque.Size = New System.Drawing.Size(233, 96)
        Me.txtRemarque.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(39, 213)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "Remarque"
        '
        'CboChantier1
        '
        Me.CboChantier1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboChantier1.BlockEnvoiEvtCboSelected = False
        Me.CboChantier1.Location = New System.Drawing.Point(110, 118)
        Me.CboChantier1.Name = "CboChantier1"
        Me.CboChantier1.ShowElementAucun = True
        Me.CboChantier1.ShowTousLesElements = False
        Me.CboChantier1.Size = New System.Drawing.Size(233, 23)
        Me.CboChantier1.TabIndex = 2
        '
        'CboItems1
        '
        Me.CboItems1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboItems1.BlockEnvoiEvtCboSelected = False
        Me.CboItems1.IdChantier = 0
        Me.CboItems1.ItemGroupType = CType(0, Short)
        Me.CboItems1.LibelleElementAucun = "Aucun"
        Me.CboItems1.ListAllLienItemChantier = Nothing
        Me.CboItems1.Location = New System.Drawing.Point(110, 146)
        Me.CboItems1.Name = "CboItems1"
        Me.CboItems1.ShowElementAucun = True
        Me.CboItems1.ShowTousLesElements = False
        Me.CboItems1.Size = New System.Drawing.Size(233, 23)
        Me.CboItems1.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.txtIdEvt)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtRemarque)
        Me.GroupBox1.Controls.Add(Me.CboItems1)
        Me.GroupBox1.Controls.Add(Me.lblCodeAffaire)
        Me.GroupBox1.Controls.Add(Me.CboChantier1)
        Me.GroupBox1.Controls.Add(Me.txtIdPeriode)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.CtrlDateTimePikerDebut)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.CtrlDateTimePikerFin)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 13)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(398, 343)
        Me.GroupBox1.TabIndex = 26
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Elément à ne pas facturer"
        '
        'txtIdEvt
        '
        Me.txtIdEvt.Location = New System.Drawing.Point(111, 175)
        Me.txtIdEvt.Name = "txtIdEvt"
        Me.txtIdEvt.Size = New System.Drawing.Size(109, 20)
        Me.txtIdEvt.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(33, 178)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 13)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "N° Location"
        '
        'CtrlPeriodeNonFacturable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "CtrlPeriodeNonFacturable"
        Me.Size = New System.Drawing.Size(417, 371)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblCodeAffaire As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents txtIdPeriode As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtRemarque As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CtrlDateTimePikerFin As galrarix.soltetia.UiLibForm.CtrlDateTimePiker
    Friend WithEvents CtrlDateTimePikerDebut As galrarix.soltetia.UiLibForm.CtrlDateTimePiker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CboItems1 As galrarix.soltetia.UiLibForm.CboItems
    Friend WithEvents CboChantier1 As galrarix.soltetia.UiLibForm.CboChantier
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtIdEvt As System.Windows.Forms.TextBox

End Class
