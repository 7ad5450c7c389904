' A user control for editing a GenericItemLibelle, which holds a name and up to eight field
' labels. ShowGenericItemLibelle copies the object into the text boxes, and updateGenericItem
' copies the boxes back into it, creating the object if none is set. The TextChanged handlers
' enable each label box only after the box before it holds non-blank text, so labels are entered
' in order. CheckChampsvide applies the same no-gap rule when the user confirms, and PerformOK
' runs it through checkValues. The control implements IContainable, exposing a title and display
' settings, a shared events object, and the closing and OK hooks.
Imports galrarix.soltetia.CoreStd
Public Class CtrlParamGenericItemLibelle
    Implements IContainable
    ''' <summary>
    ''' The object that ShowGenericItemLibelle reads from and updateGenericItem writes to. It stays
    ''' Nothing until the property is set or updateGenericItem creates one.
    ''' </summary>
    Private m_CurrentGenericItemLibelle As GenericItemLibelle
    Private m_AutorisePro As Boolean = False
    ''' <summary>
    ''' Created once with the control, so every read of CustomEvents returns this same instance.
    ''' </summary>
    Private myEvents As New ContainableEvents
    Public Property CurrentGenericItemLibelle() As GenericItemLibelle
        Get
            Return m_CurrentGenericItemLibelle
        End Get
        Set(ByVal value As GenericItemLibelle)
            m_CurrentGenericItemLibelle = value
        End Set
    End Property
    Public Property AutorisePro() As Boolean
        Get
            Return m_AutorisePro
        End Get
        Set(ByVal Value As Boolean)
            m_AutorisePro = Value
        End Set
    End Property
#Region "validation de donnees"
    ''' <summary>
    ''' Uses And rather than AndAlso, so every check on the right-hand side runs and sets its error
    ''' icons even after bRet is already False.
    ''' </summary>
    Public Function checkValues() As Boolean
        Dim bRet As Boolean = True
        bRet = bRet And CheckChampsvide()
        Return bRet
    End Function
    ''' <summary>
    ''' Runs every test without stopping at the first failure, so each offending box gets its own
    ''' error icon. Unlike the TextChanged handlers, it compares untrimmed text, so a label made
    ''' only of spaces counts as filled here.
    ''' </summary>
    Private Function CheckChampsvide() As Boolean
        Dim bRet As Boolean = True
        If txtNomGenericItem.Text = "" Then
            ErrorProvider1.SetError(txtNomGenericItem, "Ce champ est obligatoire")
            bRet = False
        End If
        ' A label box is flagged when it is empty while any later box is not. For example, with
        ' labels 1 and 3 filled and 2 empty, only box 2 is flagged; labels 1 to 3 filled with 4 to
        ' 8 empty pass.
        If txtLibelleChamp1.Text = "" And (txtLibelleChamp2.Text <> "" Or txtLibelleChamp3.Text <> "" Or txtLibelleChamp4.Text <> "" Or txtLibelleChamp5.Text <> "" Or txtLibelleChamp6.Text <> "" Or txtLibelleChamp7.Text <> "" Or txtLibelleChamp8.Text <> "") Then
            ErrorProvider1.SetError(txtLibelleChamp1, "Vous ne pouvez pas laisser de champ intermédiaire vide")
            bRet = False
        End If
        If txtLibelleChamp2.Text = "" And (txtLibelleChamp3.Text <> "" Or txtLibelleChamp4.Text <> "" Or txtLibelleChamp5.Text <> "" Or txtLibelleChamp6.Text <> "" Or txtLibelleChamp7.Text <> "" Or txtLibelleChamp8.Text <> "") Then
            ErrorProvider1.SetError(txtLibelleChamp2, "Vous ne pouvez pas laisser de champ intermédiaire vide")
            bRet = False
        End If
        If txtLibelleChamp3.Text = "" And (txtLibelleChamp4.Text <> "" Or txtLibelleChamp5.Text <> "" Or txtLibelleChamp6.Text <> "" Or txtLibelleChamp7.Text <> "" Or txtLibelleChamp8.Text <> "") Then
            ErrorProvider1.SetError(txtLibelleChamp3, "Vous ne pouvez pas laisser de champ intermédiaire vide")
            bRet = False
        End If
        If txtLibelleChamp4.Text = "" And (txtLibelleChamp5.Text <> "" Or txtLibelleChamp6.Text <> "" Or txtLibelleChamp7.Text <> "" Or txtLibelleChamp8.Text <> "") Then
            ErrorProvider1.SetError(txtLibelleChamp4, "Vous ne pouvez pas laisser de champ intermédiaire vide")
            bRet = False
        End If
        If txtLibelleChamp5.Text = "" And (txtLibelleChamp6.Text <> "" Or txtLibelleChamp7.Text <> "" Or txtLibelleChamp8.Text <> "") Then
            ErrorProvider1.SetError(txtLibelleChamp5, "Vous ne pouvez pas laisser de champ intermédiaire vide")
            bRet = False
        End If
        If txtLibelleChamp6.Text = "" And (txtLibelleChamp7.Text <> "" Or txtLibelleChamp8.Text <> "") Then
            ErrorProvider1.SetError(txtLibelleChamp6, "Vous ne pouvez pas laisser de champ intermédiaire vide")
            bRet = False
        End If
        ' Box 8 has no later box, so it can never be flagged as an intermediate gap.
        If txtLibelleChamp7.Text = "" And txtLibelleChamp8.Text <> "" Then
            ErrorProvider1.SetError(txtLibelleChamp7, "Vous ne pouvez pas laisser de champ intermédiaire vide")
            bRet = False
        End If
        Return bRet
    End Function
#End Region

    ''' <summary>
    ''' Clears the name error as the user types and unlocks the first label box once the name is
    ''' non-empty. Clearing the name again does not disable that box.
    ''' </summary>
    Private Sub txtNomGenericItem_TextChanged(sender As Object, e As EventArgs) Handles txtNomGenericItem.TextChanged
        ErrorProvider1.SetError(txtNomGenericItem, String.Empty)
        If txtNomGenericItem.Text <> "" Then
            txtLibelleChamp1.Enabled = True
            LabelChamp1.Enabled = True
        End If
    End Sub
    Private Sub txtLibelleChamp1_TextChanged(sender As Object, e As EventArgs) Handles txtLibelleChamp1.TextChanged
        ErrorProvider1.SetError(txtLibelleChamp1, String.Empty)
        If Trim(txtLibelleChamp1.Text) <> "" Then
            txtLibelleChamp2.Enabled = True
            LabelChamp2.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Handlers 2 to 7 follow one pattern: non-blank text enables the next box, and a blank
    ''' previous box disables this one. Each check runs only when this box's own text changes, so
    ''' blanking box 1 does not disable box 2 until box 2 changes. Disabling a box does not clear
    ''' its text.
    ''' </summary>
    Private Sub txtLibelleChamp2_TextChanged(sender As Object, e As EventArgs) Handles txtLibelleChamp2.TextChanged
        If Trim(txtLibelleChamp2.Text) <> "" Then
            txtLibelleChamp3.Enabled = True
            LabelChamp3.Enabled = True
        End If
        If Trim(txtLibelleChamp1.Text) = "" Then
            txtLibelleChamp2.Enabled = False
            LabelChamp2.Enabled = False
        End If
        ErrorProvider1.SetError(txtLibelleChamp2, String.Empty)
    End Sub

    Private Sub txtLibelleChamp3_TextChanged(sender As Object, e As EventArgs) Handles txtLibelleChamp3.TextChanged
        If Trim(txtLibelleChamp3.Text) <> "" Then
            txtLibelleChamp4.Enabled = True
            LabelChamp4.Enabled = True
        End If
        If Trim(txtLibelleChamp2.Text) = "" Then
            txtLibelleChamp3.Enabled = False
            LabelChamp3.Enabled = False
        End If
        ErrorProvider1.SetError(txtLibelleChamp3, String.Empty)
    End Sub

    Private Sub txtLibelleChamp4_TextChanged(sender As Object, e As EventArgs) Handles txtLibelleChamp4.TextChanged
        If Trim(txtLibelleChamp4.Text) <> "" Then
            txtLibelleChamp5.Enabled = True
            LabelChamp5.Enabled = True
        End If
        If Trim(txtLibelleChamp3.Text) = "" Then
            txtLibelleChamp4.Enabled = False
            LabelChamp4.Enabled = False
        End If
        ErrorProvider1.SetError(txtLibelleChamp4, String.Empty)
    End Sub

    Private Sub txtLibelleChamp5_TextChanged(sender As Object, e As EventArgs) Handles txtLibelleChamp5.TextChanged
        If Trim(txtLibelleChamp5.Text) <> "" Then
            txtLibelleChamp6.Enabled = True
            LabelChamp6.Enabled = True
        End If
        If Trim(txtLibelleChamp4.Text) = "" Then
            txtLibelleChamp5.Enabled = False
            LabelChamp5.Enabled = False
        End If
        ErrorProvider1.SetError(txtLibelleChamp5, String.Empty)
    End Sub

    Private Sub txtLibelleChamp6_TextChanged(sender As Object, e As EventArgs) Handles txtLibelleChamp6.TextChanged
        If Trim(txtLibelleChamp6.Text) <> "" Then
            txtLibelleChamp7.Enabled = True
            LabelChamp7.Enabled = True
        End If
        If Trim(txtLibelleChamp5.Text) = "" Then
            txtLibelleChamp6.Enabled = False
            LabelChamp6.Enabled = False
        End If
        ErrorProvider1.SetError(txtLibelleChamp6, String.Empty)
    End Sub

    Private Sub txtLibelleChamp7_TextChanged(sender As Object, e As EventArgs) Handles txtLibelleChamp7.TextChanged
        If Trim(txtLibelleChamp7.Text) <> "" Then
            txtLibelleChamp8.Enabled = True
            LabelChamp8.Enabled = True
        End If
        If Trim(txtLibelleChamp6.Text) = "" Then
            txtLibelleChamp7.Enabled = False
            LabelChamp7.Enabled = False
        End If
        ErrorProvider1.SetError(txtLibelleChamp7, String.Empty)
    End Sub

    ''' <summary>
    ''' The last box has no successor to enable. It only disables itself when box 7 is blank.
    ''' </summary>
    Private Sub txtLibelleChamp8_TextChanged(sender As Object, e As EventArgs) Handles txtLibelleChamp8.TextChanged
        If Trim(txtLibelleChamp7.Text) = "" Then
            txtLibelleChamp8.Enabled = False
            LabelChamp8.Enabled = False
        End If
        ErrorProvider1.SetError(txtLibelleChamp8, String.Empty)
    End Sub

    Public Sub PerformLoad()
        'please do not delete
    End Sub

#Region "Méthodes principales"
    ''' <summary>
    ''' Throws at once when no object is assigned, rather than filling the boxes with defaults.
    ''' </summary>
    Public Sub ShowGenericItemLibelle()
        If m_CurrentGenericItemLibelle Is Nothing Then
            Throw New NullReferenceException("Aucun Module Generic assigné au control")
        Else
            ' A key of 0 or less leaves txtIdKey untouched. updateGenericItem then reads a blank
            ' box back as 0, so a new item keeps key 0.
            If (CurrentGenericItemLibelle.idKey > 0) Then
                txtIdKey.Text = CurrentGenericItemLibelle.idKey
            End If

            ' The values are assigned in chain order, so each TextChanged enables the next box
            ' before that box is filled. If label 1 loads empty and label 2 does not, label 2's
            ' handler disables box 2 while keeping its text.
            txtNomGenericItem.Text = CurrentGenericItemLibelle.NomGenericItem
            txtLibelleChamp1.Text = CurrentGenericItemLibelle.Champ1Libelle
            txtLibelleChamp2.Text = CurrentGenericItemLibelle.Champ2Libelle
            txtLibelleChamp3.Text = CurrentGenericItemLibelle.Champ3Libelle
            txtLibelleChamp4.Text = CurrentGenericItemLibelle.Champ4Libelle
            txtLibelleChamp5.Text = CurrentGenericItemLibelle.Champ5Libelle
            txtLibelleChamp6.Text = CurrentGenericItemLibelle.Champ6Libelle
            txtLibelleChamp7.Text = CurrentGenericItemLibelle.Champ7Libelle
            txtLibelleChamp8.Text = CurrentGenericItemLibelle.Champ8Libelle


        End If
    End Sub
    ''' <summary>
    ''' Does not validate. It copies whatever the boxes hold, so callers that need valid data should
    ''' get True from checkValues or PerformOK first.
    ''' </summary>
    Public Sub updateGenericItem()
        If m_CurrentGenericItemLibelle Is Nothing Then
            m_CurrentGenericItemLibelle = New GenericItemLibelle

        End If

        If txtIdKey.Text <> "" Then
            ' CInt throws if txtIdKey holds text that is not numeric.
            m_CurrentGenericItemLibelle.idKey = CInt(txtIdKey.Text)
        Else
            m_CurrentGenericItemLibelle.idKey = 0
        End If

        ' IdConfig is always set to ConfigBase, whatever value the object held before.
        m_CurrentGenericItemLibelle.IdConfig = GenericItemConfigEnum.ConfigBase
        m_CurrentGenericItemLibelle.NomGenericItem = txtNomGenericItem.Text
        m_CurrentGenericItemLibelle.Champ1Libelle = txtLibelleChamp1.Text
        m_CurrentGenericItemLibelle.Champ2Libelle = txtLibelleChamp2.Text
        m_CurrentGenericItemLibelle.Champ3Libelle = txtLibelleChamp3.Text
        m_CurrentGenericItemLibelle.Champ4Libelle = txtLibelleChamp4.Text
        m_CurrentGenericItemLibelle.Champ5Libelle = txtLibelleChamp5.Text
        m_CurrentGenericItemLibelle.Champ6Libelle = txtLibelleChamp6.Text
        m_CurrentGenericItemLibelle.Champ7Libelle = txtLibelleChamp7.Text
        m_CurrentGenericItemLibelle.Champ8Libelle = txtLibelleChamp8.Text

    End Sub

#End Region

    ''' <summary>
    ''' Returns the single myEvents instance, so anything subscribed through one read is still
    ''' attached on the next.
    ''' </summary>
    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property
    ''' <summary>
    ''' Closing is never refused by this control.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function
    ''' <summary>
    ''' Returns checkValues' result. When it is False, the error icons set during the check stay
    ''' visible for the user to correct.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        If Me.checkValues Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Builds a new ContainableProperties on every read, so changes a caller makes to a returned
    ''' object are not kept. The close button is hidden.
    ''' </summary>
    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Dim ctrlProperty As New ContainableProperties
            ctrlProperty.Title = "Configuration élément générique..."
            ctrlProperty.BackColor = Color.Transparent
            ctrlProperty.AffichageBoutonFermer = False
            Return ctrlProperty
        End Get
    End Property
End Class
