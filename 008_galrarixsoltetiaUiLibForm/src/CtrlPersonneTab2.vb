' Partial control class that edits a Personne's type, function, licences, diplomas and language
' skills through combo boxes and checkboxes. The caller first runs performLoad to fill the two
' combo boxes. It then assigns CurrentPersonne and calls ShowTabControlData, which only checks
' that a person is assigned. UpdateTabControlData later copies the type combo and every checkbox
' back onto that same Personne instance.
Partial Public Class CtrlPersonneTab2

#Region " Propriétés "

    ''' <summary>
    ''' Shared by ShowTabControlData and UpdateTabControlData, so it must be assigned before either
    ''' is called.
    ''' </summary>
    Private m_CurrentPersonne As galrarix.soltetia.CoreStd.Personne
    Public Property CurrentPersonne() As galrarix.soltetia.CoreStd.Personne
        Get
            Return m_CurrentPersonne
        End Get
        Set(value As galrarix.soltetia.CoreStd.Personne)
            m_CurrentPersonne = value
        End Set
    End Property

    Private m_AppContext As galrarix.soltetia.CoreStd.ParametrageGeneral
    Public Property AppContext As galrarix.soltetia.CoreStd.ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As galrarix.soltetia.CoreStd.ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property

#End Region

#Region " Methodes/Fonctions "

    Public Sub performLoad()

        ' Each flag is set before its fill call, so both lists are built without the
        ' ShowElementAucun entry and the user must pick a real item.
        CboPersonneType1.ShowElementAucun = False
        CboPersonneType1.ShowPersonneTypes()

        CboPersonneFonction1.ShowElementAucun = False
        CboPersonneFonction1.ShowPersonneFonctions()

    End Sub

    Public Function CheckValue() As Boolean
        Return True

    End Function

    Public Sub AppliqueRestrictionPro(ByVal _bAutorise As Boolean)

    End Sub

    Public Sub ShowTabControlData()
        ' Fails fast with NullReferenceException when CurrentPersonne was never set.
        If (m_CurrentPersonne Is Nothing) Then
            Throw New NullReferenceException("Aucun bien assigné au control")
        End If
    End Sub

    Public Sub UpdateTabControlData()

        ' The whole copy depends on a type being selected. With no selection, the person keeps
        ' every earlier value, including all the checkbox flags below, not just the type. If a
        ' type is selected but CurrentPersonne is Nothing, the next line throws
        ' NullReferenceException.
        If (Not IsNothing(CboPersonneType1.SelectedPersonneType)) Then
            ' Only the IdType of the selected item is stored on the person, not the item itself.
            m_CurrentPersonne.IdTypePersonne = CboPersonneType1.SelectedPersonneType.IdType
            ' Each flag is overwritten from its checkbox whatever its old value, so a box left
            ' unchecked turns a previously True flag into False.
            m_CurrentPersonne.Permis_A_OK = ChkPermisA.Checked
            m_CurrentPersonne.Permis_B_OK = ChkPermisB.Checked
            m_CurrentPersonne.Permis_C_OK = ChkPermisC.Checked
            m_CurrentPersonne.Permis_D_OK = ChkPermisD.Checked
            m_CurrentPersonne.Permis_E_OK = ChkPermisE.Checked

            m_CurrentPersonne.PermisBateau_CarteMer_OK = Chk_Bateau_CarteMer.Checked
            m_CurrentPersonne.PermisBateau_Cotier_OK = Chk_Bateau_Cotier.Checked
            m_CurrentPersonne.PermisBateau_Hauturier_OK = Chk_Bateau_Hauturier.Checked
            m_CurrentPersonne.PermisBateau_Fluvial_OK = Chk_Bateau_Fluvial.Checked
            m_CurrentPersonne.PermisBateau_Peniche_OK = Chk_Bateau_Peniche.Checked

            m_CurrentPersonne.Permis_Avion_ATPL_OK = ChkVol_ATPL.Checked
            m_CurrentPersonne.Permis_Avion_PPL_OK = ChkVol_PPL.Checked
            m_CurrentPersonne.Permis_Avion_CPL_OK = ChkVol_CPL.Checked

            m_CurrentPersonne.Permis_CACES1_OK = ChkCaces1.Checked
            m_CurrentPersonne.Permis_CACES2_OK = ChkCaces2.Checked
            m_CurrentPersonne.Permis_CACES3_OK = ChkCaces3.Checked
            m_CurrentPersonne.Permis_CACES4_OK = ChkCaces4.Checked
            m_CurrentPersonne.Permis_CACES5_OK = ChkCaces5.Checked
            m_CurrentPersonne.Permis_CACES6_OK = ChkCaces6.Checked

            m_CurrentPersonne.NivCollege_OK = Chk_Brevet_College.Checked
            m_CurrentPersonne.NivCAP_OK = ChkCAP.Checked
            m_CurrentPersonne.NivBEP_OK = ChkBEP.Checked
            m_CurrentPersonne.NivBACPRO_OK = ChkBACPRO.Checked
            m_CurrentPersonne.NivBAC_OK = ChkBAC.Checked
            m_CurrentPersonne.NivBAC2_OK = ChkBACPLUS2.Checked
            m_CurrentPersonne.NivBAC3_OK = ChkBACPLUS3.Checked
            m_CurrentPersonne.NivBAC4_OK = ChkBACPLUS4.Checked
            m_CurrentPersonne.NivBAC5_OK = ChkBACPLUS5.Checked
            m_CurrentPersonne.NivBAC8_OK = ChkBACPLUS8.Checked

            m_CurrentPersonne.BAFA_OK = ChkBAFA.Checked
            m_CurrentPersonne.BAFD_OK = ChkBAFD.Checked

            ' Language skills come in groups of three flags per language (speaking, reading,
            ' writing) for FR, EN, ES and DE, each tied to its own checkbox.
            m_CurrentPersonne.FR_Parler_OK = ChkFR_parler.Checked
            m_CurrentPersonne.FR_Lecture_OK = ChkFR_lu.Checked
            m_CurrentPersonne.FR_Ecriture_OK = ChkFR_ecrit.Checked
            m_CurrentPersonne.EN_Parler_OK = ChkEN_parler.Checked
            m_CurrentPersonne.EN_Lecture_OK = ChkEN_lu.Checked
            m_CurrentPersonne.EN_Ecriture_OK = ChkEN_ecrit.Checked
            m_CurrentPersonne.ES_Parler_OK = ChkES_parler.Checked
            m_CurrentPersonne.ES_Lecture_OK = ChkES_lu.Checked
            m_CurrentPersonne.ES_Ecriture_OK = ChkES_ecrit.Checked
            m_CurrentPersonne.DE_Parler_OK = ChkDE_parler.Checked
            m_CurrentPersonne.DE_Lecture_OK = ChkDE_lu.Checked
            m_CurrentPersonne.DE_Ecriture_OK = ChkDE_ecrit.Checked

        End If

    End Sub

#End Region

End Class
