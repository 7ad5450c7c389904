' Displays and edits a Personne's base tariff grid (three groups A, B and C of ten fields each)
' through the embedded CtrlItemTarif1 control. The caller sets AppContext and CurrentPersonne,
' then calls performLoad, which passes the context down and loads the child control.
' AppliqueRestrictionPro may follow, and ShowTabControlData then copies the stored values into the
' child's text boxes. On save, CheckValue asks the child to validate the text, and
' UpdateTabControlData reads every field back into the Personne's TarifBaseItem. Both fields are
' shared state that these methods rely on having been set.
Imports galrarix.soltetia.CoreStd


Public Class CtrlPersonneTab3

    ''' <summary>
    ''' Read by ShowTabControlData and written by UpdateTabControlData; it must be assigned before
    ''' either is called.
    ''' </summary>
    Private m_CurrentPersonne As Personne
    ''' <summary>
    ''' Only passed to CtrlItemTarif1 in performLoad, so it must be set before that call to reach
    ''' the child control.
    ''' </summary>
    Private m_AppContext As ParametrageGeneral

    Public Property CurrentPersonne As Personne
        Get
            Return Me.m_CurrentPersonne
        End Get
        Set(ByVal Value As Personne)
            Me.m_CurrentPersonne = Value
        End Set
    End Property

    Public Property AppContext As ParametrageGeneral
        Get
            Return Me.m_AppContext
        End Get
        Set(ByVal Value As ParametrageGeneral)
            Me.m_AppContext = Value
        End Set
    End Property

    ''' <summary>
    ''' The context is assigned before PerformLoad so that the child control loads with it. A
    ''' Nothing context is still passed down; only the TauxAssuranceLoc test below is guarded
    ''' against it.
    ''' </summary>
    Public Sub performLoad()

        'Tarifs à appliquer
        CtrlItemTarif1.AppContext = Me.AppContext
        CtrlItemTarif1.PerformLoad()

        If m_AppContext IsNot Nothing Then
            If m_AppContext.TauxAssuranceLoc > 0 Then
            End If
        End If

    End Sub


    ''' <summary>
    ''' VPro and the group caption are set first and the child is then reloaded, so its PerformLoad
    ''' runs with the new VPro value.
    ''' </summary>
    Public Sub AppliqueRestrictionPro(ByVal _bAutorise As Boolean)
        CtrlItemTarif1.VPro = _bAutorise
        CtrlItemTarif1.GroupBox1.Text = "Tarifs location"
        CtrlItemTarif1.PerformLoad()
    End Sub

    ''' <summary>
    ''' Starts at True so that an empty set of checks means valid. Checks are combined with And
    ''' rather than AndAlso, so every check runs even after one has failed.
    ''' </summary>
    Public Function CheckValue() As Boolean
        Dim bResult As Boolean = True

        'TARIFS
        bResult = bResult And Me.CheckTarifLocation

        Return bResult
    End Function

    ''' <summary>
    ''' The initial True is overwritten; the result is whatever the child's CheckFormatTarif
    ''' returns.
    ''' </summary>
    Private Function CheckTarifLocation() As Boolean
        Dim bResult As Boolean = True

        bResult = CtrlItemTarif1.CheckFormatTarif
        Return bResult

    End Function


    ''' <summary>
    ''' Fails fast with an explicit NullReferenceException when no Personne is assigned, before any
    ''' TarifBaseItem access.
    ''' </summary>
    Public Sub ShowTabControlData()

        If Me.m_CurrentPersonne Is Nothing Then
            Throw New System.NullReferenceException("Aucun bien assigné au control")
        End If

        'Tarif de Base
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_DemiH_A > 0 Then CtrlItemTarif1.txtTarifDemiH_A.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_DemiH_A
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_1H_A > 0 Then CtrlItemTarif1.txtTarifH_A.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_1H_A
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_DemiJ_A > 0 Then CtrlItemTarif1.txtTarifDemiJ_A.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_DemiJ_A
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_1J_A > 0 Then CtrlItemTarif1.TxtTarifJ_A.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_1J_A
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_3J_A > 0 Then CtrlItemTarif1.txtTarif3J_A.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_3J_A
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_5J_A > 0 Then CtrlItemTarif1.TxtTarif5J_A.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_5J_A
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_Semaine_A > 0 Then CtrlItemTarif1.txtTarifSemaine_A.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_Semaine_A
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_Mois_A > 0 Then CtrlItemTarif1.txtTarifMois_A.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_Mois_A
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_Trimestre_A > 0 Then CtrlItemTarif1.txtTarifTrimestre_A.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_Trimestre_A
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_Annee_A > 0 Then CtrlItemTarif1.txtTarifAnnee_A.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_Annee_A
        ' Group B follows the same rule: only values above zero reach their text boxes.
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_DemiH_B > 0 Then CtrlItemTarif1.txtTarifDemiH_B.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_DemiH_B
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_1H_B > 0 Then CtrlItemTarif1.txtTarifH_B.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_1H_B
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_DemiJ_B > 0 Then CtrlItemTarif1.txtTarifDemiJ_B.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_DemiJ_B
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_1J_B > 0 Then CtrlItemTarif1.TxtTarifJ_B.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_1J_B
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_3J_B > 0 Then CtrlItemTarif1.txtTarif3J_B.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_3J_B
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_5J_B > 0 Then CtrlItemTarif1.TxtTarif5J_B.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_5J_B
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_Semaine_B > 0 Then CtrlItemTarif1.txtTarifSemaine_B.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_Semaine_B
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_Mois_B > 0 Then CtrlItemTarif1.txtTarifMois_B.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_Mois_B
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_Trimestre_B > 0 Then CtrlItemTarif1.txtTarifTrimestre_B.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_Trimestre_B
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_Annee_B > 0 Then CtrlItemTarif1.txtTarifAnnee_B.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_Annee_B

        ' Group C follows the same rule as groups A and B.
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_DemiH_C > 0 Then CtrlItemTarif1.txtTarifDemiH_C.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_DemiH_C
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_1H_C > 0 Then CtrlItemTarif1.txtTarifH_C.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_1H_C
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_DemiJ_C > 0 Then CtrlItemTarif1.txtTarifDemiJ_C.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_DemiJ_C
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_1J_C > 0 Then CtrlItemTarif1.TxtTarifJ_C.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_1J_C
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_3J_C > 0 Then CtrlItemTarif1.txtTarif3J_C.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_3J_C
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_5J_C > 0 Then CtrlItemTarif1.TxtTarif5J_C.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_5J_C
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_Semaine_C > 0 Then CtrlItemTarif1.txtTarifSemaine_C.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_Semaine_C
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_Mois_C > 0 Then CtrlItemTarif1.txtTarifMois_C.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_Mois_C
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_Trimestre_C > 0 Then CtrlItemTarif1.txtTarifTrimestre_C.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_Trimestre_C
        If Me.m_CurrentPersonne.TarifBaseItem.Tarif_Annee_C > 0 Then CtrlItemTarif1.txtTarifAnnee_C.Text = Me.m_CurrentPersonne.TarifBaseItem.Tarif_Annee_C


    End Sub


    ''' <summary>
    ''' There is no Nothing check here, so calling this without a Personne raises a
    ''' NullReferenceException on the first assignment. Unlike ShowTabControlData, every field is
    ''' written unconditionally. A value of zero that was never displayed is therefore replaced by
    ''' whatever the getter returns for its box. Calling CheckValue first lets badly formatted text
    ''' be caught before these getters read it.
    ''' </summary>
    Public Sub UpdateTabControlData()

        'Tarif de reference
        m_CurrentPersonne.TarifBaseItem.Tarif_DemiH_A = CtrlItemTarif1.GetTarifDemiH_A
        m_CurrentPersonne.TarifBaseItem.Tarif_1H_A = CtrlItemTarif1.GetTarifH_A
        m_CurrentPersonne.TarifBaseItem.Tarif_DemiJ_A = CtrlItemTarif1.GetTarifDemiJ_A
        m_CurrentPersonne.TarifBaseItem.Tarif_1J_A = CtrlItemTarif1.GetTarifJ_A
        m_CurrentPersonne.TarifBaseItem.Tarif_3J_A = CtrlItemTarif1.GetTarif3J_A
        m_CurrentPersonne.TarifBaseItem.Tarif_5J_A = CtrlItemTarif1.GetTarif5J_A
        m_CurrentPersonne.TarifBaseItem.Tarif_Semaine_A = CtrlItemTarif1.GetTarifSemaine_A
        m_CurrentPersonne.TarifBaseItem.Tarif_Mois_A = CtrlItemTarif1.GetTarifMois_A
        m_CurrentPersonne.TarifBaseItem.Tarif_Trimestre_A = CtrlItemTarif1.GetTarifTrimestre_A
        m_CurrentPersonne.TarifBaseItem.Tarif_Annee_A = CtrlItemTarif1.GetTarifAnnee_A


        ' Group B is copied field by field in the same order as group A.
        m_CurrentPersonne.TarifBaseItem.Tarif_DemiH_B = CtrlItemTarif1.GetTarifDemiH_B
        m_CurrentPersonne.TarifBaseItem.Tarif_1H_B = CtrlItemTarif1.GetTarifH_B
        m_CurrentPersonne.TarifBaseItem.Tarif_DemiJ_B = CtrlItemTarif1.GetTarifDemiJ_B
        m_CurrentPersonne.TarifBaseItem.Tarif_1J_B = CtrlItemTarif1.GetTarifJ_B
        m_CurrentPersonne.TarifBaseItem.Tarif_3J_B = CtrlItemTarif1.GetTarif3J_B
        m_CurrentPersonne.TarifBaseItem.Tarif_5J_B = CtrlItemTarif1.GetTarif5J_B
        m_CurrentPersonne.TarifBaseItem.Tarif_Semaine_B = CtrlItemTarif1.GetTarifSemaine_B
        m_CurrentPersonne.TarifBaseItem.Tarif_Mois_B = CtrlItemTarif1.GetTarifMois_B
        m_CurrentPersonne.TarifBaseItem.Tarif_Trimestre_B = CtrlItemTarif1.GetTarifTrimestre_B
        m_CurrentPersonne.TarifBaseItem.Tarif_Annee_B = CtrlItemTarif1.GetTarifAnnee_B

        ' Group C completes the thirty fields; each is written whether or not its box was changed.
        m_CurrentPersonne.TarifBaseItem.Tarif_DemiH_C = CtrlItemTarif1.GetTarifDemiH_C
        m_CurrentPersonne.TarifBaseItem.Tarif_1H_C = CtrlItemTarif1.GetTarifH_C
        m_CurrentPersonne.TarifBaseItem.Tarif_DemiJ_C = CtrlItemTarif1.GetTarifDemiJ_C
        m_CurrentPersonne.TarifBaseItem.Tarif_1J_C = CtrlItemTarif1.GetTarifJ_C
        m_CurrentPersonne.TarifBaseItem.Tarif_3J_C = CtrlItemTarif1.GetTarif3J_C
        m_CurrentPersonne.TarifBaseItem.Tarif_5J_C = CtrlItemTarif1.GetTarif5J_C
        m_CurrentPersonne.TarifBaseItem.Tarif_Semaine_C = CtrlItemTarif1.GetTarifSemaine_C
        m_CurrentPersonne.TarifBaseItem.Tarif_Mois_C = CtrlItemTarif1.GetTarifMois_C
        m_CurrentPersonne.TarifBaseItem.Tarif_Trimestre_C = CtrlItemTarif1.GetTarifTrimestre_C
        m_CurrentPersonne.TarifBaseItem.Tarif_Annee_C = CtrlItemTarif1.GetTarifAnnee_C


    End Sub


End Class
