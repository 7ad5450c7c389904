Imports galrarix.soltetia.UI
Namespace Global.lorritro.UI
Partial Class CtrlImgPlanningAbstract
    Inherits System.Windows.Forms.UserControl
    Implements System.ComponentModel.INotifyPropertyChanged

    Friend WithEvents AjouterLocationToolStripMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SupprimerToolStripMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AjouterAlarmeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SupprimerLocationToolStripMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModifierLocationToolStripMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTipInfoEvent As System.Windows.Forms.ToolTip
    Friend WithEvents SupprimerLivraisonToolStripMenu As ToolStripMenuItem
    Friend WithEvents CarteGPSToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ItineraireLivraisonToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PlanDestinationLivraisonToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnLoad As Button
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Public WithEvents bgw_ProgressBarr As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnShowDetailEvtPanneauMobile As Button
    Friend WithEvents btnFermerPanneauMobile As Button
    Public WithEvents lblDescriptionEvenement As Label
    Friend WithEvents ContextMenuStrip2 As ContextMenuStrip
    Friend WithEvents FicheÉlémentToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EmplacementElementsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AfficherDétailsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents AfficherImagesPhotosElémentToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AfficherPetiteAnnonceDeLélémentToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents AfficherFichePrésentationÉlémentToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AjouterLocationLieeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CloturerLaLocationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents IsolerLaLocationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents AfficherInfosRapideToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents FacturationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As ToolStripSeparator
    Friend WithEvents ContratLocationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CreerContratLocationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AjouterLigneContratManuelle As ToolStripMenuItem
    Friend WithEvents CreerFactureToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AjouterReglementToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CreerAvoirToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DevisToolStripMenuItem As ToolStripMenuItem
End Class
End Namespace
