' Edits the pricing of one BienImmobilier through a set of text boxes plus an embedded
' CtrlItemTarif1 grid, moving values between the object and the screen in both directions. Callers
' set AppContext and call performLoad, which hands the context to the grid and may prefill the
' insurance box from the settings; AppliqueRestrictionPro can then change the grid's VPro flag and
' reload it. ShowTabControlData copies the object's positive amounts into the boxes, and
' UpdateTabControlData reads every box back through the Get functions and writes the results onto
' the object held in CurrentBienImmo. Both of these need CurrentBienImmo set first.
Imports galrarix.soltetia.CoreStd
Public Class CtrlBienImmoTab5

    ''' <summary>
    ''' Object displayed by ShowTabControlData and written by UpdateTabControlData. While it is
    ''' Nothing, the first throws its own NullReferenceException and the second fails at its first
    ''' assignment.
    ''' </summary>
    Private m_CurrentBienImmo As BienImmobilier
    Private m_AppContext As ParametrageGeneral

    ''' <summary>
    ''' Setting this does not refresh any box; ShowTabControlData must run afterwards to display the
    ''' new object.
    ''' </summary>
    Property CurrentBienImmo As BienImmobilier
        Get
            Return m_CurrentBienImmo
        End Get
        Set(value As BienImmobilier)
            m_CurrentBienImmo = value
        End Set
    End Property

    ''' <summary>
    ''' The grid receives this reference only when performLoad runs, so assigning a new context
    ''' afterwards does not reach CtrlItemTarif1 until performLoad is called again.
    ''' </summary>
    Public Property AppContext As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property


    Public Property EstCreationDupliquer As Boolean = False

    ''' <summary>
    ''' The grid gets the context before its own load runs, so it can use it while loading. The
    ''' insurance box is prefilled only when a context exists and its TauxAssuranceLoc is above
    ''' zero; otherwise the box keeps its current text.
    ''' </summary>
    Public Sub performLoad()

        CtrlItemTarif1.AppContext = AppContext
        CtrlItemTarif1.PerformLoad()

        If Not m_AppContext Is Nothing Then
            If m_AppContext.TauxAssuranceLoc > 0 Then
                ' The rate becomes text through Visual Basic's implicit conversion, which formats
                ' with the current culture, so 2.5 shows as "2,5" under a comma culture.
                ' ShowTabControlData later overwrites or empties this box, so the default is kept
                ' only when that method is not called.
                txtTarifAssurance.Text = m_AppContext.TauxAssuranceLoc
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets the grid's VPro flag from the argument and renames its group box, then runs the grid's
    ''' load again with the flag in place.
    ''' </summary>
    Public Sub AppliqueRestrictionPro(_bAutorise As Boolean)
        CtrlItemTarif1.VPro = _bAutorise
        ' The caption is the same whichever value _bAutorise has.
        CtrlItemTarif1.GroupBox1.Text = "Tarifs location"
        ' When performLoad has already run, this makes the grid load a second time, now with the
        ' new VPro value.
        CtrlItemTarif1.PerformLoad()

    End Sub



    ''' <summary>
    ''' Every Get function below follows this pattern. An empty box gives 0 and is left untouched.
    ''' Otherwise the text is rewritten and then handed to CustomFonctionHelper. A second call
    ''' leaves the text as the first call left it, because no dot remains. Any dot is replaced, so
    ''' "1.234,5" becomes "1,234,5".
    ''' </summary>
    Function GetTarifHonorairesAgence() As Decimal
        Dim vReturn As Decimal = 0
        If txtTarifHonorairesAgence.Text <> "" Then
            ' The dot is swapped for a comma and written back into the box, so reading a value
            ' also changes the text the user sees. The comma is then read as the decimal
            ' separator whatever the culture, so "12.5" becomes "12,5" and reads as 12.5.
            txtTarifHonorairesAgence.Text = txtTarifHonorairesAgence.Text.Replace(".", ",")
            ' Any text that is not a number, including spaces alone, makes the conversion throw
            ' FormatException. An empty box is the only input that gives 0 without parsing.
            vReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifHonorairesAgence.Text)
        End If
        Return vReturn
    End Function

    ''' <summary>
    ''' Despite the Tarif name, this box supplies the value UpdateTabControlData stores as
    ''' PourcentageAssurance. It is the one box that performLoad may prefill from the settings.
    ''' </summary>
    Function GetTarifAssurance() As Decimal
        Dim vReturn As Decimal = 0
        If txtTarifAssurance.Text <> "" Then
            txtTarifAssurance.Text = txtTarifAssurance.Text.Replace(".", ",")
            vReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifAssurance.Text)
        End If
        Return vReturn
    End Function

    ''' <summary>
    ''' Feeds TarifNettoyageFinSejour; for example "45.5" is rewritten to "45,5" before conversion.
    ''' </summary>
    Function GetTarifNettoyageFinSejour() As Decimal
        Dim vReturn As Decimal = 0
        If txtTarifNettoyage.Text <> "" Then
            txtTarifNettoyage.Text = txtTarifNettoyage.Text.Replace(".", ",")
            vReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifNettoyage.Text)
        End If
        Return vReturn
    End Function

    ''' <summary>
    ''' The three meal getters differ only in the box they read; their results land in
    ''' TarifRepasMatin, TarifRepasMidi and TarifRepasSoir respectively.
    ''' </summary>
    Function GetTarifRepasMatin() As Decimal
        Dim vReturn As Decimal = 0
        If txtTarifRepasMatin.Text <> "" Then
            txtTarifRepasMatin.Text = txtTarifRepasMatin.Text.Replace(".", ",")
            vReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifRepasMatin.Text)
        End If
        Return vReturn
    End Function

    Function GetTarifRepasMidi() As Decimal
        Dim vReturn As Decimal = 0
        If txtTarifRepasMidi.Text <> "" Then
            txtTarifRepasMidi.Text = txtTarifRepasMidi.Text.Replace(".", ",")
            vReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifRepasMidi.Text)
        End If
        Return vReturn
    End Function

    Function GetTarifRepasSoir() As Decimal
        Dim vReturn As Decimal = 0
        If txtTarifRepasSoir.Text <> "" Then
            txtTarifRepasSoir.Text = txtTarifRepasSoir.Text.Replace(".", ",")
            vReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifRepasSoir.Text)
        End If
        Return vReturn
    End Function

    ''' <summary>
    ''' Feeds TarifTaxeSejour.
    ''' </summary>
    Function GetTarifTaxeSejour() As Decimal
        Dim vReturn As Decimal = 0
        If txtTarifTaxeSejour.Text <> "" Then
            txtTarifTaxeSejour.Text = txtTarifTaxeSejour.Text.Replace(".", ",")
            vReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifTaxeSejour.Text)
        End If
        Return vReturn
    End Function

    ''' <summary>
    ''' Feeds TarifAdultSupp; the property name differs from this function's name, so search by the
    ''' property when tracing the value.
    ''' </summary>
    Function GetTarifSuppAdulte() As Decimal
        Dim vReturn As Decimal = 0
        If txtTarifSuppAdulte.Text <> "" Then
            txtTarifSuppAdulte.Text = txtTarifSuppAdulte.Text.Replace(".", ",")
            vReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifSuppAdulte.Text)
        End If
        Return vReturn
    End Function


    ''' <summary>
    ''' Feeds TarifEnfantSupp, the child counterpart of the previous getter.
    ''' </summary>
    Function GetTarifSuppEnfant() As Decimal
        Dim vReturn As Decimal = 0
        If txtTarifSuppEnfant.Text <> "" Then
            txtTarifSuppEnfant.Text = txtTarifSuppEnfant.Text.Replace(".", ",")
            vReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifSuppEnfant.Text)
        End If
        Return vReturn
    End Function


    ''' <summary>
    ''' This getter and the next two read the draps, linge and vaisselle boxes into
    ''' TarifFournitureDrap, TarifFournitureLinge and TarifFournitureVaisselle.
    ''' </summary>
    Function GetTarifFournitureDrap() As Decimal
        Dim vReturn As Decimal = 0
        If txtTarifDraps.Text <> "" Then
            txtTarifDraps.Text = txtTarifDraps.Text.Replace(".", ",")
            vReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifDraps.Text)
        End If
        Return vReturn
    End Function

    Function GetTarifFournitureLinge() As Decimal
        Dim vReturn As Decimal = 0
        If txtTarifLinge.Text <> "" Then
            txtTarifLinge.Text = txtTarifLinge.Text.Replace(".", ",")
            vReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifLinge.Text)
        End If
        Return vReturn
    End Function

    Function GetTarifFournitureVaisselle() As Decimal
        Dim vReturn As Decimal = 0
        If txtTarifVaisselle.Text <> "" Then
            txtTarifVaisselle.Text = txtTarifVaisselle.Text.Replace(".", ",")
            vReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifVaisselle.Text)
        End If
        Return vReturn
    End Function

    ''' <summary>
    ''' Feeds TarifAnimal from the txtTarifAnimaux box.
    ''' </summary>
    Function GetTarifAnimaux() As Decimal
        Dim vReturn As Decimal = 0
        If txtTarifAnimaux.Text <> "" Then
            txtTarifAnimaux.Text = txtTarifAnimaux.Text.Replace(".", ",")
            vReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifAnimaux.Text)
        End If
        Return vReturn
    End Function

    ''' <summary>
    ''' Reads txtTarifMenage into TarifFemmeMenage.
    ''' </summary>
    Function GetTarifFemmeMenage() As Decimal
        Dim vReturn As Decimal = 0
        If txtTarifMenage.Text <> "" Then
            txtTarifMenage.Text = txtTarifMenage.Text.Replace(".", ",")
            vReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifMenage.Text)
        End If
        Return vReturn
    End Function

    ''' <summary>
    ''' Reads txtTarifOrdi into TarifOrdinateur.
    ''' </summary>
    Function GetTarifOrdinateur() As Decimal
        Dim vReturn As Decimal = 0
        If txtTarifOrdi.Text <> "" Then
            txtTarifOrdi.Text = txtTarifOrdi.Text.Replace(".", ",")
            vReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifOrdi.Text)
        End If
        Return vReturn
    End Function

    ''' <summary>
    ''' Each getter from here to GetTarifWifi reads only its own box. UpdateTabControlData calls
    ''' them in a different order from this layout, and that order has no effect on the results.
    ''' </summary>
    Function GetTarifChauffage() As Decimal
        Dim vReturn As Decimal = 0
        If txtTarifChauffage.Text <> "" Then
            txtTarifChauffage.Text = txtTarifChauffage.Text.Replace(".", ",")
            vReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifChauffage.Text)
        End If
        Return vReturn
    End Function

    Function GetTarifElectricite() As Decimal
        Dim vReturn As Decimal = 0
        If txtTarifElec.Text <> "" Then
            txtTarifElec.Text = txtTarifElec.Text.Replace(".", ",")
            vReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifElec.Text)
        End If
        Return vReturn
    End Function

    Function GetTarifInternet() As Decimal
        Dim vReturn As Decimal = 0
        If txtTarifInternet.Text <> "" Then
            txtTarifInternet.Text = txtTarifInternet.Text.Replace(".", ",")
            vReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifInternet.Text)
        End If
        Return vReturn
    End Function


    Function GetTarifGaz() As Decimal
        Dim vReturn As Decimal = 0
        If txtTarifGaz.Text <> "" Then
            txtTarifGaz.Text = txtTarifGaz.Text.Replace(".", ",")
            vReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifGaz.Text)
        End If
        Return vReturn
    End Function


    Function GetTarifEau() As Decimal
        Dim vReturn As Decimal = 0
        If txtTarifEau.Text <> "" Then
            txtTarifEau.Text = txtTarifEau.Text.Replace(".", ",")
            vReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifEau.Text)
        End If
        Return vReturn
    End Function

    Function GetTarifWifi() As Decimal
        Dim vReturn As Decimal = 0
        If txtTarifWifi.Text <> "" Then
            txtTarifWifi.Text = txtTarifWifi.Text.Replace(".", ",")
            vReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifWifi.Text)
        End If
        Return vReturn
    End Function


    ''' <summary>
    ''' Fills the boxes from CurrentBienImmo, writing only amounts above zero. Apart from the
    ''' insurance box, a zero or negative amount leaves the box's current text unchanged.
    ''' </summary>
    Sub ShowTabControlData()

        ' The guard covers only the object itself; TarifBaseItem is dereferenced further down
        ' without a check.
        If m_CurrentBienImmo Is Nothing Then
            Throw New NullReferenceException("Aucun bien assigné au control")
        End If
        ' Amounts become text through implicit conversion with current-culture formatting, which
        ' is the form the Get functions later read back.
        If m_CurrentBienImmo.TarifHonoraireAgence > 0 Then txtTarifHonorairesAgence.Text = m_CurrentBienImmo.TarifHonoraireAgence
        If m_CurrentBienImmo.TarifNettoyageFinSejour > 0 Then txtTarifNettoyage.Text = m_CurrentBienImmo.TarifNettoyageFinSejour


        ' Insurance is the only box emptied when its amount is not positive, which also removes
        ' any default performLoad put there. Example: with TauxAssuranceLoc 3 and
        ' PourcentageAssurance 0, performLoad writes "3", this line clears it, and
        ' UpdateTabControlData then stores 0.
        If m_CurrentBienImmo.PourcentageAssurance > 0 Then
            txtTarifAssurance.Text = m_CurrentBienImmo.PourcentageAssurance
        Else
            txtTarifAssurance.Text = ""
        End If


        If m_CurrentBienImmo.TarifRepasMatin > 0 Then txtTarifRepasMatin.Text = m_CurrentBienImmo.TarifRepasMatin
        If m_CurrentBienImmo.TarifRepasMidi > 0 Then txtTarifRepasMidi.Text = m_CurrentBienImmo.TarifRepasMidi
        If m_CurrentBienImmo.TarifRepasSoir > 0 Then txtTarifRepasSoir.Text = m_CurrentBienImmo.TarifRepasSoir


        If m_CurrentBienImmo.TarifTaxeSejour > 0 Then txtTarifTaxeSejour.Text = m_CurrentBienImmo.TarifTaxeSejour
        If m_CurrentBienImmo.TarifAdultSupp > 0 Then txtTarifSuppAdulte.Text = m_CurrentBienImmo.TarifAdultSupp
        If m_CurrentBienImmo.TarifEnfantSupp > 0 Then txtTarifSuppEnfant.Text = m_CurrentBienImmo.TarifEnfantSupp

        If m_CurrentBienImmo.TarifFournitureDrap > 0 Then txtTarifDraps.Text = m_CurrentBienImmo.TarifFournitureDrap
        If m_CurrentBienImmo.TarifFournitureLinge > 0 Then txtTarifLinge.Text = m_CurrentBienImmo.TarifFournitureLinge
        If m_CurrentBienImmo.TarifFournitureVaisselle > 0 Then txtTarifVaisselle.Text = m_CurrentBienImmo.TarifFournitureVaisselle

        If m_CurrentBienImmo.TarifAnimal > 0 Then txtTarifAnimaux.Text = m_CurrentBienImmo.TarifAnimal
        If m_CurrentBienImmo.TarifFemmeMenage > 0 Then txtTarifMenage.Text = m_CurrentBienImmo.TarifFemmeMenage
        If m_CurrentBienImmo.TarifInternet > 0 Then txtTarifInternet.Text = m_CurrentBienImmo.TarifInternet
        If m_CurrentBienImmo.TarifChauffage > 0 Then txtTarifChauffage.Text = m_CurrentBienImmo.TarifChauffage
        If m_CurrentBienImmo.TarifElec > 0 Then txtTarifElec.Text = m_CurrentBienImmo.TarifElec
        If m_CurrentBienImmo.TarifOrdinateur > 0 Then txtTarifOrdi.Text = m_CurrentBienImmo.TarifOrdinateur
        If m_CurrentBienImmo.TarifGaz > 0 Then txtTarifGaz.Text = m_CurrentBienImmo.TarifGaz
        If m_CurrentBienImmo.TarifEau > 0 Then txtTarifEau.Text = m_CurrentBienImmo.TarifEau
        If m_CurrentBienImmo.TarifWifi > 0 Then txtTarifWifi.Text = m_CurrentBienImmo.TarifWifi


        ' The grid's boxes are filled directly by name in three groups of ten, suffixed A, B and
        ' C, each matching a TarifBaseItem field. UpdateTabControlData reads the same thirty
        ' values back through the grid's own getters rather than these boxes.
        If m_CurrentBienImmo.TarifBaseItem.Tarif_DemiH_A > 0 Then CtrlItemTarif1.txtTarifDemiH_A.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_DemiH_A
        If m_CurrentBienImmo.TarifBaseItem.Tarif_1H_A > 0 Then CtrlItemTarif1.txtTarifH_A.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_1H_A
        If m_CurrentBienImmo.TarifBaseItem.Tarif_DemiJ_A > 0 Then CtrlItemTarif1.txtTarifDemiJ_A.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_DemiJ_A
        If m_CurrentBienImmo.TarifBaseItem.Tarif_1J_A > 0 Then CtrlItemTarif1.TxtTarifJ_A.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_1J_A
        If m_CurrentBienImmo.TarifBaseItem.Tarif_3J_A > 0 Then CtrlItemTarif1.txtTarif3J_A.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_3J_A
        If m_CurrentBienImmo.TarifBaseItem.Tarif_5J_A > 0 Then CtrlItemTarif1.TxtTarif5J_A.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_5J_A
        If m_CurrentBienImmo.TarifBaseItem.Tarif_Semaine_A > 0 Then CtrlItemTarif1.txtTarifSemaine_A.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_Semaine_A
        If m_CurrentBienImmo.TarifBaseItem.Tarif_Mois_A > 0 Then CtrlItemTarif1.txtTarifMois_A.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_Mois_A
        If m_CurrentBienImmo.TarifBaseItem.Tarif_Trimestre_A > 0 Then CtrlItemTarif1.txtTarifTrimestre_A.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_Trimestre_A
        If m_CurrentBienImmo.TarifBaseItem.Tarif_Annee_A > 0 Then CtrlItemTarif1.txtTarifAnnee_A.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_Annee_A

        If m_CurrentBienImmo.TarifBaseItem.Tarif_DemiH_B > 0 Then CtrlItemTarif1.txtTarifDemiH_B.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_DemiH_B
        If m_CurrentBienImmo.TarifBaseItem.Tarif_1H_B > 0 Then CtrlItemTarif1.txtTarifH_B.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_1H_B
        If m_CurrentBienImmo.TarifBaseItem.Tarif_DemiJ_B > 0 Then CtrlItemTarif1.txtTarifDemiJ_B.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_DemiJ_B
        If m_CurrentBienImmo.TarifBaseItem.Tarif_1J_B > 0 Then CtrlItemTarif1.TxtTarifJ_B.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_1J_B
        If m_CurrentBienImmo.TarifBaseItem.Tarif_3J_B > 0 Then CtrlItemTarif1.txtTarif3J_B.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_3J_B
        If m_CurrentBienImmo.TarifBaseItem.Tarif_5J_B > 0 Then CtrlItemTarif1.TxtTarif5J_B.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_5J_B
        If m_CurrentBienImmo.TarifBaseItem.Tarif_Semaine_B > 0 Then CtrlItemTarif1.txtTarifSemaine_B.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_Semaine_B
        If m_CurrentBienImmo.TarifBaseItem.Tarif_Mois_B > 0 Then CtrlItemTarif1.txtTarifMois_B.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_Mois_B
        If m_CurrentBienImmo.TarifBaseItem.Tarif_Trimestre_B > 0 Then CtrlItemTarif1.txtTarifTrimestre_B.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_Trimestre_B
        If m_CurrentBienImmo.TarifBaseItem.Tarif_Annee_B > 0 Then CtrlItemTarif1.txtTarifAnnee_B.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_Annee_B

        If m_CurrentBienImmo.TarifBaseItem.Tarif_DemiH_C > 0 Then CtrlItemTarif1.txtTarifDemiH_C.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_DemiH_C
        If m_CurrentBienImmo.TarifBaseItem.Tarif_1H_C > 0 Then CtrlItemTarif1.txtTarifH_C.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_1H_C
        If m_CurrentBienImmo.TarifBaseItem.Tarif_DemiJ_C > 0 Then CtrlItemTarif1.txtTarifDemiJ_C.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_DemiJ_C
        If m_CurrentBienImmo.TarifBaseItem.Tarif_1J_C > 0 Then CtrlItemTarif1.TxtTarifJ_C.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_1J_C
        If m_CurrentBienImmo.TarifBaseItem.Tarif_3J_C > 0 Then CtrlItemTarif1.txtTarif3J_C.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_3J_C
        If m_CurrentBienImmo.TarifBaseItem.Tarif_5J_C > 0 Then CtrlItemTarif1.TxtTarif5J_C.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_5J_C
        If m_CurrentBienImmo.TarifBaseItem.Tarif_Semaine_C > 0 Then CtrlItemTarif1.txtTarifSemaine_C.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_Semaine_C
        If m_CurrentBienImmo.TarifBaseItem.Tarif_Mois_C > 0 Then CtrlItemTarif1.txtTarifMois_C.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_Mois_C
        If m_CurrentBienImmo.TarifBaseItem.Tarif_Trimestre_C > 0 Then CtrlItemTarif1.txtTarifTrimestre_C.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_Trimestre_C
        If m_CurrentBienImmo.TarifBaseItem.Tarif_Annee_C > 0 Then CtrlItemTarif1.txtTarifAnnee_C.Text = m_CurrentBienImmo.TarifBaseItem.Tarif_Annee_C


        ' The LLD values use boxes on this control, not on the grid, and are read back by the
        ' GetTarifLLD functions at the end of the class.
        If m_CurrentBienImmo.TarifBaseItem.LLD_1erLoyer > 0 Then txt1erLoyer.Text = m_CurrentBienImmo.TarifBaseItem.LLD_1erLoyer
        If m_CurrentBienImmo.TarifBaseItem.LLD_LoyerSuivant > 0 Then txtLoyerSuivant.Text = m_CurrentBienImmo.TarifBaseItem.LLD_LoyerSuivant
        If m_CurrentBienImmo.TarifBaseItem.LLD_OptionAchat > 0 Then txtOptionAchat.Text = m_CurrentBienImmo.TarifBaseItem.LLD_OptionAchat
        ' LLD_NbLoyer is also shown only when positive. It is the one value read back without a
        ' Get function.
        If m_CurrentBienImmo.TarifBaseItem.LLD_NbLoyer > 0 Then txtNbLoyer.Text = m_CurrentBienImmo.TarifBaseItem.LLD_NbLoyer

    End Sub

    ''' <summary>
    ''' Copies every box back onto CurrentBienImmo in a fixed order, with no check that the object
    ''' is set. Each decimal field is overwritten, so an empty box stores 0 rather than keeping the
    ''' old value. If one conversion throws, the fields assigned before it already hold their new
    ''' values and the later ones keep their old ones.
    ''' </summary>
    Sub UpdateTabControlData()

        m_CurrentBienImmo.TarifHonoraireAgence = GetTarifHonorairesAgence()
        m_CurrentBienImmo.TarifNettoyageFinSejour = GetTarifNettoyageFinSejour()
        ' The insurance box is stored in a percentage field, unlike the Tarif fields around it.
        m_CurrentBienImmo.PourcentageAssurance = GetTarifAssurance()

        m_CurrentBienImmo.TarifRepasMatin = GetTarifRepasMatin()
        m_CurrentBienImmo.TarifRepasMidi = GetTarifRepasMidi()
        m_CurrentBienImmo.TarifRepasSoir = GetTarifRepasSoir()

        m_CurrentBienImmo.TarifTaxeSejour = GetTarifTaxeSejour()
        m_CurrentBienImmo.TarifAdultSupp = GetTarifSuppAdulte()
        m_CurrentBienImmo.TarifEnfantSupp = GetTarifSuppEnfant()

        m_CurrentBienImmo.TarifFournitureDrap = GetTarifFournitureDrap()
        m_CurrentBienImmo.TarifFournitureLinge = GetTarifFournitureLinge()
        m_CurrentBienImmo.TarifFournitureVaisselle = GetTarifFournitureVaisselle()

        m_CurrentBienImmo.TarifAnimal = GetTarifAnimaux()
        m_CurrentBienImmo.TarifFemmeMenage = GetTarifFemmeMenage()

        m_CurrentBienImmo.TarifInternet = GetTarifInternet()
        m_CurrentBienImmo.TarifChauffage = GetTarifChauffage()
        m_CurrentBienImmo.TarifElec = GetTarifElectricite()
        m_CurrentBienImmo.TarifOrdinateur = GetTarifOrdinateur()
        m_CurrentBienImmo.TarifGaz = GetTarifGaz()
        m_CurrentBienImmo.TarifEau = GetTarifEau()
        m_CurrentBienImmo.TarifWifi = GetTarifWifi()


        ' These thirty values come from CtrlItemTarif1's getters, so empty or malformed text in
        ' the grid is handled by that control's own rules.
        m_CurrentBienImmo.TarifBaseItem.Tarif_DemiH_A = CtrlItemTarif1.GetTarifDemiH_A()
        m_CurrentBienImmo.TarifBaseItem.Tarif_1H_A = CtrlItemTarif1.GetTarifH_A()
        m_CurrentBienImmo.TarifBaseItem.Tarif_DemiJ_A = CtrlItemTarif1.GetTarifDemiJ_A()
        m_CurrentBienImmo.TarifBaseItem.Tarif_1J_A = CtrlItemTarif1.GetTarifJ_A()
        m_CurrentBienImmo.TarifBaseItem.Tarif_3J_A = CtrlItemTarif1.GetTarif3J_A()
        m_CurrentBienImmo.TarifBaseItem.Tarif_5J_A = CtrlItemTarif1.GetTarif5J_A()
        m_CurrentBienImmo.TarifBaseItem.Tarif_Semaine_A = CtrlItemTarif1.GetTarifSemaine_A()
        m_CurrentBienImmo.TarifBaseItem.Tarif_Mois_A = CtrlItemTarif1.GetTarifMois_A()
        m_CurrentBienImmo.TarifBaseItem.Tarif_Trimestre_A = CtrlItemTarif1.GetTarifTrimestre_A()
        m_CurrentBienImmo.TarifBaseItem.Tarif_Annee_A = CtrlItemTarif1.GetTarifAnnee_A()

        m_CurrentBienImmo.TarifBaseItem.Tarif_DemiH_B = CtrlItemTarif1.GetTarifDemiH_B()
        m_CurrentBienImmo.TarifBaseItem.Tarif_1H_B = CtrlItemTarif1.GetTarifH_B()
        m_CurrentBienImmo.TarifBaseItem.Tarif_DemiJ_B = CtrlItemTarif1.GetTarifDemiJ_B()
        m_CurrentBienImmo.TarifBaseItem.Tarif_1J_B = CtrlItemTarif1.GetTarifJ_B()
        m_CurrentBienImmo.TarifBaseItem.Tarif_3J_B = CtrlItemTarif1.GetTarif3J_B()
        m_CurrentBienImmo.TarifBaseItem.Tarif_5J_B = CtrlItemTarif1.GetTarif5J_B()
        m_CurrentBienImmo.TarifBaseItem.Tarif_Semaine_B = CtrlItemTarif1.GetTarifSemaine_B()
        m_CurrentBienImmo.TarifBaseItem.Tarif_Mois_B = CtrlItemTarif1.GetTarifMois_B()
        m_CurrentBienImmo.TarifBaseItem.Tarif_Trimestre_B = CtrlItemTarif1.GetTarifTrimestre_B()
        m_CurrentBienImmo.TarifBaseItem.Tarif_Annee_B = CtrlItemTarif1.GetTarifAnnee_B()

        m_CurrentBienImmo.TarifBaseItem.Tarif_DemiH_C = CtrlItemTarif1.GetTarifDemiH_C()
        m_CurrentBienImmo.TarifBaseItem.Tarif_1H_C = CtrlItemTarif1.GetTarifH_C()
        m_CurrentBienImmo.TarifBaseItem.Tarif_DemiJ_C = CtrlItemTarif1.GetTarifDemiJ_C()
        m_CurrentBienImmo.TarifBaseItem.Tarif_1J_C = CtrlItemTarif1.GetTarifJ_C()
        m_CurrentBienImmo.TarifBaseItem.Tarif_3J_C = CtrlItemTarif1.GetTarif3J_C()
        m_CurrentBienImmo.TarifBaseItem.Tarif_5J_C = CtrlItemTarif1.GetTarif5J_C()
        m_CurrentBienImmo.TarifBaseItem.Tarif_Semaine_C = CtrlItemTarif1.GetTarifSemaine_C()
        m_CurrentBienImmo.TarifBaseItem.Tarif_Mois_C = CtrlItemTarif1.GetTarifMois_C()
        m_CurrentBienImmo.TarifBaseItem.Tarif_Trimestre_C = CtrlItemTarif1.GetTarifTrimestre_C()
        m_CurrentBienImmo.TarifBaseItem.Tarif_Annee_C = CtrlItemTarif1.GetTarifAnnee_C()

        ' These three use the GetTarifLLD functions below, which rewrite and convert their boxes
        ' the same way as the other getters.
        m_CurrentBienImmo.TarifBaseItem.LLD_1erLoyer = GetTarifLLD_1erLoyer()
        m_CurrentBienImmo.TarifBaseItem.LLD_LoyerSuivant = GetTarifLLD_LoyerSuivant()
        m_CurrentBienImmo.TarifBaseItem.LLD_OptionAchat = GetTarifLLD_OptionAchat()

        ' Unlike the decimal fields, the rent count is written only when the box holds numeric
        ' text, as judged by IsNumeric under the current culture. An empty or non-numeric box
        ' leaves the stored count unchanged. Example: "abc" keeps the old count and "12" stores
        ' 12.
        If txtNbLoyer.Text <> "" AndAlso IsNumeric(txtNbLoyer.Text) Then
            ' The string reaches the field by implicit conversion, with no dot-to-comma rewrite,
            ' unlike the amounts above.
            m_CurrentBienImmo.TarifBaseItem.LLD_NbLoyer = txtNbLoyer.Text
        End If

    End Sub

    ''' <summary>
    ''' Reads the first-rent box for LLD_1erLoyer. An empty box gives 0, and a dot in the box is
    ''' turned into a comma on screen before conversion.
    ''' </summary>
    Public Function GetTarifLLD_1erLoyer() As Decimal
        Dim vReturn As Decimal = 0
        If txt1erLoyer.Text <> "" Then
            txt1erLoyer.Text = txt1erLoyer.Text.Replace(".", ",")
            vReturn = CustomFonctionHelper.GetDecimalValue_FromString(txt1erLoyer.Text)
        End If
        Return vReturn
    End Function

    ''' <summary>
    ''' Same steps for the following-rent box, stored as LLD_LoyerSuivant.
    ''' </summary>
    Public Function GetTarifLLD_LoyerSuivant() As Decimal
        Dim vReturn As Decimal = 0
        If txtLoyerSuivant.Text <> "" Then
            txtLoyerSuivant.Text = txtLoyerSuivant.Text.Replace(".", ",")
            vReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtLoyerSuivant.Text)
        End If
        Return vReturn
    End Function

    ''' <summary>
    ''' Same steps for the purchase-option box, stored as LLD_OptionAchat. Like the two getters
    ''' above, it returns 0 for an empty box.
    ''' </summary>
    Public Function GetTarifLLD_OptionAchat() As Decimal
        Dim vReturn As Decimal = 0
        If txtOptionAchat.Text <> "" Then
            txtOptionAchat.Text = txtOptionAchat.Text.Replace(".", ",")
            vReturn = CustomFonctionHelper.GetDecimalValue_FromString(txtOptionAchat.Text)
        End If
        Return vReturn
    End Function

End Class
