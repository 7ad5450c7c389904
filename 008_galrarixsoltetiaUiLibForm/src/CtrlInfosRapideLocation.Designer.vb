<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlInfosRapideLocation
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CtrlInfosRapideLocation))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BtViewAdresse = New System.Windows.Forms.Button()
        Me.btnItineraire = New System.Windows.Forms.Button()
        Me.lblRemarqueValue = New System.Windows.Forms.Label()
        Me.lblClientValue = New System.Windows.Forms.Label()
        Me.lblDateLocFin = New System.Windows.Forms.Label()
        Me.lblDateLocDebut = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LblLivraisonAller = New System.Windows.Forms.Label()
        Me.LblLivraisonAllerValue = New System.Windows.Forms.Label()
        Me.LblLivraisonRetour = New System.Windows.Forms.Label()
        Me.LblLivraisonRetourValue = New System.Windows.Forms.Label()
        Me.LblAdresseLivraison = New System.Windows.Forms.Label()
        Me.LblAdresseLivraisonValue = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblNumLoc = New System.Windows.Forms.Label()
        Me.lblDistance = New System.Windows.Forms.Label()
        Me.lblDistanceValue = New System.Windows.Forms.Label()
        Me.lblAccessoireValue = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblItemLouerValue = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'BtViewAdresse
        '
        Me.BtViewAdresse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtViewAdresse.ForeColor = System.Drawing.Color.FloralWhite
        Me.BtViewAdresse.Image = My.Resources.Resources.carte_france_64px
        Me.BtViewAdresse.Location = New System.Drawing.Point(498, 92)
        Me.BtViewAdresse.Name = "BtViewAdresse"
        Me.BtViewAdresse.Size = New System.Drawing.Size(64, 57)
        Me.BtViewAdresse.TabIndex = 68
        Me.BtViewAdresse.Text = "Plan"
        Me.ToolTip1.SetToolTip(Me.BtViewAdresse, "Localiser adresse livraison")
        Me.BtViewAdresse.UseVisualStyleBackColor = True
        '
        'btnItineraire
        '
        Me.btnItineraire.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnItineraire.ForeColor = System.Drawing.Color.Black
        Me.btnItineraire.Image = CType(resources.GetObject("btnItineraire.Image"), System.Drawing.Image)
        Me.btnItineraire.Location = New System.Drawing.Point(568, 92)
        Me.btnItineraire.Name = "btnItineraire"
        Me.btnItineraire.Size = New System.Drawing.Size(64, 57)
        Me.btnItineraire.TabIndex = 71
        Me.btnItineraire.Text = "Itinéraire"
        Me.ToolTip1.SetToolTip(Me.btnItineraire, "Localiser adresse livraison")
        Me.btnItineraire.UseVisualStyleBackColor = True
        '
        'lblRemarqueValue
        '
        Me.lblRemarqueValue.AutoSize = True
        Me.lblRemarqueValue.Location = New System.Drawing.Point(656, 114)
        Me.lblRemarqueValue.Name = "lblRemarqueValue"
        Me.lblRemarqueValue.Size = New System.Drawing.Size(92, 15)
        Me.lblRemarqueValue.TabIndex = 66
        Me.lblRemarqueValue.Text = "remarqueValue"
        '
        'lblClientValue
        '
        Me.lblClientValue.AutoSize = True
        Me.lblClientValue.Location = New System.Drawing.Point(95, 71)
        Me.lblClientValue.Name = "lblClientValue"
        Me.lblClientValue.Size = New System.Drawing.Size(67, 15)
        Me.lblClientValue.TabIndex = 65
        Me.lblClientValue.Text = "clientValue"
        '
        'lblDateLocFin
        '
        Me.lblDateLocFin.AutoSize = True
        Me.lblDateLocFin.Location = New System.Drawing.Point(695, 23)
        Me.lblDateLocFin.Name = "lblDateLocFin"
        Me.lblDateLocFin.Size = New System.Drawing.Size(44, 15)
        Me.lblDateLocFin.TabIndex = 64
        Me.lblDateLocFin.Text = "LocFin"
        '
        'lblDateLocDebut
        '
        Me.lblDateLocDebut.AutoSize = True
        Me.lblDateLocDebut.Location = New System.Drawing.Point(387, 20)
        Me.lblDateLocDebut.Name = "lblDateLocDebut"
        Me.lblDateLocDebut.Size = New System.Drawing.Size(60, 15)
        Me.lblDateLocDebut.TabIndex = 63
        Me.lblDateLocDebut.Text = "LocDebut"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(656, 92)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 16)
        Me.Label5.TabIndex = 62
        Me.Label5.Text = "Remarque :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(30, 71)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 16)
        Me.Label3.TabIndex = 61
        Me.Label3.Text = "Client  :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(268, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(118, 16)
        Me.Label1.TabIndex = 59
        Me.Label1.Text = "Location début :"
        '
        'LblLivraisonAller
        '
        Me.LblLivraisonAller.AutoSize = True
        Me.LblLivraisonAller.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblLivraisonAller.Location = New System.Drawing.Point(30, 46)
        Me.LblLivraisonAller.Name = "LblLivraisonAller"
        Me.LblLivraisonAller.Size = New System.Drawing.Size(114, 16)
        Me.LblLivraisonAller.TabIndex = 53
        Me.LblLivraisonAller.Text = "Livraison aller :"
        '
        'LblLivraisonAllerValue
        '
        Me.LblLivraisonAllerValue.AutoSize = True
        Me.LblLivraisonAllerValue.Location = New System.Drawing.Point(142, 46)
        Me.LblLivraisonAllerValue.Name = "LblLivraisonAllerValue"
        Me.LblLivraisonAllerValue.Size = New System.Drawing.Size(115, 15)
        Me.LblLivraisonAllerValue.TabIndex = 56
        Me.LblLivraisonAllerValue.Text = "Livraison aller value"
        '
        'LblLivraisonRetour
        '
        Me.LblLivraisonRetour.AutoSize = True
        Me.LblLivraisonRetour.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblLivraisonRetour.Location = New System.Drawing.Point(268, 46)
        Me.LblLivraisonRetour.Name = "LblLivraisonRetour"
        Me.LblLivraisonRetour.Size = New System.Drawing.Size(123, 16)
        Me.LblLivraisonRetour.TabIndex = 54
        Me.LblLivraisonRetour.Text = "Livraison retour :"
        '
        'LblLivraisonRetourValue
        '
        Me.LblLivraisonRetourValue.AutoSize = True
        Me.LblLivraisonRetourValue.Location = New System.Drawing.Point(392, 46)
        Me.LblLivraisonRetourValue.Name = "LblLivraisonRetourValue"
        Me.LblLivraisonRetourValue.Size = New System.Drawing.Size(123, 15)
        Me.LblLivraisonRetourValue.TabIndex = 57
        Me.LblLivraisonRetourValue.Text = "Livraison retour value"
        '
        'LblAdresseLivraison
        '
        Me.LblAdresseLivraison.AutoSize = True
        Me.LblAdresseLivraison.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAdresseLivraison.Location = New System.Drawing.Point(549, 44)
        Me.LblAdresseLivraison.Name = "LblAdresseLivraison"
        Me.LblAdresseLivraison.Size = New System.Drawing.Size(137, 16)
        Me.LblAdresseLivraison.TabIndex = 55
        Me.LblAdresseLivraison.Text = "Adresse livraison :"
        '
        'LblAdresseLivraisonValue
        '
        Me.LblAdresseLivraisonValue.AutoSize = True
        Me.LblAdresseLivraisonValue.Location = New System.Drawing.Point(695, 45)
        Me.LblAdresseLivraisonValue.Name = "LblAdresseLivraisonValue"
        Me.LblAdresseLivraisonValue.Size = New System.Drawing.Size(133, 15)
        Me.LblAdresseLivraisonValue.TabIndex = 58
        Me.LblAdresseLivraisonValue.Text = "Adresse livraison Value"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(549, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(95, 16)
        Me.Label4.TabIndex = 67
        Me.Label4.Text = "Location fin :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(30, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 16)
        Me.Label2.TabIndex = 69
        Me.Label2.Text = "N° location :"
        '
        'lblNumLoc
        '
        Me.lblNumLoc.AutoSize = True
        Me.lblNumLoc.Location = New System.Drawing.Point(114, 21)
        Me.lblNumLoc.Name = "lblNumLoc"
        Me.lblNumLoc.Size = New System.Drawing.Size(19, 15)
        Me.lblNumLoc.TabIndex = 70
        Me.lblNumLoc.Text = "n°"
        '
        'lblDistance
        '
        Me.lblDistance.AutoSize = True
        Me.lblDistance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDistance.Location = New System.Drawing.Point(549, 68)
        Me.lblDistance.Name = "lblDistance"
        Me.lblDistance.Size = New System.Drawing.Size(73, 16)
        Me.lblDistance.TabIndex = 72
        Me.lblDistance.Text = "Distance:"
        '
        'lblDistanceValue
        '
        Me.lblDistanceValue.AutoSize = True
        Me.lblDistanceValue.Location = New System.Drawing.Point(695, 68)
        Me.lblDistanceValue.Name = "lblDistanceValue"
        Me.lblDistanceValue.Size = New System.Drawing.Size(53, 15)
        Me.lblDistanceValue.TabIndex = 73
        Me.lblDistanceValue.Text = "distance"
        '
        'lblAccessoireValue
        '
        Me.lblAccessoireValue.AutoSize = True
        Me.lblAccessoireValue.Location = New System.Drawing.Point(138, 127)
        Me.lblAccessoireValue.MaximumSize = New System.Drawing.Size(300, 0)
        Me.lblAccessoireValue.Name = "lblAccessoireValue"
        Me.lblAccessoireValue.Size = New System.Drawing.Size(97, 15)
        Me.lblAccessoireValue.TabIndex = 76
        Me.lblAccessoireValue.Text = "accessoireValue"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(30, 127)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(102, 16)
        Me.Label7.TabIndex = 75
        Me.Label7.Text = "Accessoires :"
        '
        'lblItemLouerValue
        '
        Me.lblItemLouerValue.AutoSize = True
        Me.lblItemLouerValue.Location = New System.Drawing.Point(158, 99)
        Me.lblItemLouerValue.MaximumSize = New System.Drawing.Size(300, 0)
        Me.lblItemLouerValue.Name = "lblItemLouerValue"
        Me.lblItemLouerValue.Size = New System.Drawing.Size(62, 15)
        Me.lblItemLouerValue.TabIndex = 78
        Me.lblItemLouerValue.Text = "itemValue"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(30, 99)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(122, 16)
        Me.Label8.TabIndex = 77
        Me.Label8.Text = "Eléments loués :"
        '
        'CtrlInfosRapideLocation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.Controls.Add(Me.lblItemLouerValue)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblAccessoireValue)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblDistanceValue)
        Me.Controls.Add(Me.lblDistance)
        Me.Controls.Add(Me.btnItineraire)
        Me.Controls.Add(Me.lblNumLoc)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.BtViewAdresse)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblRemarqueValue)
        Me.Controls.Add(Me.lblClientValue)
        Me.Controls.Add(Me.lblDateLocFin)
        Me.Controls.Add(Me.lblDateLocDebut)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LblLivraisonAller)
        Me.Controls.Add(Me.LblLivraisonAllerValue)
        Me.Controls.Add(Me.LblLivraisonRetour)
        Me.Controls.Add(Me.LblLivraisonRetourValue)
        Me.Controls.Add(Me.LblAdresseLivraison)
        Me.Controls.Add(Me.LblAdresseLivraisonValue)
        Me.Name = "CtrlInfosRapideLocation"
        Me.Size = New System.Drawing.Size(985, 161)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblRemarqueValue As Windows.Forms.Label
    Friend WithEvents lblClientValue As Windows.Forms.Label
    Friend WithEvents lblDateLocFin As Windows.Forms.Label
    Friend WithEvents lblDateLocDebut As Windows.Forms.Label
    Friend WithEvents Label5 As Windows.Forms.Label
    Friend WithEvents Label3 As Windows.Forms.Label
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents LblLivraisonAller As Windows.Forms.Label
    Friend WithEvents LblLivraisonAllerValue As Windows.Forms.Label
    Friend WithEvents LblLivraisonRetour As Windows.Forms.Label
    Friend WithEvents LblLivraisonRetourValue As Windows.Forms.Label
    Friend WithEvents LblAdresseLivraison As Windows.Forms.Label
    Friend WithEvents LblAdresseLivraisonValue As Windows.Forms.Label
    Friend WithEvents Label4 As Windows.Forms.Label
    Friend WithEvents BtViewAdresse As Windows.Forms.Button
    Friend WithEvents Label2 As Windows.Forms.Label
    Friend WithEvents lblNumLoc As Windows.Forms.Label
    Friend WithEvents btnItineraire As Windows.Forms.Button
    Friend WithEvents lblDistance As Windows.Forms.Label
    Friend WithEvents lblDistanceValue As Windows.Forms.Label
    Friend WithEvents lblAccessoireValue As Windows.Forms.Label
    Friend WithEvents Label7 As Windows.Forms.Label
    Friend WithEvents lblItemLouerValue As Windows.Forms.Label
    Friend WithEvents Label8 As Windows.Forms.Label
End Class
