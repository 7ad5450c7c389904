<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CtrlAccessoire
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ChkFonctionnel = New System.Windows.Forms.CheckBox()
        Me.txtId = New System.Windows.Forms.TextBox()
        Me.txtRemarque = New System.Windows.Forms.TextBox()
        Me.txtLibelle = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtReference = New System.Windows.Forms.TextBox()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(21, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Id"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(21, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Libellé"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(21, 125)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Remarque"
        '
        'ChkFonctionnel
        '
        Me.ChkFonctionnel.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkFonctionnel.Location = New System.Drawing.Point(20, 92)
        Me.ChkFonctionnel.Name = "ChkFonctionnel"
        Me.ChkFonctionnel.Size = New System.Drawing.Size(99, 24)
        Me.ChkFonctionnel.TabIndex = 3
        Me.ChkFonctionnel.Text = "Fonctionnel"
        Me.ChkFonctionnel.UseVisualStyleBackColor = True
        '
        'txtId
        '
        Me.txtId.Location = New System.Drawing.Point(104, 14)
        Me.txtId.MaxLength = 11
        Me.txtId.Name = "txtId"
        Me.txtId.ReadOnly = True
        Me.txtId.Size = New System.Drawing.Size(100, 20)
        Me.txtId.TabIndex = 0
        '
        'txtRemarque
        '
        Me.txtRemarque.Location = New System.Drawing.Point(104, 122)
        Me.txtRemarque.MaxLength = 4000
        Me.txtRemarque.Multiline = True
        Me.txtRemarque.Name = "txtRemarque"
        Me.txtRemarque.Size = New System.Drawing.Size(301, 109)
        Me.txtRemarque.TabIndex = 4
        '
        'txtLibelle
        '
        Me.txtLibelle.Location = New System.Drawing.Point(104, 40)
        Me.txtLibelle.MaxLength = 255
        Me.txtLibelle.Name = "txtLibelle"
        Me.txtLibelle.Size = New System.Drawing.Size(301, 20)
        Me.txtLibelle.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(21, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Référence"
        '
        'txtReference
        '
        Me.txtReference.Location = New System.Drawing.Point(104, 66)
        Me.txtReference.MaxLength = 255
        Me.txtReference.Name = "txtReference"
        Me.txtReference.Size = New System.Drawing.Size(301, 20)
        Me.txtReference.TabIndex = 2
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'CtrlAccessoire
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtReference)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtLibelle)
        Me.Controls.Add(Me.txtRemarque)
        Me.Controls.Add(Me.txtId)
        Me.Controls.Add(Me.ChkFonctionnel)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Name = "CtrlAccessoire"
        Me.Size = New System.Drawing.Size(426, 251)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents ChkFonctionnel As CheckBox
    Friend WithEvents txtId As TextBox
    Friend WithEvents txtRemarque As TextBox
    Friend WithEvents txtLibelle As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtReference As TextBox
    Friend WithEvents ErrorProvider1 As ErrorProvider
End Class
