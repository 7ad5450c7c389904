<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlOnglets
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CtrlOnglets))
        Me.ImageListOnglet = New System.Windows.Forms.ImageList(Me.components)
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.CtrlGridLocationLiee1 = New galrarix.soltetia.UI.CtrlGridLocationLiee()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.CtrlGridMessages1 = New galrarix.soltetia.UiLibForm.CtrlGridMessages()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.CtrlParamAffichagePlanning1 = New galrarix.soltetia.UI.CtrlOngletParamAffichage()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.CtrlInfosRapideLocation1 = New galrarix.soltetia.UiLibForm.CtrlInfosRapideLocation()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage4.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageListOnglet
        '
        Me.ImageListOnglet.ImageStream = CType(resources.GetObject("ImageListOnglet.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListOnglet.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListOnglet.Images.SetKeyName(0, "flag_bleue.png")
        Me.ImageListOnglet.Images.SetKeyName(1, "flag_gris.png")
        Me.ImageListOnglet.Images.SetKeyName(2, "flag_rouge.png")
        Me.ImageListOnglet.Images.SetKeyName(3, "flag_orange.png")
        Me.ImageListOnglet.Images.SetKeyName(4, "flag_brun.png")
        Me.ImageListOnglet.Images.SetKeyName(5, "flag_blanc.png")
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.CtrlGridLocationLiee1)
        Me.TabPage4.Location = New System.Drawing.Point(4, 23)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(1045, 215)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Locations du contrat"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'CtrlGridLocationLiee1
        '
        Me.CtrlGridLocationLiee1.AppContext = Nothing
        Me.CtrlGridLocationLiee1.AutoScroll = True
        Me.CtrlGridLocationLiee1.CurrentMasterLocation = Nothing
        Me.CtrlGridLocationLiee1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtrlGridLocationLiee1.Location = New System.Drawing.Point(3, 3)
        Me.CtrlGridLocationLiee1.LocationSelectedInGrille = Nothing
        Me.CtrlGridLocationLiee1.LocationSelectedInPlanning = Nothing
        Me.CtrlGridLocationLiee1.lstLigneLocLiee = Nothing
        Me.CtrlGridLocationLiee1.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlGridLocationLiee1.Name = "CtrlGridLocationLiee1"
        Me.CtrlGridLocationLiee1.Size = New System.Drawing.Size(1039, 209)
        Me.CtrlGridLocationLiee1.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.AutoScroll = True
        Me.TabPage3.Controls.Add(Me.CtrlGridMessages1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 23)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(1045, 215)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Messages"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'CtrlGridMessages1
        '
        Me.CtrlGridMessages1.AutoScroll = True
        Me.CtrlGridMessages1.AutoSize = True
        Me.CtrlGridMessages1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtrlGridMessages1.Location = New System.Drawing.Point(2, 2)
        Me.CtrlGridMessages1.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlGridMessages1.Name = "CtrlGridMessages1"
        Me.CtrlGridMessages1.Size = New System.Drawing.Size(1039, 209)
        Me.CtrlGridMessages1.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.AutoScroll = True
        Me.TabPage2.Controls.Add(Me.CtrlParamAffichagePlanning1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1045, 215)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Affichage"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'CtrlParamAffichagePlanning1
        '
        Me.CtrlParamAffichagePlanning1.AppContext = Nothing
        Me.CtrlParamAffichagePlanning1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtrlParamAffichagePlanning1.Location = New System.Drawing.Point(3, 3)
        Me.CtrlParamAffichagePlanning1.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlParamAffichagePlanning1.Name = "CtrlParamAffichagePlanning1"
        Me.CtrlParamAffichagePlanning1.Size = New System.Drawing.Size(1147, 231)
        Me.CtrlParamAffichagePlanning1.TabIndex = 3
        '
        'TabPage1
        '
        Me.TabPage1.AutoScroll = True
        Me.TabPage1.BackColor = System.Drawing.Color.Transparent
        Me.TabPage1.Controls.Add(Me.CtrlInfosRapideLocation1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1045, 215)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Infos sélection"
        '
        'CtrlInfosRapideLocation1
        '
        Me.CtrlInfosRapideLocation1.AppContext = Nothing
        Me.CtrlInfosRapideLocation1.AutoScroll = True
        Me.CtrlInfosRapideLocation1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtrlInfosRapideLocation1.Location = New System.Drawing.Point(3, 3)
        Me.CtrlInfosRapideLocation1.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlInfosRapideLocation1.Name = "CtrlInfosRapideLocation1"
        Me.CtrlInfosRapideLocation1.Size = New System.Drawing.Size(1147, 231)
        Me.CtrlInfosRapideLocation1.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.ImageList = Me.ImageListOnglet
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1053, 242)
        Me.TabControl1.TabIndex = 0
        '
        'CtrlOnglets
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "CtrlOnglets"
        Me.Size = New System.Drawing.Size(1053, 242)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageListOnglet As System.Windows.Forms.ImageList
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents CtrlGridMessages1 As galrarix.soltetia.UiLibForm.CtrlGridMessages
    Friend WithEvents CtrlParamAffichagePlanning1 As galrarix.soltetia.UI.CtrlOngletParamAffichage
    Friend WithEvents CtrlInfosRapideLocation1 As galrarix.soltetia.UiLibForm.CtrlInfosRapideLocation
    Friend WithEvents CtrlGridLocationLiee1 As galrarix.soltetia.UI.CtrlGridLocationLiee

End Class
