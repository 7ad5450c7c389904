<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlImageStored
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CtrlImageStored))
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.btnPhotoSearch = New System.Windows.Forms.Button()
        Me.txtCheminPhoto = New System.Windows.Forms.TextBox()
        Me.txtIdImageStored = New System.Windows.Forms.TextBox()
        Me.chkEstMiniature = New System.Windows.Forms.CheckBox()
        Me.txtDescriptifImage = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBoxHelp = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblCheminImage = New System.Windows.Forms.Label()
        Me.chkPublieInAnnonce = New System.Windows.Forms.CheckBox()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(22, 36)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(278, 162)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'btnPhotoSearch
        '
        Me.btnPhotoSearch.Image = My.Resources.Resources.add_16
        Me.btnPhotoSearch.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPhotoSearch.Location = New System.Drawing.Point(568, 36)
        Me.btnPhotoSearch.Name = "btnPhotoSearch"
        Me.btnPhotoSearch.Size = New System.Drawing.Size(147, 23)
        Me.btnPhotoSearch.TabIndex = 1
        Me.btnPhotoSearch.Text = "Parcourir ..."
        Me.btnPhotoSearch.UseVisualStyleBackColor = True
        '
        'txtCheminPhoto
        '
        Me.txtCheminPhoto.Location = New System.Drawing.Point(309, 60)
        Me.txtCheminPhoto.Name = "txtCheminPhoto"
        Me.txtCheminPhoto.Size = New System.Drawing.Size(406, 20)
        Me.txtCheminPhoto.TabIndex = 2
        '
        'txtIdImageStored
        '
        Me.txtIdImageStored.Enabled = False
        Me.txtIdImageStored.Location = New System.Drawing.Point(606, 161)
        Me.txtIdImageStored.Name = "txtIdImageStored"
        Me.txtIdImageStored.Size = New System.Drawing.Size(75, 20)
        Me.txtIdImageStored.TabIndex = 3
        Me.txtIdImageStored.Visible = False
        '
        'chkEstMiniature
        '
        Me.chkEstMiniature.AutoSize = True
        Me.chkEstMiniature.Checked = True
        Me.chkEstMiniature.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEstMiniature.Location = New System.Drawing.Point(312, 161)
        Me.chkEstMiniature.Name = "chkEstMiniature"
        Me.chkEstMiniature.Size = New System.Drawing.Size(172, 17)
        Me.chkEstMiniature.TabIndex = 4
        Me.chkEstMiniature.Text = "Définir comme image principale"
        Me.chkEstMiniature.UseVisualStyleBackColor = True
        '
        'txtDescriptifImage
        '
        Me.txtDescriptifImage.Location = New System.Drawing.Point(309, 122)
        Me.txtDescriptifImage.MaxLength = 150
        Me.txtDescriptifImage.Multiline = True
        Me.txtDescriptifImage.Name = "txtDescriptifImage"
        Me.txtDescriptifImage.Size = New System.Drawing.Size(406, 23)
        Me.txtDescriptifImage.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(306, 106)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(193, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Description image (100 caractères max)"
        '
        'PictureBoxHelp
        '
        Me.PictureBoxHelp.Image = My.Resources.Resources.aide_32
        Me.PictureBoxHelp.Location = New System.Drawing.Point(505, 87)
        Me.PictureBoxHelp.Name = "PictureBoxHelp"
        Me.PictureBoxHelp.Size = New System.Drawing.Size(32, 32)
        Me.PictureBoxHelp.TabIndex = 113
        Me.PictureBoxHelp.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBoxHelp, resources.GetString("PictureBoxHelp.ToolTip"))
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Enabled = False
        Me.Label2.Location = New System.Drawing.Point(550, 164)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 114
        Me.Label2.Text = "N° image"
        Me.Label2.Visible = False
        '
        'lblCheminImage
        '
        Me.lblCheminImage.AutoSize = True
        Me.lblCheminImage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCheminImage.Location = New System.Drawing.Point(309, 41)
        Me.lblCheminImage.Name = "lblCheminImage"
        Me.lblCheminImage.Size = New System.Drawing.Size(85, 13)
        Me.lblCheminImage.TabIndex = 115
        Me.lblCheminImage.Text = "Chemin image"
        '
        'chkPublieInAnnonce
        '
        Me.chkPublieInAnnonce.AutoSize = True
        Me.chkPublieInAnnonce.Checked = True
        Me.chkPublieInAnnonce.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPublieInAnnonce.Location = New System.Drawing.Point(312, 184)
        Me.chkPublieInAnnonce.Name = "chkPublieInAnnonce"
        Me.chkPublieInAnnonce.Size = New System.Drawing.Size(188, 17)
        Me.chkPublieInAnnonce.TabIndex = 116
        Me.chkPublieInAnnonce.Text = "Utiliser image dans petite annonce"
        Me.chkPublieInAnnonce.UseVisualStyleBackColor = True
        '
        'CtrlImageStored
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chkPublieInAnnonce)
        Me.Controls.Add(Me.lblCheminImage)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PictureBoxHelp)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDescriptifImage)
        Me.Controls.Add(Me.chkEstMiniature)
        Me.Controls.Add(Me.txtIdImageStored)
        Me.Controls.Add(Me.txtCheminPhoto)
        Me.Controls.Add(Me.btnPhotoSearch)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "CtrlImageStored"
        Me.Size = New System.Drawing.Size(741, 233)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents txtIdImageStored As System.Windows.Forms.TextBox
    Friend WithEvents txtCheminPhoto As System.Windows.Forms.TextBox
    Friend WithEvents btnPhotoSearch As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents chkEstMiniature As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDescriptifImage As System.Windows.Forms.TextBox
    Friend WithEvents PictureBoxHelp As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblCheminImage As System.Windows.Forms.Label
    Friend WithEvents chkPublieInAnnonce As System.Windows.Forms.CheckBox

End Class
