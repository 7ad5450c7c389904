<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlEvenementFiltre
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CboEvtType1 = New galrarix.soltetia.UiLibForm.CboEvtType()
        Me.LblCboTypeEvt = New System.Windows.Forms.Label()
        Me.ChkUniquementDateFin = New System.Windows.Forms.CheckBox()
        Me.ChkUniquementDateDebut = New System.Windows.Forms.CheckBox()
        Me.DTP_FinEvt = New galrarix.soltetia.UiLibForm.CtrlDateTimePiker()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtIdEvt = New System.Windows.Forms.TextBox()
        Me.DTP_DebutEvt = New galrarix.soltetia.UiLibForm.CtrlDateTimePiker()
        Me.CboClient1 = New galrarix.soltetia.UiLibForm.CboClient()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.ChkUniquementDateFin)
        Me.GroupBox1.Controls.Add(Me.ChkUniquementDateDebut)
        Me.GroupBox1.Controls.Add(Me.DTP_FinEvt)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtIdEvt)
        Me.GroupBox1.Controls.Add(Me.DTP_DebutEvt)
        Me.GroupBox1.Controls.Add(Me.CboClient1)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(811, 126)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Filtre de recherche"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.DodgerBlue
        Me.Panel1.Controls.Add(Me.CboEvtType1)
        Me.Panel1.Controls.Add(Me.LblCboTypeEvt)
        Me.Panel1.Location = New System.Drawing.Point(18, 21)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(449, 46)
        Me.Panel1.TabIndex = 15
        '
        'CboEvtType1
        '
        Me.CboEvtType1.BackColor = System.Drawing.Color.DodgerBlue
        Me.CboEvtType1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboEvtType1.Location = New System.Drawing.Point(152, 11)
        Me.CboEvtType1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CboEvtType1.Name = "CboEvtType1"
        Me.CboEvtType1.ShowElementAucun = False
        Me.CboEvtType1.Size = New System.Drawing.Size(276, 32)
        Me.CboEvtType1.TabIndex = 14
        '
        'LblCboTypeEvt
        '
        Me.LblCboTypeEvt.AutoSize = True
        Me.LblCboTypeEvt.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCboTypeEvt.ForeColor = System.Drawing.Color.Black
        Me.LblCboTypeEvt.Location = New System.Drawing.Point(16, 15)
        Me.LblCboTypeEvt.Name = "LblCboTypeEvt"
        Me.LblCboTypeEvt.Size = New System.Drawing.Size(129, 17)
        Me.LblCboTypeEvt.TabIndex = 13
        Me.LblCboTypeEvt.Text = "Type Evènement"
        '
        'ChkUniquementDateFin
        '
        Me.ChkUniquementDateFin.AutoSize = True
        Me.ChkUniquementDateFin.Location = New System.Drawing.Point(18, 103)
        Me.ChkUniquementDateFin.Name = "ChkUniquementDateFin"
        Me.ChkUniquementDateFin.Size = New System.Drawing.Size(333, 17)
        Me.ChkUniquementDateFin.TabIndex = 12
        Me.ChkUniquementDateFin.Text = "Afficher uniquement les évenements se terminant entre ces dates"
        Me.ChkUniquementDateFin.UseVisualStyleBackColor = True
        '
        'ChkUniquementDateDebut
        '
        Me.ChkUniquementDateDebut.AutoSize = True
        Me.ChkUniquementDateDebut.Location = New System.Drawing.Point(18, 80)
        Me.ChkUniquementDateDebut.Name = "ChkUniquementDateDebut"
        Me.ChkUniquementDateDebut.Size = New System.Drawing.Size(323, 17)
        Me.ChkUniquementDateDebut.TabIndex = 11
        Me.ChkUniquementDateDebut.Text = "Afficher uniquement les évenements débutants entre ces dates"
        Me.ChkUniquementDateDebut.UseVisualStyleBackColor = True
        '
        'DTP_FinEvt
        '
        Me.DTP_FinEvt.DTP_DateWidth = 0
        Me.DTP_FinEvt.DTP_TimeWidth = 0
        Me.DTP_FinEvt.Location = New System.Drawing.Point(543, 46)
        Me.DTP_FinEvt.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.DTP_FinEvt.ModeDateSeule = False
        Me.DTP_FinEvt.ModeHeureSeul = False
        Me.DTP_FinEvt.Name = "DTP_FinEvt"
        Me.DTP_FinEvt.ShowUpDownDate = False
        Me.DTP_FinEvt.ShowUpDownTime = True
        Me.DTP_FinEvt.Size = New System.Drawing.Size(230, 22)
        Me.DTP_FinEvt.TabIndex = 6
        Me.DTP_FinEvt.TypeFormatDate = Nothing
        Me.DTP_FinEvt.TypeFormatTime = Nothing
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(522, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(19, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "au"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(483, 28)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(58, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Période du"
        '
        'txtIdEvt
        '
        Me.txtIdEvt.Location = New System.Drawing.Point(473, 101)
        Me.txtIdEvt.Name = "txtIdEvt"
        Me.txtIdEvt.Size = New System.Drawing.Size(68, 20)
        Me.txtIdEvt.TabIndex = 8
        '
        'DTP_DebutEvt
        '
        Me.DTP_DebutEvt.DTP_DateWidth = 0
        Me.DTP_DebutEvt.DTP_TimeWidth = 0
        Me.DTP_DebutEvt.Location = New System.Drawing.Point(543, 21)
        Me.DTP_DebutEvt.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.DTP_DebutEvt.ModeDateSeule = False
        Me.DTP_DebutEvt.ModeHeureSeul = False
        Me.DTP_DebutEvt.Name = "DTP_DebutEvt"
        Me.DTP_DebutEvt.ShowUpDownDate = False
        Me.DTP_DebutEvt.ShowUpDownTime = True
        Me.DTP_DebutEvt.Size = New System.Drawing.Size(230, 22)
        Me.DTP_DebutEvt.TabIndex = 5
        Me.DTP_DebutEvt.TypeFormatDate = Nothing
        Me.DTP_DebutEvt.TypeFormatTime = Nothing
        '
        'CboClient1
        '
        Me.CboClient1.Location = New System.Drawing.Point(473, 74)
        Me.CboClient1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CboClient1.Name = "CboClient1"
        Me.CboClient1.ShowElementAucun = True
        Me.CboClient1.ShowTousLesElements = False
        Me.CboClient1.Size = New System.Drawing.Size(206, 23)
        Me.CboClient1.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(434, 81)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Client"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(392, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "N° évènement"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'CtrlEvenementFiltre
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "CtrlEvenementFiltre"
        Me.Size = New System.Drawing.Size(811, 126)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtIdEvt As System.Windows.Forms.TextBox
    Friend WithEvents CboClient1 As CboClient
    Friend WithEvents DTP_FinEvt As galrarix.soltetia.UiLibForm.CtrlDateTimePiker
    Friend WithEvents DTP_DebutEvt As galrarix.soltetia.UiLibForm.CtrlDateTimePiker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ChkUniquementDateFin As System.Windows.Forms.CheckBox
    Friend WithEvents ChkUniquementDateDebut As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Public WithEvents CboEvtType1 As galrarix.soltetia.UiLibForm.CboEvtType
    Friend WithEvents LblCboTypeEvt As System.Windows.Forms.Label
    Friend WithEvents Panel1 As Panel
End Class
