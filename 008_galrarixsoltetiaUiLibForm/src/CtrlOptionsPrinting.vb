' Declares the state of a Windows Forms user control that implements IContainable. It holds the
' designer-placed labels, text boxes, check boxes, radio buttons, group boxes, a tab page, an
' ErrorProvider and two CtrlTimePiker pickers, plus private references to an IServicePrinting, an
' IServiceFacture2018, a ModeleOptionsPrinting with its name, a ParametrageGeneral, a remark
' string and ArticleComptable values. No field here has an initializer, so each reference starts
' as Nothing until assigned.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CtrlOptionsPrinting
    Inherits System.Windows.Forms.UserControl
    Implements IContainable

    'Requise par le Concepteur de composants
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control field is declared WithEvents, so assigning a new instance to one detaches
    ''' Handles-bound handlers from the old object and attaches them to the new one. Friend access
    ''' lets any code in the same assembly read or replace these controls.
    ''' </summary>
    Friend WithEvents lblTextL2C1 As System.Windows.Forms.Label
    Friend WithEvents lblTextL2C2 As System.Windows.Forms.Label
    Friend WithEvents lblTextL3C1 As System.Windows.Forms.Label
    Friend WithEvents lblTextL3C2 As System.Windows.Forms.Label
    Friend WithEvents lblSsTitreCol1 As System.Windows.Forms.Label
    Friend WithEvents txtTitreBlocObservation As System.Windows.Forms.TextBox
    Friend WithEvents lblTitreBlocObservation As System.Windows.Forms.Label
    Friend WithEvents txtTextL3C2 As System.Windows.Forms.TextBox
    Friend WithEvents txtTextL3C1 As System.Windows.Forms.TextBox
    Friend WithEvents txtTextL2C2 As System.Windows.Forms.TextBox
    Friend WithEvents txtTextL2C1 As System.Windows.Forms.TextBox
    Friend WithEvents txtSsTitreCol2 As System.Windows.Forms.TextBox
    Friend WithEvents lblSsTitreCol2 As System.Windows.Forms.Label
    Friend WithEvents txtSsTitreCol1 As System.Windows.Forms.TextBox
    Friend WithEvents lblTitreBlocSign4 As System.Windows.Forms.Label
    Friend WithEvents lblTitreBlocSign3 As System.Windows.Forms.Label
    Friend WithEvents lblTitreBlocSign2 As System.Windows.Forms.Label
    Friend WithEvents txtTextSsTitreSignature As System.Windows.Forms.TextBox
    Friend WithEvents txtTitreBlocSign4 As System.Windows.Forms.TextBox
    Friend WithEvents txtTitreBlocSign3 As System.Windows.Forms.TextBox
    Friend WithEvents txtTitreBlocSign2 As System.Windows.Forms.TextBox
    Friend WithEvents txtTitreBlocSign1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The combo box field is typed as the library's own cboModeleOptionsPrinting rather than a
    ''' standard control, so the events it can raise are the ones that type declares.
    ''' </summary>
    Friend WithEvents CboModeleOptionsPrinting1 As galrarix.soltetia.UiLibForm.cboModeleOptionsPrinting
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnSaveModele As System.Windows.Forms.Button
    Friend WithEvents lblTitreP2 As System.Windows.Forms.Label
    Friend WithEvents txtTitreP2 As System.Windows.Forms.TextBox
    Friend WithEvents txtTitreBlocElemLouer As System.Windows.Forms.TextBox
    Friend WithEvents lblTitreBlocElemLouer As System.Windows.Forms.Label
    Friend WithEvents ChkImprimeBlocLocation As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    ''' <summary>
    ''' Both time pickers use the library's CtrlTimePiker type, so they are read and set through
    ''' whatever members that control exposes rather than a standard DateTimePicker's.
    ''' </summary>
    Friend WithEvents DTP_HeureFinJournee As galrarix.soltetia.UiLibForm.CtrlTimePiker
    Friend WithEvents DTP_HeureDebutJournee As galrarix.soltetia.UiLibForm.CtrlTimePiker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' An ErrorProvider draws nothing by itself; it only shows an icon beside another control once
    ''' SetError is called for that control with a message.
    ''' </summary>
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents ChkImprimeDateEdition As System.Windows.Forms.CheckBox
    Friend WithEvents ChkImpInfoSociete As System.Windows.Forms.CheckBox
    Friend WithEvents lblHauteurEnteteUnite As System.Windows.Forms.Label
    Friend WithEvents txtHauteurEntete As System.Windows.Forms.TextBox
    Friend WithEvents lblHauteurEntete As System.Windows.Forms.Label
    Friend WithEvents ChkImprimeBlocAccessoire As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents ChkNumContratDansTitre As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxLogoCG As System.Windows.Forms.GroupBox
    Friend WithEvents btnConditionGeneral As System.Windows.Forms.Button
    Friend WithEvents lblCheminLogo As System.Windows.Forms.Label
    Friend WithEvents txtCheminLogo As System.Windows.Forms.TextBox
    Friend WithEvents txtCheminCG As System.Windows.Forms.TextBox
    Friend WithEvents lblCheminCG As System.Windows.Forms.Label
    Friend WithEvents BtnLogo As System.Windows.Forms.Button
    Friend WithEvents chkForceMajlogoCG As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxLLD As System.Windows.Forms.GroupBox
    Friend WithEvents RadioLLD_LoyerSuivant As System.Windows.Forms.RadioButton
    Friend WithEvents RadioLLD_1erLoyer As System.Windows.Forms.RadioButton
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents txtRemarqueLibre As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkImprimRemarque As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtNumContratManuel As System.Windows.Forms.TextBox
    Friend WithEvents RadioNumContratManuel As System.Windows.Forms.RadioButton
    Friend WithEvents RadioNumContratAucun As System.Windows.Forms.RadioButton
    Friend WithEvents RadioNumContratAuto As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Both services are held through interfaces, so any implementation can be supplied; they stay
    ''' Nothing until something assigns them, and calls through them before that would fail.
    ''' </summary>
    Private svcPrint As ServiceStd.IServicePrinting
    ''' <summary>
    ''' The current model name starts as Nothing rather than an empty string, so code that compares
    ''' or displays it should allow for that.
    ''' </summary>
    Private m_CurrentNomModele As String
    Private m_svcFact2018 As ServiceStd.IServiceFacture2018
    ''' <summary>
    ''' DebuggerBrowsable with Never hides only the single field that follows it from debugger
    ''' variable windows, which is why the attribute is repeated before each of the seven fields
    ''' below.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)>
    Private m_CurrentModeleOptionsPrinting As CoreStd.ModeleOptionsPrinting
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)>
    Protected m_AppContext As CoreStd.ParametrageGeneral
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)>
    Private m_RemarqueFromNewContrat As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)>
    Private m_ArticlesComptables As CoreStd.ArticleComptableList
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)>
    Private m_ArticleForLigneLoc As CoreStd.ArticleComptable
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)>
    Private m_ArticleForLigneLivr As CoreStd.ArticleComptable
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)>
    Private m_ArticleForLigneAssur As CoreStd.ArticleComptable

End Class
