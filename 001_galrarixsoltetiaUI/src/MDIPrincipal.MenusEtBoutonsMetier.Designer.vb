Imports galrarix.soltetia.UI
Partial Public Class MDIPrincipal
    Inherits System.Windows.Forms.Form

    Public WithEvents ToolStripButtonLocation As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolStripButtonFactures As System.Windows.Forms.ToolStripButton
    Public WithEvents ConfigurationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents AccessoireToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Public WithEvents ToolStripButtonConfiguration As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonMailBugTracking As System.Windows.Forms.ToolStripButton
    Friend WithEvents TestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MapsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButtonRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PluginsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ModifierNLicenceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PlanningMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LocationsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GestionDesLocationsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LivraisonsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GestionLivraisonsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VéhiculeLivraisonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AlarmesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ClientToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MessagesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonBddConnect As System.Windows.Forms.ToolStripButton
    Friend WithEvents ConnexionBddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonBienImmo As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonMarketing As System.Windows.Forms.ToolStripButton
    Friend WithEvents ChantiersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TableauDeBordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EditionbetaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FacturationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
