<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlCompteComptable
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
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.lblId = New System.Windows.Forms.Label()
        Me.txtId = New System.Windows.Forms.TextBox()
        Me.txtLibelle = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCodeComptable = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblNonModifiable = New System.Windows.Forms.Label()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'lblId
        '
        Me.lblId.AutoSize = True
        Me.lblId.Location = New System.Drawing.Point(371, 66)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(17, 15)
        Me.lblId.TabIndex = 0
        Me.lblId.Text = "Id"
        Me.lblId.Visible = False
        '
        'txtId
        '
        Me.txtId.Location = New System.Drawing.Point(393, 63)
        Me.txtId.Name = "txtId"
        Me.txtId.Size = New System.Drawing.Size(59, 20)
        Me.txtId.TabIndex = 11
        Me.txtId.Visible = False
        '
        'txtLibelle
        '
        Me.txtLibelle.Location = New System.Drawing.Point(117, 34)
        Me.txtLibelle.MaxLength = 150
        Me.txtLibelle.Name = "txtLibelle"
        Me.txtLibelle.Size = New System.Drawing.Size(335, 20)
        Me.txtLibelle.TabIndex = 12
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(63, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 15)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Libellé"
        '
        'txtCodeComptable
        '
        Me.txtCodeComptable.Location = New System.Drawing.Point(117, 60)
        Me.txtCodeComptable.MaxLength = 20
        Me.txtCodeComptable.Name = "txtCodeComptable"
        Me.txtCodeComptable.Size = New System.Drawing.Size(181, 20)
        Me.txtCodeComptable.TabIndex = 14
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(99, 15)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Code Comptable"
        '
        'lblNonModifiable
        '
        Me.lblNonModifiable.AutoSize = True
        Me.lblNonModifiable.ForeColor = System.Drawing.Color.DarkRed
        Me.lblNonModifiable.Location = New System.Drawing.Point(114, 9)
        Me.lblNonModifiable.Name = "lblNonModifiable"
        Me.lblNonModifiable.Size = New System.Drawing.Size(239, 15)
        Me.lblNonModifiable.TabIndex = 16
        Me.lblNonModifiable.Text = "Certains éléments ne sont pas modifiables"
        Me.lblNonModifiable.Visible = False
        '
        'CtrlCompteComptable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblNonModifiable)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtCodeComptable)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtLibelle)
        Me.Controls.Add(Me.txtId)
        Me.Controls.Add(Me.lblId)
        Me.Name = "CtrlCompteComptable"
        Me.Size = New System.Drawing.Size(491, 110)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ErrorProvider1 As ErrorProvider
    Friend WithEvents lblId As Label
    Friend WithEvents txtId As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtLibelle As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtCodeComptable As TextBox
    Friend WithEvents lblNonModifiable As Label
End Class
