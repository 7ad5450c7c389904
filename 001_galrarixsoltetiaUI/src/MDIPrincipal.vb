' Holds the WithEvents field declarations for this form's menu items, separators, toolbar buttons,
' a background worker and a web client, so that methods of the class can bind to their events with
' Handles clauses. Each field stays Nothing until an instance is assigned to it, and no
' Handles-bound handler runs before that.
Imports galrarix.soltetia.UiLib

Partial Public Class MDIPrincipal
    Inherits System.Windows.Forms.Form

    Friend WithEvents PériodesNonFacturableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This item is Public while its siblings are Friend, so code outside the assembly can read it
    ''' or assign a new item to it. Assigning through a WithEvents field detaches Handles-bound
    ''' handlers from the old item and attaches them to the new one.
    ''' </summary>
    Public WithEvents CautionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ArrhesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DepotDeGarantieToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AcomptesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ModèlesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModeleTarificationLivraisonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LignesFacturationManuellesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GestionDesRetoursÉlémentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButtonChantier As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator33 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' DoWork handlers on this worker run on a thread-pool thread, so they must not touch form
    ''' controls directly. ProgressChanged and RunWorkerCompleted are marshalled back when the
    ''' worker was started from the UI thread.
    ''' </summary>
    Friend WithEvents BackgroundWorkerShadowEmail As System.ComponentModel.BackgroundWorker
    Friend WithEvents FacturesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ReglementsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents EcrituresComptablesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AvoirsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ArticlesComptablesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator30 As ToolStripSeparator
    Friend WithEvents DevisToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator31 As ToolStripSeparator
    Friend WithEvents FacturesDacompteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ChiffreAffaireToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripButtonSearch As ToolStripButton
    Friend WithEvents ToolStripButtonItem2018 As ToolStripButton
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents GroupeObjetAttributToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ObjetAttributBaseToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ElementALouerMenuItem As ToolStripMenuItem
    Friend WithEvents Item2018ToolStripMenu As ToolStripMenuItem
    Friend WithEvents ImmobilierToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MaterielTPToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GenericItemToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ResetConnexionStringToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripButtonStock As ToolStripButton

    Friend WithEvents ForfaitsTarificationsToolStripMenuItem As ToolStripMenuItem

    ''' <summary>
    ''' Private, so only this class can reach the client. Its Handles-bound event handlers fire only
    ''' while an instance is assigned here, and reassigning the field moves them to the new
    ''' instance.
    ''' </summary>
    Private WithEvents m_Webclient As WebClientWithTimeout
End Class
