<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlItemTarifMulti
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CtrlItemTarifMulti))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.txtTarifDemiH_C = New System.Windows.Forms.TextBox()
        Me.txtTarifTrimestre_C = New System.Windows.Forms.TextBox()
        Me.txtTarifMois_C = New System.Windows.Forms.TextBox()
        Me.txtTarifAnnee_C = New System.Windows.Forms.TextBox()
        Me.txtTarifSemaine_C = New System.Windows.Forms.TextBox()
        Me.txtTarif3J_C = New System.Windows.Forms.TextBox()
        Me.txtTarifDemiJ_C = New System.Windows.Forms.TextBox()
        Me.txtTarifH_C = New System.Windows.Forms.TextBox()
        Me.TxtTarifJ_C = New System.Windows.Forms.TextBox()
        Me.TxtTarif5J_C = New System.Windows.Forms.TextBox()
        Me.txtTarifDemiH_B = New System.Windows.Forms.TextBox()
        Me.txtTarifTrimestre_B = New System.Windows.Forms.TextBox()
        Me.txtTarifMois_B = New System.Windows.Forms.TextBox()
        Me.txtTarifAnnee_B = New System.Windows.Forms.TextBox()
        Me.txtTarifSemaine_B = New System.Windows.Forms.TextBox()
        Me.txtTarif3J_B = New System.Windows.Forms.TextBox()
        Me.txtTarifDemiJ_B = New System.Windows.Forms.TextBox()
        Me.txtTarifH_B = New System.Windows.Forms.TextBox()
        Me.TxtTarifJ_B = New System.Windows.Forms.TextBox()
        Me.TxtTarif5J_B = New System.Windows.Forms.TextBox()
        Me.lblTarifC = New System.Windows.Forms.Label()
        Me.lblTarifB = New System.Windows.Forms.Label()
        Me.lblTarifA = New System.Windows.Forms.Label()
        Me.txtTarifDemiH_A = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtTarifTrimestre_A = New System.Windows.Forms.TextBox()
        Me.txtTarifMois_A = New System.Windows.Forms.TextBox()
        Me.txtTarifAnnee_A = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txtTarifSemaine_A = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtTarif3J_A = New System.Windows.Forms.TextBox()
        Me.txtTarifDemiJ_A = New System.Windows.Forms.TextBox()
        Me.txtTarifH_A = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.TxtTarifJ_A = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtTarif5J_A = New System.Windows.Forms.TextBox()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.RotateLabel2 = New galrarix.soltetia.UiLibForm.RotateLabel()
        Me.RotateLabel1 = New galrarix.soltetia.UiLibForm.RotateLabel()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Controls.Add(Me.RotateLabel2)
        Me.GroupBox1.Controls.Add(Me.RotateLabel1)
        Me.GroupBox1.Controls.Add(Me.txtTarifDemiH_C)
        Me.GroupBox1.Controls.Add(Me.txtTarifTrimestre_C)
        Me.GroupBox1.Controls.Add(Me.txtTarifMois_C)
        Me.GroupBox1.Controls.Add(Me.txtTarifAnnee_C)
        Me.GroupBox1.Controls.Add(Me.txtTarifSemaine_C)
        Me.GroupBox1.Controls.Add(Me.txtTarif3J_C)
        Me.GroupBox1.Controls.Add(Me.txtTarifDemiJ_C)
        Me.GroupBox1.Controls.Add(Me.txtTarifH_C)
        Me.GroupBox1.Controls.Add(Me.TxtTarifJ_C)
        Me.GroupBox1.Controls.Add(Me.TxtTarif5J_C)
        Me.GroupBox1.Controls.Add(Me.txtTarifDemiH_B)
        Me.GroupBox1.Controls.Add(Me.txtTarifTrimestre_B)
        Me.GroupBox1.Controls.Add(Me.txtTarifMois_B)
        Me.GroupBox1.Controls.Add(Me.txtTarifAnnee_B)
        Me.GroupBox1.Controls.Add(Me.txtTarifSemaine_B)
        Me.GroupBox1.Controls.Add(Me.txtTarif3J_B)
        Me.GroupBox1.Controls.Add(Me.txtTarifDemiJ_B)
        Me.GroupBox1.Controls.Add(Me.txtTarifH_B)
        Me.GroupBox1.Controls.Add(Me.TxtTarifJ_B)
        Me.GroupBox1.Controls.Add(Me.TxtTarif5J_B)
        Me.GroupBox1.Controls.Add(Me.lblTarifC)
        Me.GroupBox1.Controls.Add(Me.lblTarifB)
        Me.GroupBox1.Controls.Add(Me.lblTarifA)
        Me.GroupBox1.Controls.Add(Me.txtTarifDemiH_A)
        Me.GroupBox1.Controls.Add(Me.Label41)
        Me.GroupBox1.Controls.Add(Me.txtTarifTrimestre_A)
        Me.GroupBox1.Controls.Add(Me.txtTarifMois_A)
        Me.GroupBox1.Controls.Add(Me.txtTarifAnnee_A)
        Me.GroupBox1.Controls.Add(Me.Label40)
        Me.GroupBox1.Controls.Add(Me.txtTarifSemaine_A)
        Me.GroupBox1.Controls.Add(Me.Label39)
        Me.GroupBox1.Controls.Add(Me.Label36)
        Me.GroupBox1.Controls.Add(Me.Label35)
        Me.GroupBox1.Controls.Add(Me.txtTarif3J_A)
        Me.GroupBox1.Controls.Add(Me.txtTarifDemiJ_A)
        Me.GroupBox1.Controls.Add(Me.txtTarifH_A)
        Me.GroupBox1.Controls.Add(Me.Label34)
        Me.GroupBox1.Controls.Add(Me.Label37)
        Me.GroupBox1.Controls.Add(Me.Label38)
        Me.GroupBox1.Controls.Add(Me.TxtTarifJ_A)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.TxtTarif5J_A)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(382, 318)
        Me.GroupBox1.TabIndex = 113
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tarifs location"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.aide_32
        Me.PictureBox1.Location = New System.Drawing.Point(46, 19)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabIndex = 150
        Me.PictureBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox1, resources.GetString("PictureBox1.ToolTip"))
        '
        'txtTarifDemiH_C
        '
        Me.txtTarifDemiH_C.Location = New System.Drawing.Point(281, 54)
        Me.txtTarifDemiH_C.MaxLength = 11
        Me.txtTarifDemiH_C.Name = "txtTarifDemiH_C"
        Me.txtTarifDemiH_C.Size = New System.Drawing.Size(77, 20)
        Me.txtTarifDemiH_C.TabIndex = 138
        Me.ToolTip1.SetToolTip(Me.txtTarifDemiH_C, "Renseigner ici le tarif pour 1/2 heure de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le nombre de 1/2 heure co" &
        "ntenue dans la période de location pour établir la facture.")
        '
        'txtTarifTrimestre_C
        '
        Me.txtTarifTrimestre_C.Location = New System.Drawing.Point(281, 267)
        Me.txtTarifTrimestre_C.MaxLength = 11
        Me.txtTarifTrimestre_C.Name = "txtTarifTrimestre_C"
        Me.txtTarifTrimestre_C.Size = New System.Drawing.Size(77, 20)
        Me.txtTarifTrimestre_C.TabIndex = 146
        Me.ToolTip1.SetToolTip(Me.txtTarifTrimestre_C, "Renseigner ici le tarif pour 3 mois de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le nombre de pério" &
        "de de 3 mois contenue dans la période de location pour établir la facture.")
        '
        'txtTarifMois_C
        '
        Me.txtTarifMois_C.Location = New System.Drawing.Point(281, 241)
        Me.txtTarifMois_C.MaxLength = 11
        Me.txtTarifMois_C.Name = "txtTarifMois_C"
        Me.txtTarifMois_C.Size = New System.Drawing.Size(77, 20)
        Me.txtTarifMois_C.TabIndex = 145
        Me.ToolTip1.SetToolTip(Me.txtTarifMois_C, "Renseigner ici le tarif pour un 1 mois de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le nombre de mois co" &
        "ntenu dans la période de location pour établir la facture. ")
        '
        'txtTarifAnnee_C
        '
        Me.txtTarifAnnee_C.Location = New System.Drawing.Point(281, 293)
        Me.txtTarifAnnee_C.MaxLength = 11
        Me.txtTarifAnnee_C.Name = "txtTarifAnnee_C"
        Me.txtTarifAnnee_C.Size = New System.Drawing.Size(77, 20)
        Me.txtTarifAnnee_C.TabIndex = 147
        Me.ToolTip1.SetToolTip(Me.txtTarifAnnee_C, "Renseigner ici le tarif pour une année de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le nombre d'année c" &
        "ontenue dans la période de location pour établir la facture.")
        '
        'txtTarifSemaine_C
        '
        Me.txtTarifSemaine_C.Location = New System.Drawing.Point(281, 215)
        Me.txtTarifSemaine_C.MaxLength = 11
        Me.txtTarifSemaine_C.Name = "txtTarifSemaine_C"
        Me.txtTarifSemaine_C.Size = New System.Drawing.Size(77, 20)
        Me.txtTarifSemaine_C.TabIndex = 144
        Me.ToolTip1.SetToolTip(Me.txtTarifSemaine_C, "Renseigner ici le tarif pour une période de 7 jours de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel compt" &
        "era le nombre de période de 7 jours contenue dans la période de location pour éta" &
        "blir la facture.")
        '
        'txtTarif3J_C
        '
        Me.txtTarif3J_C.Location = New System.Drawing.Point(281, 158)
        Me.txtTarif3J_C.MaxLength = 11
        Me.txtTarif3J_C.Name = "txtTarif3J_C"
        Me.txtTarif3J_C.Size = New System.Drawing.Size(77, 20)
        Me.txtTarif3J_C.TabIndex = 142
        Me.ToolTip1.SetToolTip(Me.txtTarif3J_C, "Renseigner ici le tarif pour une période de 3 jours de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le" &
        " nombre de période de 3 jours contenue dans la période de location pour établir la" &
        " facture.")
        '
        'txtTarifDemiJ_C
        '
        Me.txtTarifDemiJ_C.Location = New System.Drawing.Point(281, 106)
        Me.txtTarifDemiJ_C.MaxLength = 11
        Me.txtTarifDemiJ_C.Name = "txtTarifDemiJ_C"
        Me.txtTarifDemiJ_C.Size = New System.Drawing.Size(77, 20)
        Me.txtTarifDemiJ_C.TabIndex = 140
        Me.ToolTip1.SetToolTip(Me.txtTarifDemiJ_C, "Renseigner ici le tarif pour 1/2 journée de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le nombre de 1/" &
        "2 journée contenue dans la période de location pour établir la facture.")
        '
        'txtTarifH_C
        '
        Me.txtTarifH_C.Location = New System.Drawing.Point(281, 80)
        Me.txtTarifH_C.MaxLength = 11
        Me.txtTarifH_C.Name = "txtTarifH_C"
        Me.txtTarifH_C.Size = New System.Drawing.Size(77, 20)
        Me.txtTarifH_C.TabIndex = 139
        Me.ToolTip1.SetToolTip(Me.txtTarifH_C, "Renseigner ici le tarif pour 1 heure de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le nombre d'heure " &
        "contenue dans la période de location pour établir la facture.")
        '
        'TxtTarifJ_C
        '
        Me.TxtTarifJ_C.Location = New System.Drawing.Point(281, 132)
        Me.TxtTarifJ_C.MaxLength = 11
        Me.TxtTarifJ_C.Name = "TxtTarifJ_C"
        Me.TxtTarifJ_C.Size = New System.Drawing.Size(77, 20)
        Me.TxtTarifJ_C.TabIndex = 141
        Me.ToolTip1.SetToolTip(Me.TxtTarifJ_C, "Renseigner ici le tarif pour 1 jour de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le nombre de jour " &
        "contenu dans la période de location pour établir la facture.")
        '
        'TxtTarif5J_C
        '
        Me.TxtTarif5J_C.Location = New System.Drawing.Point(281, 187)
        Me.TxtTarif5J_C.MaxLength = 11
        Me.TxtTarif5J_C.Name = "TxtTarif5J_C"
        Me.TxtTarif5J_C.Size = New System.Drawing.Size(77, 20)
        Me.TxtTarif5J_C.TabIndex = 143
        Me.ToolTip1.SetToolTip(Me.TxtTarif5J_C, "Renseigner ici le tarif pour une période de 5 jours de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera l" &
        "e nombre de période de 5 jours contenue dans la période de location pour établir " &
        "la facture.")
        '
        'txtTarifDemiH_B
        '
        Me.txtTarifDemiH_B.Location = New System.Drawing.Point(187, 54)
        Me.txtTarifDemiH_B.MaxLength = 11
        Me.txtTarifDemiH_B.Name = "txtTarifDemiH_B"
        Me.txtTarifDemiH_B.Size = New System.Drawing.Size(77, 20)
        Me.txtTarifDemiH_B.TabIndex = 128
        Me.ToolTip1.SetToolTip(Me.txtTarifDemiH_B, "Renseigner ici le tarif pour 1/2 heure de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le nombre de 1/2 " &
        "heure contenue dans la période de location pour établir la facture.")
        '
        'txtTarifTrimestre_B
        '
        Me.txtTarifTrimestre_B.Location = New System.Drawing.Point(187, 267)
        Me.txtTarifTrimestre_B.MaxLength = 11
        Me.txtTarifTrimestre_B.Name = "txtTarifTrimestre_B"
        Me.txtTarifTrimestre_B.Size = New System.Drawing.Size(77, 20)
        Me.txtTarifTrimestre_B.TabIndex = 136
        Me.ToolTip1.SetToolTip(Me.txtTarifTrimestre_B, "Renseigner ici le tarif pour 3 mois de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le nombre de pério" &
        "de de 3 mois contenue dans la période de location pour établir la facture.")
        '
        'txtTarifMois_B
        '
        Me.txtTarifMois_B.Location = New System.Drawing.Point(187, 241)
        Me.txtTarifMois_B.MaxLength = 11
        Me.txtTarifMois_B.Name = "txtTarifMois_B"
        Me.txtTarifMois_B.Size = New System.Drawing.Size(77, 20)
        Me.txtTarifMois_B.TabIndex = 135
        Me.ToolTip1.SetToolTip(Me.txtTarifMois_B, "Renseigner ici le tarif pour un 1 mois de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le nombre de mois co" &
        "ntenu dans la période de location pour établir la facture. ")
        '
        'txtTarifAnnee_B
        '
        Me.txtTarifAnnee_B.Location = New System.Drawing.Point(187, 293)
        Me.txtTarifAnnee_B.MaxLength = 11
        Me.txtTarifAnnee_B.Name = "txtTarifAnnee_B"
        Me.txtTarifAnnee_B.Size = New System.Drawing.Size(77, 20)
        Me.txtTarifAnnee_B.TabIndex = 137
        Me.ToolTip1.SetToolTip(Me.txtTarifAnnee_B, "Renseigner ici le tarif pour une année de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le nombre d'année c" &
        "ontenue dans la période de location pour établir la facture.")
        '
        'txtTarifSemaine_B
        '
        Me.txtTarifSemaine_B.Location = New System.Drawing.Point(187, 215)
        Me.txtTarifSemaine_B.MaxLength = 11
        Me.txtTarifSemaine_B.Name = "txtTarifSemaine_B"
        Me.txtTarifSemaine_B.Size = New System.Drawing.Size(77, 20)
        Me.txtTarifSemaine_B.TabIndex = 134
        Me.ToolTip1.SetToolTip(Me.txtTarifSemaine_B, "Renseigner ici le tarif pour une période de 7 jours de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel compt" &
        "era le nombre de période de 7 jours contenue dans la période de location pour éta" &
        "blir la facture.")
        '
        'txtTarif3J_B
        '
        Me.txtTarif3J_B.Location = New System.Drawing.Point(187, 158)
        Me.txtTarif3J_B.MaxLength = 11
        Me.txtTarif3J_B.Name = "txtTarif3J_B"
        Me.txtTarif3J_B.Size = New System.Drawing.Size(77, 20)
        Me.txtTarif3J_B.TabIndex = 132
        Me.ToolTip1.SetToolTip(Me.txtTarif3J_B, "Renseigner ici le tarif pour une période de 3 jours de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le" &
        " nombre de période de 3 jours contenue dans la période de location pour établir la" &
        " facture.")
        '
        'txtTarifDemiJ_B
        '
        Me.txtTarifDemiJ_B.Location = New System.Drawing.Point(187, 106)
        Me.txtTarifDemiJ_B.MaxLength = 11
        Me.txtTarifDemiJ_B.Name = "txtTarifDemiJ_B"
        Me.txtTarifDemiJ_B.Size = New System.Drawing.Size(77, 20)
        Me.txtTarifDemiJ_B.TabIndex = 130
        Me.ToolTip1.SetToolTip(Me.txtTarifDemiJ_B, "Renseigner ici le tarif pour 1/2 journée de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le nombre de 1/" &
        "2 journée contenue dans la période de location pour établir la facture.")
        '
        'txtTarifH_B
        '
        Me.txtTarifH_B.Location = New System.Drawing.Point(187, 80)
        Me.txtTarifH_B.MaxLength = 11
        Me.txtTarifH_B.Name = "txtTarifH_B"
        Me.txtTarifH_B.Size = New System.Drawing.Size(77, 20)
        Me.txtTarifH_B.TabIndex = 129
        Me.ToolTip1.SetToolTip(Me.txtTarifH_B, "Renseigner ici le tarif pour 1 heure de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le nombre d'heure " &
        "contenue dans la période de location pour établir la facture.")
        '
        'TxtTarifJ_B
        '
        Me.TxtTarifJ_B.Location = New System.Drawing.Point(187, 132)
        Me.TxtTarifJ_B.MaxLength = 11
        Me.TxtTarifJ_B.Name = "TxtTarifJ_B"
        Me.TxtTarifJ_B.Size = New System.Drawing.Size(77, 20)
        Me.TxtTarifJ_B.TabIndex = 131
        Me.ToolTip1.SetToolTip(Me.TxtTarifJ_B, "Renseigner ici le tarif pour 1 jour de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le nombre de jour " &
        "contenu dans la période de location pour établir la facture.")
        '
        'TxtTarif5J_B
        '
        Me.TxtTarif5J_B.Location = New System.Drawing.Point(187, 187)
        Me.TxtTarif5J_B.MaxLength = 11
        Me.TxtTarif5J_B.Name = "TxtTarif5J_B"
        Me.TxtTarif5J_B.Size = New System.Drawing.Size(77, 20)
        Me.TxtTarif5J_B.TabIndex = 133
        Me.ToolTip1.SetToolTip(Me.TxtTarif5J_B, "Renseigner ici le tarif pour une période de 5 jours de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera l" &
        "e nombre de période de 5 jours contenue dans la période de location pour établir " &
        "la facture.")
        '
        'lblTarifC
        '
        Me.lblTarifC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTarifC.Location = New System.Drawing.Point(281, 38)
        Me.lblTarifC.Name = "lblTarifC"
        Me.lblTarifC.Size = New System.Drawing.Size(77, 13)
        Me.lblTarifC.TabIndex = 127
        Me.lblTarifC.Text = "Tarif C"
        Me.lblTarifC.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTarifB
        '
        Me.lblTarifB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTarifB.Location = New System.Drawing.Point(187, 38)
        Me.lblTarifB.Name = "lblTarifB"
        Me.lblTarifB.Size = New System.Drawing.Size(77, 13)
        Me.lblTarifB.TabIndex = 126
        Me.lblTarifB.Text = "Tarif B"
        Me.lblTarifB.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTarifA
        '
        Me.lblTarifA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTarifA.Location = New System.Drawing.Point(98, 38)
        Me.lblTarifA.Name = "lblTarifA"
        Me.lblTarifA.Size = New System.Drawing.Size(74, 13)
        Me.lblTarifA.TabIndex = 125
        Me.lblTarifA.Text = "Tarif A"
        Me.lblTarifA.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtTarifDemiH_A
        '
        Me.txtTarifDemiH_A.Location = New System.Drawing.Point(95, 54)
        Me.txtTarifDemiH_A.MaxLength = 11
        Me.txtTarifDemiH_A.Name = "txtTarifDemiH_A"
        Me.txtTarifDemiH_A.Size = New System.Drawing.Size(77, 20)
        Me.txtTarifDemiH_A.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtTarifDemiH_A, "Renseigner ici le tarif pour 1/2 heure de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le nombre de 1/2 " &
        "heure contenue dans la période de location pour établir la facture.")
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(39, 59)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(54, 12)
        Me.Label41.TabIndex = 124
        Me.Label41.Text = "1/2 Heure"
        '
        'txtTarifTrimestre_A
        '
        Me.txtTarifTrimestre_A.Location = New System.Drawing.Point(95, 267)
        Me.txtTarifTrimestre_A.MaxLength = 11
        Me.txtTarifTrimestre_A.Name = "txtTarifTrimestre_A"
        Me.txtTarifTrimestre_A.Size = New System.Drawing.Size(77, 20)
        Me.txtTarifTrimestre_A.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.txtTarifTrimestre_A, "Renseigner ici le tarif pour 3 mois de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le nombre de pério" &
        "de de 3 mois contenue dans la période de location pour établir la facture.")
        '
        'txtTarifMois_A
        '
        Me.txtTarifMois_A.Location = New System.Drawing.Point(95, 241)
        Me.txtTarifMois_A.MaxLength = 11
        Me.txtTarifMois_A.Name = "txtTarifMois_A"
        Me.txtTarifMois_A.Size = New System.Drawing.Size(77, 20)
        Me.txtTarifMois_A.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.txtTarifMois_A, "Renseigner ici le tarif pour un 1 mois de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le nombre de mois co" &
        "ntenu dans la période de location pour établir la facture. ")
        '
        'txtTarifAnnee_A
        '
        Me.txtTarifAnnee_A.Location = New System.Drawing.Point(95, 293)
        Me.txtTarifAnnee_A.MaxLength = 11
        Me.txtTarifAnnee_A.Name = "txtTarifAnnee_A"
        Me.txtTarifAnnee_A.Size = New System.Drawing.Size(77, 20)
        Me.txtTarifAnnee_A.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.txtTarifAnnee_A, "Renseigner ici le tarif pour une année de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le nombre d'année c" &
        "ontenue dans la période de location pour établir la facture.")
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(39, 271)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(53, 12)
        Me.Label40.TabIndex = 120
        Me.Label40.Text = "Trimestre"
        '
        'txtTarifSemaine_A
        '
        Me.txtTarifSemaine_A.Location = New System.Drawing.Point(95, 215)
        Me.txtTarifSemaine_A.MaxLength = 11
        Me.txtTarifSemaine_A.Name = "txtTarifSemaine_A"
        Me.txtTarifSemaine_A.Size = New System.Drawing.Size(77, 20)
        Me.txtTarifSemaine_A.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.txtTarifSemaine_A, "Renseigner ici le tarif pour une période de 7 jours de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel compt" &
        "era le nombre de période de 7 jours contenue dans la période de location pour éta" &
        "blir la facture.")
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(39, 297)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(37, 12)
        Me.Label39.TabIndex = 118
        Me.Label39.Text = "Année"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(39, 245)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(30, 12)
        Me.Label36.TabIndex = 117
        Me.Label36.Text = "Mois"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(39, 219)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(48, 12)
        Me.Label35.TabIndex = 116
        Me.Label35.Text = "Semaine"
        '
        'txtTarif3J_A
        '
        Me.txtTarif3J_A.Location = New System.Drawing.Point(95, 158)
        Me.txtTarif3J_A.MaxLength = 11
        Me.txtTarif3J_A.Name = "txtTarif3J_A"
        Me.txtTarif3J_A.Size = New System.Drawing.Size(77, 20)
        Me.txtTarif3J_A.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtTarif3J_A, "Renseigner ici le tarif pour une période de 3 jours de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le" &
        " nombre de période de 3 jours contenue dans la période de location pour établir la" &
        " facture.")
        '
        'txtTarifDemiJ_A
        '
        Me.txtTarifDemiJ_A.Location = New System.Drawing.Point(95, 106)
        Me.txtTarifDemiJ_A.MaxLength = 11
        Me.txtTarifDemiJ_A.Name = "txtTarifDemiJ_A"
        Me.txtTarifDemiJ_A.Size = New System.Drawing.Size(77, 20)
        Me.txtTarifDemiJ_A.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtTarifDemiJ_A, "Renseigner ici le tarif pour 1/2 journée de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le nombre de 1/" &
        "2 journée contenue dans la période de location pour établir la facture.")
        '
        'txtTarifH_A
        '
        Me.txtTarifH_A.Location = New System.Drawing.Point(95, 80)
        Me.txtTarifH_A.MaxLength = 11
        Me.txtTarifH_A.Name = "txtTarifH_A"
        Me.txtTarifH_A.Size = New System.Drawing.Size(77, 20)
        Me.txtTarifH_A.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtTarifH_A, "Renseigner ici le tarif pour 1 heure de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le nombre d'heure " &
        "contenue dans la période de location pour établir la facture.")
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(39, 109)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(46, 12)
        Me.Label34.TabIndex = 113
        Me.Label34.Text = "1/2 Jour"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(39, 161)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(39, 12)
        Me.Label37.TabIndex = 106
        Me.Label37.Text = "3 jours"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(39, 84)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(35, 12)
        Me.Label38.TabIndex = 115
        Me.Label38.Text = "Heure"
        '
        'TxtTarifJ_A
        '
        Me.TxtTarifJ_A.Location = New System.Drawing.Point(95, 132)
        Me.TxtTarifJ_A.MaxLength = 11
        Me.TxtTarifJ_A.Name = "TxtTarifJ_A"
        Me.TxtTarifJ_A.Size = New System.Drawing.Size(77, 20)
        Me.TxtTarifJ_A.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.TxtTarifJ_A, "Renseigner ici le tarif pour 1 jour de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le nombre de jour " &
        "contenu dans la période de location pour établir la facture.")
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(39, 136)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(27, 12)
        Me.Label13.TabIndex = 53
        Me.Label13.Text = "Jour"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(39, 191)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(39, 12)
        Me.Label15.TabIndex = 55
        Me.Label15.Text = "5 jours"
        '
        'TxtTarif5J_A
        '
        Me.TxtTarif5J_A.Location = New System.Drawing.Point(95, 187)
        Me.TxtTarif5J_A.MaxLength = 11
        Me.TxtTarif5J_A.Name = "TxtTarif5J_A"
        Me.TxtTarif5J_A.Size = New System.Drawing.Size(77, 20)
        Me.TxtTarif5J_A.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.TxtTarif5J_A, "Renseigner ici le tarif pour une période de 5 jours de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera l" &
        "e nombre de période de 5 jours contenue dans la période de location pour établir " &
        "la facture.")
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 15000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 100
        '
        'RotateLabel2
        '
        Me.RotateLabel2.BackColor = System.Drawing.SystemColors.HighlightText
        Me.RotateLabel2.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RotateLabel2.ForeColor = System.Drawing.SystemColors.GrayText
        Me.RotateLabel2.Location = New System.Drawing.Point(95, 14)
        Me.RotateLabel2.Name = "RotateLabel2"
        Me.RotateLabel2.RotationAngle = 0R
        Me.RotateLabel2.Size = New System.Drawing.Size(263, 17)
        Me.RotateLabel2.TabIndex = 149
        Me.RotateLabel2.Text = "Type  Tarif"
        Me.RotateLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RotateLabel2.TextDirection = galrarix.soltetia.UiLibForm.Direction.Clockwise
        Me.RotateLabel2.TextOrientation = galrarix.soltetia.UiLibForm.Orientation.Rotate
        '
        'RotateLabel1
        '
        Me.RotateLabel1.BackColor = System.Drawing.SystemColors.HighlightText
        Me.RotateLabel1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RotateLabel1.ForeColor = System.Drawing.SystemColors.GrayText
        Me.RotateLabel1.Location = New System.Drawing.Point(6, 59)
        Me.RotateLabel1.Name = "RotateLabel1"
        Me.RotateLabel1.RotationAngle = -90.0R
        Me.RotateLabel1.Size = New System.Drawing.Size(23, 251)
        Me.RotateLabel1.TabIndex = 148
        Me.RotateLabel1.Text = "Unité   de   facturation"
        Me.RotateLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RotateLabel1.TextDirection = galrarix.soltetia.UiLibForm.Direction.Clockwise
        Me.RotateLabel1.TextOrientation = galrarix.soltetia.UiLibForm.Orientation.Rotate
        '
        'CtrlItemTarifMulti
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "CtrlItemTarifMulti"
        Me.Size = New System.Drawing.Size(382, 318)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents txtTarifDemiH_A As System.Windows.Forms.TextBox
    Public WithEvents Label41 As System.Windows.Forms.Label
    Public WithEvents txtTarifTrimestre_A As System.Windows.Forms.TextBox
    Public WithEvents txtTarifMois_A As System.Windows.Forms.TextBox
    Public WithEvents txtTarifAnnee_A As System.Windows.Forms.TextBox
    Public WithEvents Label40 As System.Windows.Forms.Label
    Public WithEvents txtTarifSemaine_A As System.Windows.Forms.TextBox
    Public WithEvents Label39 As System.Windows.Forms.Label
    Public WithEvents Label36 As System.Windows.Forms.Label
    Public WithEvents Label35 As System.Windows.Forms.Label
    Public WithEvents txtTarif3J_A As System.Windows.Forms.TextBox
    Public WithEvents txtTarifDemiJ_A As System.Windows.Forms.TextBox
    Public WithEvents txtTarifH_A As System.Windows.Forms.TextBox
    Public WithEvents Label34 As System.Windows.Forms.Label
    Public WithEvents Label37 As System.Windows.Forms.Label
    Public WithEvents Label38 As System.Windows.Forms.Label
    Public WithEvents TxtTarifJ_A As System.Windows.Forms.TextBox
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents TxtTarif5J_A As System.Windows.Forms.TextBox
    Public WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents lblTarifC As System.Windows.Forms.Label
    Public WithEvents lblTarifB As System.Windows.Forms.Label
    Public WithEvents lblTarifA As System.Windows.Forms.Label
    Public WithEvents txtTarifDemiH_C As System.Windows.Forms.TextBox
    Public WithEvents txtTarifTrimestre_C As System.Windows.Forms.TextBox
    Public WithEvents txtTarifMois_C As System.Windows.Forms.TextBox
    Public WithEvents txtTarifAnnee_C As System.Windows.Forms.TextBox
    Public WithEvents txtTarifSemaine_C As System.Windows.Forms.TextBox
    Public WithEvents txtTarif3J_C As System.Windows.Forms.TextBox
    Public WithEvents txtTarifDemiJ_C As System.Windows.Forms.TextBox
    Public WithEvents txtTarifH_C As System.Windows.Forms.TextBox
    Public WithEvents TxtTarifJ_C As System.Windows.Forms.TextBox
    Public WithEvents TxtTarif5J_C As System.Windows.Forms.TextBox
    Public WithEvents txtTarifDemiH_B As System.Windows.Forms.TextBox
    Public WithEvents txtTarifTrimestre_B As System.Windows.Forms.TextBox
    Public WithEvents txtTarifMois_B As System.Windows.Forms.TextBox
    Public WithEvents txtTarifAnnee_B As System.Windows.Forms.TextBox
    Public WithEvents txtTarifSemaine_B As System.Windows.Forms.TextBox
    Public WithEvents txtTarif3J_B As System.Windows.Forms.TextBox
    Public WithEvents txtTarifDemiJ_B As System.Windows.Forms.TextBox
    Public WithEvents txtTarifH_B As System.Windows.Forms.TextBox
    Public WithEvents TxtTarifJ_B As System.Windows.Forms.TextBox
    Public WithEvents TxtTarif5J_B As System.Windows.Forms.TextBox
    Public WithEvents RotateLabel1 As galrarix.soltetia.UiLibForm.RotateLabel
    Public WithEvents RotateLabel2 As galrarix.soltetia.UiLibForm.RotateLabel
    Public WithEvents PictureBox1 As System.Windows.Forms.PictureBox

End Class
