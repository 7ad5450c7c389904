<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlLigneComplementFacture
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ChkEstReduction = New System.Windows.Forms.CheckBox()
        Me.txtLibelle = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxttNumEvt = New System.Windows.Forms.TextBox()
        Me.txtQty = New System.Windows.Forms.TextBox()
        Me.txtMontant = New System.Windows.Forms.TextBox()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Libellé "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 85)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Quantité"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(183, 85)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(117, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Montant Unitaire HT"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(447, 85)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 15)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Total HT"
        '
        'ChkEstReduction
        '
        Me.ChkEstReduction.AutoSize = True
        Me.ChkEstReduction.Location = New System.Drawing.Point(21, 124)
        Me.ChkEstReduction.Name = "ChkEstReduction"
        Me.ChkEstReduction.Size = New System.Drawing.Size(181, 19)
        Me.ChkEstReduction.TabIndex = 4
        Me.ChkEstReduction.Text = "Cette ligne est une réduction"
        Me.ChkEstReduction.UseVisualStyleBackColor = True
        '
        'txtLibelle
        '
        Me.txtLibelle.Location = New System.Drawing.Point(71, 51)
        Me.txtLibelle.MaxLength = 100
        Me.txtLibelle.Name = "txtLibelle"
        Me.txtLibelle.Size = New System.Drawing.Size(542, 20)
        Me.txtLibelle.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(18, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(176, 15)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "N° de location liée à cette ligne"
        '
        'TxttNumEvt
        '
        Me.TxttNumEvt.Location = New System.Drawing.Point(200, 17)
        Me.TxttNumEvt.Name = "TxttNumEvt"
        Me.TxttNumEvt.ReadOnly = True
        Me.TxttNumEvt.Size = New System.Drawing.Size(85, 20)
        Me.TxttNumEvt.TabIndex = 9
        '
        'txtQty
        '
        Me.txtQty.Location = New System.Drawing.Point(71, 82)
        Me.txtQty.MaxLength = 5
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Size = New System.Drawing.Size(53, 20)
        Me.txtQty.TabIndex = 1
        '
        'txtMontant
        '
        Me.txtMontant.Location = New System.Drawing.Point(306, 82)
        Me.txtMontant.MaxLength = 10
        Me.txtMontant.Name = "txtMontant"
        Me.txtMontant.Size = New System.Drawing.Size(88, 20)
        Me.txtMontant.TabIndex = 2
        '
        'txtTotal
        '
        Me.txtTotal.Location = New System.Drawing.Point(506, 82)
        Me.txtTotal.MaxLength = 10
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(91, 20)
        Me.txtTotal.TabIndex = 3
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label5.Location = New System.Drawing.Point(334, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(279, 15)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "* Le taux de TVA appliqué sera celui de la location"
        '
        'CtrlLigneComplementFacture
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtTotal)
        Me.Controls.Add(Me.txtMontant)
        Me.Controls.Add(Me.txtQty)
        Me.Controls.Add(Me.TxttNumEvt)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtLibelle)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ChkEstReduction)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "CtrlLigneComplementFacture"
        Me.Size = New System.Drawing.Size(646, 158)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents ChkEstReduction As CheckBox
    Friend WithEvents txtLibelle As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents TxttNumEvt As TextBox
    Friend WithEvents txtQty As TextBox
    Friend WithEvents txtMontant As TextBox
    Friend WithEvents txtTotal As TextBox
    Friend WithEvents ErrorProvider1 As ErrorProvider
    Friend WithEvents Label5 As Label
End Class
