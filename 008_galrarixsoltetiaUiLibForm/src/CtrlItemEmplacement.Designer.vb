<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CtrlItemEmplacement
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CboAgence1 = New galrarix.soltetia.UiLibForm.CboAgence()
        Me.CboItems1 = New galrarix.soltetia.UiLibForm.CboItems()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CtrlDateTimePiker1 = New galrarix.soltetia.UiLibForm.CtrlDateTimePiker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtRemarque = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtIdEmplacement = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CboAgence1)
        Me.GroupBox1.Controls.Add(Me.CboItems1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.CtrlDateTimePiker1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtRemarque)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtIdEmplacement)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(687, 334)
        Me.GroupBox1.TabIndex = 82
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Agence où se trouvera le bien / matériel à partir de la date d'effet"
        '
        'CboAgence1
        '
        Me.CboAgence1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboAgence1.BlockEnvoiEvtCboSelected = False
        Me.CboAgence1.Location = New System.Drawing.Point(145, 70)
        Me.CboAgence1.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.CboAgence1.Name = "CboAgence1"
        Me.CboAgence1.ShowElementAucun = True
        Me.CboAgence1.ShowTousLesElements = False
        Me.CboAgence1.Size = New System.Drawing.Size(312, 28)
        Me.CboAgence1.TabIndex = 83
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
        Me.CboItems1.Location = New System.Drawing.Point(145, 34)
        Me.CboItems1.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.CboItems1.Name = "CboItems1"
        Me.CboItems1.ShowElementAucun = True
        Me.CboItems1.ShowTousLesElements = False
        Me.CboItems1.Size = New System.Drawing.Size(312, 28)
        Me.CboItems1.TabIndex = 82
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(32, 41)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(98, 17)
        Me.Label4.TabIndex = 91
        Me.Label4.Text = "Bien / Matériel"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(51, 111)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 17)
        Me.Label3.TabIndex = 90
        Me.Label3.Text = "Date d'effet"
        '
        'CtrlDateTimePiker1
        '
        Me.CtrlDateTimePiker1.DTP_DateWidth = 0
        Me.CtrlDateTimePiker1.DTP_TimeWidth = 0
        Me.CtrlDateTimePiker1.Location = New System.Drawing.Point(145, 106)
        Me.CtrlDateTimePiker1.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.CtrlDateTimePiker1.MaximumSize = New System.Drawing.Size(280, 27)
        Me.CtrlDateTimePiker1.ModeDateSeule = False
        Me.CtrlDateTimePiker1.ModeHeureSeul = False
        Me.CtrlDateTimePiker1.Name = "CtrlDateTimePiker1"
        Me.CtrlDateTimePiker1.ShowUpDownDate = False
        Me.CtrlDateTimePiker1.ShowUpDownTime = True
        Me.CtrlDateTimePiker1.Size = New System.Drawing.Size(280, 27)
        Me.CtrlDateTimePiker1.TabIndex = 84
        Me.CtrlDateTimePiker1.TypeFormatDate = Nothing
        Me.CtrlDateTimePiker1.TypeFormatTime = Nothing
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(59, 146)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 17)
        Me.Label2.TabIndex = 89
        Me.Label2.Text = "Remarque"
        '
        'txtRemarque
        '
        Me.txtRemarque.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtRemarque.Location = New System.Drawing.Point(145, 140)
        Me.txtRemarque.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtRemarque.Multiline = True
        Me.txtRemarque.Name = "txtRemarque"
        Me.txtRemarque.Size = New System.Drawing.Size(491, 178)
        Me.txtRemarque.TabIndex = 85
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(75, 75)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 17)
        Me.Label1.TabIndex = 88
        Me.Label1.Text = "Agence"
        '
        'txtIdEmplacement
        '
        Me.txtIdEmplacement.Enabled = False
        Me.txtIdEmplacement.Location = New System.Drawing.Point(520, 66)
        Me.txtIdEmplacement.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtIdEmplacement.MaxLength = 11
        Me.txtIdEmplacement.Name = "txtIdEmplacement"
        Me.txtIdEmplacement.ReadOnly = True
        Me.txtIdEmplacement.Size = New System.Drawing.Size(116, 22)
        Me.txtIdEmplacement.TabIndex = 87
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Enabled = False
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(516, 47)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(19, 17)
        Me.Label7.TabIndex = 86
        Me.Label7.Text = "Id"
        '
        'CtrlItemEmplacement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.GroupBox1)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "CtrlItemEmplacement"
        Me.Size = New System.Drawing.Size(695, 341)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ErrorProvider1 As ErrorProvider
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents CboAgence1 As CboAgence
    Friend WithEvents CboItems1 As CboItems
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents CtrlDateTimePiker1 As CtrlDateTimePiker
    Friend WithEvents Label2 As Label
    Friend WithEvents txtRemarque As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtIdEmplacement As TextBox
    Friend WithEvents Label7 As Label
End Class
