<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CtrlEcritureComptable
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
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.lblId = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtRefPiece = New System.Windows.Forms.TextBox()
        Me.txtId = New System.Windows.Forms.TextBox()
        Me.txtLibelle = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCodeComptable = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DTP_DateEcriture = New galrarix.soltetia.UiLibForm.CtrlDateTimePiker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDebit = New System.Windows.Forms.TextBox()
        Me.txtCredit = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtIdJournal = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtNumEcriture = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CboJournalComptable1 = New galrarix.soltetia.UiLibForm.CboJournalComptable()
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
        Me.lblId.Location = New System.Drawing.Point(85, 23)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(16, 13)
        Me.lblId.TabIndex = 0
        Me.lblId.Text = "Id"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 103)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(86, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Référence pièce"
        '
        'txtRefPiece
        '
        Me.txtRefPiece.Location = New System.Drawing.Point(107, 100)
        Me.txtRefPiece.MaxLength = 30
        Me.txtRefPiece.Name = "txtRefPiece"
        Me.txtRefPiece.Size = New System.Drawing.Size(183, 20)
        Me.txtRefPiece.TabIndex = 0
        '
        'txtId
        '
        Me.txtId.Location = New System.Drawing.Point(107, 20)
        Me.txtId.Name = "txtId"
        Me.txtId.Size = New System.Drawing.Size(59, 20)
        Me.txtId.TabIndex = 11
        '
        'txtLibelle
        '
        Me.txtLibelle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLibelle.Location = New System.Drawing.Point(107, 46)
        Me.txtLibelle.MaxLength = 150
        Me.txtLibelle.Multiline = True
        Me.txtLibelle.Name = "txtLibelle"
        Me.txtLibelle.Size = New System.Drawing.Size(392, 48)
        Me.txtLibelle.TabIndex = 12
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(64, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Libellé"
        '
        'txtCodeComptable
        '
        Me.txtCodeComptable.Location = New System.Drawing.Point(107, 205)
        Me.txtCodeComptable.MaxLength = 20
        Me.txtCodeComptable.Name = "txtCodeComptable"
        Me.txtCodeComptable.Size = New System.Drawing.Size(183, 20)
        Me.txtCodeComptable.TabIndex = 14
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 208)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Code Comptable"
        '
        'DTP_DateEcriture
        '
        Me.DTP_DateEcriture.DTP_DateWidth = 0
        Me.DTP_DateEcriture.DTP_TimeWidth = 0
        Me.DTP_DateEcriture.Location = New System.Drawing.Point(107, 231)
        Me.DTP_DateEcriture.ModeDateSeule = False
        Me.DTP_DateEcriture.ModeHeureSeul = False
        Me.DTP_DateEcriture.Name = "DTP_DateEcriture"
        Me.DTP_DateEcriture.ShowUpDownDate = False
        Me.DTP_DateEcriture.ShowUpDownTime = True
        Me.DTP_DateEcriture.Size = New System.Drawing.Size(222, 22)
        Me.DTP_DateEcriture.TabIndex = 16
        Me.DTP_DateEcriture.TypeFormatDate = Nothing
        Me.DTP_DateEcriture.TypeFormatTime = Nothing
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(22, 236)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Date d'écriture"
        '
        'txtDebit
        '
        Me.txtDebit.Location = New System.Drawing.Point(107, 153)
        Me.txtDebit.MaxLength = 10
        Me.txtDebit.Name = "txtDebit"
        Me.txtDebit.Size = New System.Drawing.Size(106, 20)
        Me.txtDebit.TabIndex = 18
        '
        'txtCredit
        '
        Me.txtCredit.Location = New System.Drawing.Point(107, 179)
        Me.txtCredit.MaxLength = 10
        Me.txtCredit.Name = "txtCredit"
        Me.txtCredit.Size = New System.Drawing.Size(106, 20)
        Me.txtCredit.TabIndex = 19
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(69, 156)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 13)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Débit"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(64, 182)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(34, 13)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "Crédit"
        '
        'txtIdJournal
        '
        Me.txtIdJournal.Location = New System.Drawing.Point(364, 182)
        Me.txtIdJournal.Name = "txtIdJournal"
        Me.txtIdJournal.Size = New System.Drawing.Size(59, 20)
        Me.txtIdJournal.TabIndex = 23
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(225, 23)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 13)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Journal"
        '
        'txtNumEcriture
        '
        Me.txtNumEcriture.Location = New System.Drawing.Point(107, 127)
        Me.txtNumEcriture.MaxLength = 20
        Me.txtNumEcriture.Name = "txtNumEcriture"
        Me.txtNumEcriture.Size = New System.Drawing.Size(183, 20)
        Me.txtNumEcriture.TabIndex = 24
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(18, 130)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(83, 13)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "Numéro Ecriture"
        '
        'CboJournalComptable1
        '
        Me.CboJournalComptable1.Location = New System.Drawing.Point(272, 20)
        Me.CboJournalComptable1.Name = "CboJournalComptable1"
        Me.CboJournalComptable1.ShowElementAucun = True
        Me.CboJournalComptable1.Size = New System.Drawing.Size(227, 23)
        Me.CboJournalComptable1.TabIndex = 26
        '
        'CtrlEcritureComptable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CboJournalComptable1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtNumEcriture)
        Me.Controls.Add(Me.txtIdJournal)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtCredit)
        Me.Controls.Add(Me.txtDebit)
        Me.Controls.Add(Me.DTP_DateEcriture)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtCodeComptable)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtLibelle)
        Me.Controls.Add(Me.txtId)
        Me.Controls.Add(Me.txtRefPiece)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblId)
        Me.Name = "CtrlEcritureComptable"
        Me.Size = New System.Drawing.Size(537, 282)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ErrorProvider1 As ErrorProvider
    Friend WithEvents Label4 As Label
    Friend WithEvents lblId As Label
    Friend WithEvents txtId As TextBox
    Friend WithEvents txtRefPiece As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtLibelle As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtCodeComptable As TextBox
    Friend WithEvents DTP_DateEcriture As CtrlDateTimePiker
    Friend WithEvents Label3 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtCredit As TextBox
    Friend WithEvents txtDebit As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtNumEcriture As TextBox
    Friend WithEvents txtIdJournal As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents CboJournalComptable1 As CboJournalComptable
End Class
