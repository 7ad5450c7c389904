<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlSuiviSoft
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
        Me.CboCategorieSuiviSoft1 = New galrarix.soltetia.UiLibForm.cboCategorieSuiviSoft()
        Me.CboEtatSuiviSoft1 = New galrarix.soltetia.UiLibForm.cboEtatSuiviSoft()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.CtrlDateTimePiker1 = New galrarix.soltetia.UiLibForm.CtrlDateTimePiker()
        Me.CtrlDateTimePiker2 = New galrarix.soltetia.UiLibForm.CtrlDateTimePiker()
        Me.CtrlDateTimePiker3 = New galrarix.soltetia.UiLibForm.CtrlDateTimePiker()
        Me.CtrlDateTimePiker4 = New galrarix.soltetia.UiLibForm.CtrlDateTimePiker()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btnJoindreFichier = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'CboCategorieSuiviSoft1
        '
        Me.CboCategorieSuiviSoft1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCategorieSuiviSoft1.Location = New System.Drawing.Point(101, 32)
        Me.CboCategorieSuiviSoft1.Name = "CboCategorieSuiviSoft1"
        Me.CboCategorieSuiviSoft1.ShowElementAucun = True
        Me.CboCategorieSuiviSoft1.Size = New System.Drawing.Size(227, 23)
        Me.CboCategorieSuiviSoft1.TabIndex = 0
        '
        'CboEtatSuiviSoft1
        '
        Me.CboEtatSuiviSoft1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboEtatSuiviSoft1.Location = New System.Drawing.Point(549, 32)
        Me.CboEtatSuiviSoft1.Name = "CboEtatSuiviSoft1"
        Me.CboEtatSuiviSoft1.ShowElementAucun = True
        Me.CboEtatSuiviSoft1.Size = New System.Drawing.Size(227, 23)
        Me.CboEtatSuiviSoft1.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(27, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Catégorie"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(27, 261)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Date fin travaux"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(28, 234)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Date saisie"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(27, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Descriptif"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(28, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(37, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Libellé"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(447, 37)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Etat d'avancement"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(382, 304)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(97, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Travaux réalisé par"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(27, 283)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(165, 13)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Date prévisionnelle début travaux"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(324, 9)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(62, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Demandeur"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(27, 345)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 13)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "Remarque"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(27, 304)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(149, 13)
        Me.Label11.TabIndex = 12
        Me.Label11.Text = "Date prévisionnelle fin travaux"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(28, 13)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(43, 13)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "N° suivi"
        '
        'CtrlDateTimePiker1
        '
        Me.CtrlDateTimePiker1.DTP_DateWidth = 0
        Me.CtrlDateTimePiker1.DTP_TimeWidth = 0
        Me.CtrlDateTimePiker1.Location = New System.Drawing.Point(217, 274)
        Me.CtrlDateTimePiker1.ModeDateSeule = False
        Me.CtrlDateTimePiker1.ModeHeureSeul = False
        Me.CtrlDateTimePiker1.Name = "CtrlDateTimePiker1"
        Me.CtrlDateTimePiker1.ShowUpDownDate = False
        Me.CtrlDateTimePiker1.ShowUpDownTime = True
        Me.CtrlDateTimePiker1.Size = New System.Drawing.Size(132, 22)
        Me.CtrlDateTimePiker1.TabIndex = 14
        Me.CtrlDateTimePiker1.TypeFormatDate = Nothing
        Me.CtrlDateTimePiker1.TypeFormatTime = Nothing
        '
        'CtrlDateTimePiker2
        '
        Me.CtrlDateTimePiker2.DTP_DateWidth = 0
        Me.CtrlDateTimePiker2.DTP_TimeWidth = 0
        Me.CtrlDateTimePiker2.Location = New System.Drawing.Point(217, 301)
        Me.CtrlDateTimePiker2.ModeDateSeule = False
        Me.CtrlDateTimePiker2.ModeHeureSeul = False
        Me.CtrlDateTimePiker2.Name = "CtrlDateTimePiker2"
        Me.CtrlDateTimePiker2.ShowUpDownDate = False
        Me.CtrlDateTimePiker2.ShowUpDownTime = True
        Me.CtrlDateTimePiker2.Size = New System.Drawing.Size(132, 22)
        Me.CtrlDateTimePiker2.TabIndex = 15
        Me.CtrlDateTimePiker2.TypeFormatDate = Nothing
        Me.CtrlDateTimePiker2.TypeFormatTime = Nothing
        '
        'CtrlDateTimePiker3
        '
        Me.CtrlDateTimePiker3.DTP_DateWidth = 0
        Me.CtrlDateTimePiker3.DTP_TimeWidth = 0
        Me.CtrlDateTimePiker3.Location = New System.Drawing.Point(217, 225)
        Me.CtrlDateTimePiker3.ModeDateSeule = False
        Me.CtrlDateTimePiker3.ModeHeureSeul = False
        Me.CtrlDateTimePiker3.Name = "CtrlDateTimePiker3"
        Me.CtrlDateTimePiker3.ShowUpDownDate = False
        Me.CtrlDateTimePiker3.ShowUpDownTime = True
        Me.CtrlDateTimePiker3.Size = New System.Drawing.Size(132, 22)
        Me.CtrlDateTimePiker3.TabIndex = 16
        Me.CtrlDateTimePiker3.TypeFormatDate = Nothing
        Me.CtrlDateTimePiker3.TypeFormatTime = Nothing
        '
        'CtrlDateTimePiker4
        '
        Me.CtrlDateTimePiker4.DTP_DateWidth = 0
        Me.CtrlDateTimePiker4.DTP_TimeWidth = 0
        Me.CtrlDateTimePiker4.Location = New System.Drawing.Point(217, 252)
        Me.CtrlDateTimePiker4.ModeDateSeule = False
        Me.CtrlDateTimePiker4.ModeHeureSeul = False
        Me.CtrlDateTimePiker4.Name = "CtrlDateTimePiker4"
        Me.CtrlDateTimePiker4.ShowUpDownDate = False
        Me.CtrlDateTimePiker4.ShowUpDownTime = True
        Me.CtrlDateTimePiker4.Size = New System.Drawing.Size(132, 22)
        Me.CtrlDateTimePiker4.TabIndex = 17
        Me.CtrlDateTimePiker4.TypeFormatDate = Nothing
        Me.CtrlDateTimePiker4.TypeFormatTime = Nothing
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(499, 301)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(277, 20)
        Me.TextBox1.TabIndex = 18
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(115, 342)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(661, 64)
        Me.TextBox2.TabIndex = 19
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(399, 6)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(377, 20)
        Me.TextBox3.TabIndex = 20
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(101, 87)
        Me.TextBox4.Multiline = True
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(675, 122)
        Me.TextBox4.TabIndex = 21
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(101, 61)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(675, 20)
        Me.TextBox5.TabIndex = 22
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(101, 6)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(97, 20)
        Me.TextBox6.TabIndex = 23
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(499, 252)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(277, 43)
        Me.ListBox1.TabIndex = 24
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(396, 261)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(60, 13)
        Me.Label13.TabIndex = 25
        Me.Label13.Text = "Fichier joint"
        '
        'btnJoindreFichier
        '
        Me.btnJoindreFichier.Location = New System.Drawing.Point(499, 225)
        Me.btnJoindreFichier.Name = "btnJoindreFichier"
        Me.btnJoindreFichier.Size = New System.Drawing.Size(156, 23)
        Me.btnJoindreFichier.TabIndex = 26
        Me.btnJoindreFichier.Text = "Joindre un fichier"
        Me.btnJoindreFichier.UseVisualStyleBackColor = True
        '
        'CtrlSuiviSoft
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnJoindreFichier)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.CtrlDateTimePiker4)
        Me.Controls.Add(Me.CtrlDateTimePiker3)
        Me.Controls.Add(Me.CtrlDateTimePiker2)
        Me.Controls.Add(Me.CtrlDateTimePiker1)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CboEtatSuiviSoft1)
        Me.Controls.Add(Me.CboCategorieSuiviSoft1)
        Me.Name = "CtrlSuiviSoft"
        Me.Size = New System.Drawing.Size(872, 420)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CboCategorieSuiviSoft1 As cboCategorieSuiviSoft
    Friend WithEvents CboEtatSuiviSoft1 As cboEtatSuiviSoft
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents CtrlDateTimePiker1 As CtrlDateTimePiker
    Friend WithEvents CtrlDateTimePiker2 As CtrlDateTimePiker
    Friend WithEvents CtrlDateTimePiker3 As CtrlDateTimePiker
    Friend WithEvents CtrlDateTimePiker4 As CtrlDateTimePiker
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents Label13 As Label
    Friend WithEvents btnJoindreFichier As Button
End Class
