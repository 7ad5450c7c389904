' Edits one BienImmobilier record on a tab. The caller assigns CurrentBienImmo, calls performLoad
' to fill the combos, then ShowTabControlData to copy the record into the fields.
' UpdateTabControlData later writes the fields back into the same record. EstCreationDupliquer
' makes that write-back reset the id so the record saves as new. Editing the label or picking a
' rental state clears that control's ErrorProvider marker.
Option Strict On
Option Explicit On


Imports System.Windows.Forms
Imports galrarix.soltetia.CoreStd


Public Class CtrlBienImmoTab1

    Private m_CurrentBienImmo As BienImmobilier
    Private m_AppContext As ParametrageGeneral
    ''' <summary>
    ''' When True, UpdateTabControlData writes IdItem 0 even if txtIdItem shows an id.
    ''' </summary>
    Public Property EstCreationDupliquer As Boolean = False


    Public Property CurrentBienImmo() As BienImmobilier
        Get
            Return m_CurrentBienImmo
        End Get
        Set(ByVal value As BienImmobilier)
            m_CurrentBienImmo = value
        End Set
    End Property
    Public Property AppContext() As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal value As ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property
    ''' <summary>
    ''' Run before ShowTabControlData so the combos hold items to select; rental state defaults to
    ''' yes.
    ''' </summary>
    Public Sub performLoad()
        'initialiser les combos
        Me.CboYesNoLoc1.ShowYesNo()
        Me.CboYesNoLoc1.SelectYes()
        Me.CboBienImmobilierType1.ShowElementAucun = False
        Me.CboBienImmobilierType1.ShowBienImmobilierTypes()
        DesactiveChampsId()
    End Sub
    Public Shadows Sub AppliqueRestrictionPro(_bAutorise As Boolean)
    End Sub
    Public Sub ShowTabControlData()
        ' Throws instead of leaving the fields blank when no record has been assigned.
        If (m_CurrentBienImmo Is Nothing) Then Throw New NullReferenceException("Aucun bien assigné au control")
        Me.txtIdItem.Text = m_CurrentBienImmo.IdItem.ToString
        Me.CboBienImmobilierType1.SelectBienImmobilierTypeById(Me.m_CurrentBienImmo.IdTypeBienImmo)
        ' EtatLocation is Boolean; CShort turns True into -1 and False into 0.
        Me.CboYesNoLoc1.SelectYesNoById(CShort(Me.m_CurrentBienImmo.EtatLocation))
        Me.txtLibelle.Text = Me.m_CurrentBienImmo.Libelle
        Me.txtReference.Text = Me.m_CurrentBienImmo.Reference
        ' An empty path leaves the text box holding whatever it already had.
        If (m_CurrentBienImmo.PathImageItem <> "") Then Me.txtCheminPhotoBien.Text = m_CurrentBienImmo.PathImageItem
        Me.txtRemarque.Text = Me.m_CurrentBienImmo.Remarque

    End Sub

    Public Sub UpdateTabControlData()

        ' Example: text "42" with the flag False keeps 42, while "42" with the flag True or an
        ' empty box gives 0; CInt throws on non-numeric text.
        If ((txtIdItem.Text <> "") AndAlso (EstCreationDupliquer = False)) Then
            m_CurrentBienImmo.IdItem = CInt(txtIdItem.Text) ' ne devrait pas etre mis a jour (readonly) en principe
        Else
            m_CurrentBienImmo.IdItem = 0
        End If

        If (Not Me.CboBienImmobilierType1.SelectedBienImmobilierType Is Nothing) Then Me.m_CurrentBienImmo.IdTypeBienImmo = Me.CboBienImmobilierType1.SelectedBienImmobilierType.IdType
        ' Any non-zero selected id counts as rented, and no selection counts as not rented.
        If (Not Me.CboYesNoLoc1.SelectedYesNo Is Nothing) Then Me.m_CurrentBienImmo.EtatLocation = (Me.CboYesNoLoc1.SelectedYesNo.id <> 0) Else m_CurrentBienImmo.EtatLocation = False

        m_CurrentBienImmo.Libelle = Me.txtLibelle.Text
        If (txtReference.Text <> "") Then m_CurrentBienImmo.Reference = Me.txtReference.Text Else m_CurrentBienImmo.Reference = String.Empty
        ' Immatriculation is cleared on every update, whatever the record held.
        m_CurrentBienImmo.Immatriculation = String.Empty


        m_CurrentBienImmo.PathImageItem = Me.txtCheminPhotoBien.Text

        m_CurrentBienImmo.Remarque = Me.txtRemarque.Text


    End Sub


    Private Sub txtLibelle_TextChanged(sender As Object, e As EventArgs) Handles txtLibelle.TextChanged
        Me.ErrorProvider1.SetError(Me.txtLibelle, String.Empty)
    End Sub
    Private Sub CboYesNoLoc1_CboYesSelected(sender As Object, e As EventArgs) Handles CboYesNoLoc1.YesNoSelected
        Me.ErrorProvider1.SetError(CboYesNoLoc1, String.Empty)
    End Sub
    Public Sub DesactiveChampsId()
        Me.txtIdItem.Enabled = False
    End Sub
    Private Sub BtnPhotoBien_Click(sender As Object, e As EventArgs) Handles BtnPhotoBien.Click
        OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        ' Only an OK result replaces the path; a cancel keeps the previous text.
        Dim dr As DialogResult = Me.OpenFileDialog1.ShowDialog
        Select Case dr
            Case System.Windows.Forms.DialogResult.OK
                txtCheminPhotoBien.Text = OpenFileDialog1.FileName
        End Select
    End Sub
End Class
