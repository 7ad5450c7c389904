Imports galrarix.soltetia.CoreStd

Public Class CtrlDepotGarantie
    Implements IContainable

#Region "Proprietes Containable"

    Dim myEvents As New ContainableEvents

#End Region


    ''' <summary>
    ''' Construction time, shown in the picker when the deposit has no return date.
    ''' </summary>
    Dim m_DateRenduDepotGarantie As DateTime = Date.Now


    Dim m_CurrentDepotGarantie As DepotGarantie


    Public Property CurrentDepotGarantie() As DepotGarantie
        Get
            Return m_CurrentDepotGarantie
        End Get
        Set(ByVal value As DepotGarantie)
            m_CurrentDepotGarantie = value
        End Set
    End Property


#Region "IContainable Function"

    ''' <summary>
    ''' notifie à l'utilisateur d'indiquer au controle de validation lui fournir les donnees pour persistance
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function PerformOK() As Boolean Implements IContainable.PerformOK
        ' Only validates; the entered values are written by updateDepotGarantie.
        If checkValues() Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' notifie l'utilisateur d'effectuer des operations supplementaires a la fermeture
    ''' </summary>
    ''' <remarks></remarks>
    Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    ''' <summary>
    ''' permet d'indiquer les proprietes et comportements avancés
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            ' A new object on every read, so changes made by a caller are not kept.
            Dim myProp As New ContainableProperties

            myProp.Title = "Gestion des Dépôts de Garantie "
            myProp.BackColor = Color.Transparent
            myProp.NoAcceptBouton = True
            Return myProp
        End Get
    End Property

    ''' <summary>
    ''' permet d'indiquer les evenements statdard et custom
    ''' a 'linstar des autres proprietes 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            ' Always returns the same instance, so handlers attached to it persist.
            Return myEvents
        End Get
    End Property

#End Region

    ''' <summary>
    ''' gestion du changement 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ChkDepotGarantie_CheckedChanged(sender As Object, e As EventArgs) Handles ChkDepotGarantie.CheckedChanged
        ' The return date can only be edited while the deposit is marked returned.
        CtrlDateTimePiker1.Enabled = ChkDepotGarantie.Checked

    End Sub

    ''' <summary>
    ''' effectue une verification des donnees
    ''' </summary>
    ''' <remarks></remarks>
    Function checkValues() As Boolean
        Dim retour As Boolean = True
        ' And does not short-circuit, so both checks always run and both error icons can show at
        ' once.
        retour = retour And CheckMontant() And CheckTypeDepotGarantie()


        Return retour
    End Function
    ''' <summary>
    ''' effectue une verification des donnees du montant
    ''' </summary>
    ''' <remarks></remarks>
    Function CheckMontant() As Boolean

        If txtMontant.Text <> "" Then
            ' Accepts either separator by rewriting the text to a comma. This raises TextChanged,
            ' which clears the error, so the SetError calls must stay after this line.
            txtMontant.Text = txtMontant.Text.Replace(".", ",")
            If CheckRegexDecimal(txtMontant.Text) Then
                ErrorProvider1.SetError(txtMontant, String.Empty)
                Return True
            Else
                ErrorProvider1.SetError(txtMontant, "Le format saisi est incorrect")
                Return False
            End If
        Else
            ErrorProvider1.SetError(txtMontant, "Le montant est obligatoire")
            Return False
        End If
    End Function
    ''' <summary>
    ''' effectue une verification des donnees du type de caution
    ''' </summary>
    ''' <remarks></remarks>
    Function CheckTypeDepotGarantie() As Boolean

        If CboTypeDepotGarantie1.SelectedCautionType Is Nothing Then
            ErrorProvider1.SetError(CboTypeDepotGarantie1, "Le type de dépôt est obligatoire")
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' controle de saisie au format decimal francais, regex
    ''' </summary>
    ''' <param name="_str"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckRegexDecimal(ByVal _str As String) As Boolean
        ' Unsigned digits with an optional comma and at least one digit after it. For example
        ' "12,50" and "7" pass, while "12,", ",5" and "-3" fail.
        Dim reg As System.Text.RegularExpressions.Regex = New System.Text.RegularExpressions.Regex("^[0-9]\d*(\,\d+)?$")
        Return reg.IsMatch(_str)
    End Function

    ''' <summary>
    '''  efface l'erreur affichée lors de la modification du montant
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtMontant_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMontant.TextChanged
        ErrorProvider1.SetError(txtMontant, String.Empty)
    End Sub

    ''' <summary>
    ''' efface la suppression si le type de Depot garantie est selectionné
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CboTypeDepotGarantie1_DepotGarantieTypeSelected(sender As Object, e As EventArgs) Handles CboTypeDepotGarantie1.CautionTypeSelected
        ErrorProvider1.SetError(CboTypeDepotGarantie1, String.Empty)
    End Sub

    ''' <summary>
    ''' affiche les différents type de dépôts de garantie 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PerformLoad()

        ' Overrides the designer value True before the list is filled.
        CboTypeDepotGarantie1.ShowElementAucun = False

        CboTypeDepotGarantie1.ShowCautionTypes()
    End Sub

    ''' <summary>
    ''' gestiond des evenements de chargement du controle
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CtrlControl_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        DesactiveChampsId()

        txtMontant.Select()

    End Sub

    ''' <summary>
    ''' affiche le dépot de garantie dans les controles 
    ''' raise exception if no log de depot garantie
    ''' </summary>
    ''' <remarks></remarks>
    Sub ShowDepotGarantie()

        If m_CurrentDepotGarantie Is Nothing Then
            ' CurrentDepotGarantie must be assigned before this is called.
            Throw New NullReferenceException("Aucune DepotGarantie assignée au control de gestion de DepotGarantie")
        End If

        txtIdDepotGarantie.Text = m_CurrentDepotGarantie.IdDepotGarantie
        txtMontant.Text = m_CurrentDepotGarantie.Montant
        txtRemarque.Text = m_CurrentDepotGarantie.Remarque
        CboTypeDepotGarantie1.SelectCautionTypeById(m_CurrentDepotGarantie.TypeDepotGarantie)

        ' Dates not after 1901-01-01 count as no date, and the picker keeps
        ' m_DateRenduDepotGarantie instead.
        If m_CurrentDepotGarantie.DateRenduDepotGarantie > New DateTime(1901, 1, 1) Then
            m_DateRenduDepotGarantie = m_CurrentDepotGarantie.DateRenduDepotGarantie
        End If

        CtrlDateTimePiker1.SetDateTime(m_DateRenduDepotGarantie)

        ChkDepotGarantie.Checked = m_CurrentDepotGarantie.DepotGarantieRendu
        ' CheckedChanged fires only on a change, so the picker state is set here as well.
        If ChkDepotGarantie.Checked Then
            CtrlDateTimePiker1.Enabled = True
        Else
            CtrlDateTimePiker1.Enabled = False

        End If


    End Sub

    ''' <summary>
    ''' met à jour les infos ou ajoute une nouvelle caution en fonction des valeurs saisies
    ''' </summary>
    ''' <remarks></remarks>
    Sub updateDepotGarantie()


        ' Read even when the box is unchecked; it is only stored when Checked is true.
        m_DateRenduDepotGarantie = CtrlDateTimePiker1.GetDateTime()

        ' With no deposit assigned, a new one is created with id 0.
        If m_CurrentDepotGarantie Is Nothing Then
            m_CurrentDepotGarantie = New DepotGarantie
            m_CurrentDepotGarantie.IdDepotGarantie = 0
        End If


        ' Assumes CheckTypeDepotGarantie passed; with no type selected this throws
        ' NullReferenceException.
        m_CurrentDepotGarantie.TypeDepotGarantie = CboTypeDepotGarantie1.SelectedCautionType.IdCautionType

        ' Assumes CheckMontant passed; malformed text throws, while an empty box would give 0. Its
        ' comma is read as the decimal separator whatever the current culture.
        m_CurrentDepotGarantie.Montant = CustomFonctionHelper.GetDecimalValue_FromString(txtMontant.Text)

        If ChkDepotGarantie.Checked Then
            m_CurrentDepotGarantie.DepotGarantieRendu = True
            m_CurrentDepotGarantie.DateRenduDepotGarantie = m_DateRenduDepotGarantie
        Else
            m_CurrentDepotGarantie.DepotGarantieRendu = False
            ' MinValue marks "not returned"; ShowDepotGarantie ignores any date not after
            ' 1901-01-01.
            m_CurrentDepotGarantie.DateRenduDepotGarantie = DateTime.MinValue
        End If


        m_CurrentDepotGarantie.Remarque = txtRemarque.Text

    End Sub

    ''' <summary>
    ''' Desactiver les champs id non saisissables
    ''' </summary>
    ''' <remarks></remarks>
    Sub DesactiveChampsId()
        txtIdDepotGarantie.Enabled = False
    End Sub

End Class
