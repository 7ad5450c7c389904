<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlAlarme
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
        Me.txtId = New System.Windows.Forms.TextBox()
        Me.txtTitre = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CtrlDateTimeAlarme = New galrarix.soltetia.UiLibForm.CtrlDateTimePiker()
        Me.txtDescriptif = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtRemarque = New System.Windows.Forms.TextBox()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btnGenereOutlookAlarm = New System.Windows.Forms.Button()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtId
        '
        Me.txtId.Location = New System.Drawing.Point(129, 31)
        Me.txtId.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtId.Name = "txtId"
        Me.txtId.Size = New System.Drawing.Size(132, 22)
        Me.txtId.TabIndex = 0
        '
        'txtTitre
        '
        Me.txtTitre.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTitre.Location = New System.Drawing.Point(129, 63)
        Me.txtTitre.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTitre.MaxLength = 99
        Me.txtTitre.Name = "txtTitre"
        Me.txtTitre.Size = New System.Drawing.Size(512, 22)
        Me.txtTitre.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(19, 101)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 17)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Descriptif"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(19, 71)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 17)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Titre"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(19, 164)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 34)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Date / Heure " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "déclechement"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(19, 34)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(19, 17)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Id"
        '
        'CtrlDateTimeAlarme
        '
        Me.CtrlDateTimeAlarme.DTP_DateWidth = 0
        Me.CtrlDateTimeAlarme.DTP_TimeWidth = 0
        Me.CtrlDateTimeAlarme.Location = New System.Drawing.Point(129, 164)
        Me.CtrlDateTimeAlarme.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.CtrlDateTimeAlarme.ModeDateSeule = False
        Me.CtrlDateTimeAlarme.ModeHeureSeul = False
        Me.CtrlDateTimeAlarme.Name = "CtrlDateTimeAlarme"
        Me.CtrlDateTimeAlarme.ShowUpDownDate = False
        Me.CtrlDateTimeAlarme.ShowUpDownTime = True
        Me.CtrlDateTimeAlarme.Size = New System.Drawing.Size(312, 27)
        Me.CtrlDateTimeAlarme.TabIndex = 3
        Me.CtrlDateTimeAlarme.TypeFormatDate = Nothing
        Me.CtrlDateTimeAlarme.TypeFormatTime = Nothing
        '
        'txtDescriptif
        '
        Me.txtDescriptif.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescriptif.Location = New System.Drawing.Point(129, 97)
        Me.txtDescriptif.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtDescriptif.Multiline = True
        Me.txtDescriptif.Name = "txtDescriptif"
        Me.txtDescriptif.Size = New System.Drawing.Size(512, 48)
        Me.txtDescriptif.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(19, 222)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 17)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Remarque"
        '
        'txtRemarque
        '
        Me.txtRemarque.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRemarque.Location = New System.Drawing.Point(129, 218)
        Me.txtRemarque.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtRemarque.Multiline = True
        Me.txtRemarque.Name = "txtRemarque"
        Me.txtRemarque.Size = New System.Drawing.Size(512, 73)
        Me.txtRemarque.TabIndex = 4
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'btnGenereOutlookAlarm
        '
        Me.btnGenereOutlookAlarm.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGenereOutlookAlarm.BackColor = System.Drawing.Color.GreenYellow
        Me.btnGenereOutlookAlarm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenereOutlookAlarm.Location = New System.Drawing.Point(345, 21)
        Me.btnGenereOutlookAlarm.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnGenereOutlookAlarm.Name = "btnGenereOutlookAlarm"
        Me.btnGenereOutlookAlarm.Size = New System.Drawing.Size(297, 33)
        Me.btnGenereOutlookAlarm.TabIndex = 13
        Me.btnGenereOutlookAlarm.Text = "Ajouter l'évenement dans Outlook"
        Me.btnGenereOutlookAlarm.UseVisualStyleBackColor = False
        '
        'CtrlAlarme
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnGenereOutlookAlarm)
        Me.Controls.Add(Me.txtRemarque)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtDescriptif)
        Me.Controls.Add(Me.CtrlDateTimeAlarme)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtTitre)
        Me.Controls.Add(Me.txtId)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "CtrlAlarme"
        Me.Size = New System.Drawing.Size(703, 295)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents txtId As TextBox
    Public WithEvents txtTitre As TextBox
    Public WithEvents Label2 As Label
    Public WithEvents Label4 As Label
    Public WithEvents Label5 As Label
    Public WithEvents Label7 As Label
    Public WithEvents CtrlDateTimeAlarme As CtrlDateTimePiker
    Public WithEvents txtDescriptif As TextBox
    Public WithEvents Label3 As Label
    Public WithEvents txtRemarque As TextBox
    Public WithEvents ErrorProvider1 As ErrorProvider
    Public WithEvents btnGenereOutlookAlarm As Button
End Class
