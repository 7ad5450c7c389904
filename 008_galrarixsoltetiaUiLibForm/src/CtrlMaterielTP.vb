' Lets a user view and edit one MaterielTP in a WinForms user control that a host container drives
' through IContainable. The host sets AppContext and CurrentMaterielTP, then calls PerformLoad to
' fill the combos, and ShowMaterielTP to copy the object's values into the fields. On OK,
' PerformOK runs the validation chain, and updateMaterielTP copies the fields back into the same
' object. The activity-type combo decides which of two overlapping group boxes is shown: rental
' tariffs (GroupBoxLoc, with CtrlItemTarif1) or sale prices (GroupBoxVente). The entries of the
' box being hidden are checked before the switch is allowed.
Imports System.Windows.Forms

Imports galrarix.soltetia.CoreStd

'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
' Classe : 	    CtrlMaterielTP
'			
' Type :		Controle d'affichage
'
' Rôle : Gestion de la présentation des matériels vue par le bricoleur :
' Affichage des informations relatifs à un matériel bricolage
'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
Public Class CtrlMaterielTP
    Implements IContainable

  ''' <summary>
  ''' Created once and returned by CustomEvents on every read, so the host always subscribes to the
  ''' same ContainableEvents instance.
  ''' </summary>
  Private myEvents As New ContainableEvents()
  ''' <summary>
  ''' The object being edited. ShowMaterielTP reads it and throws if it is Nothing. PerformLoad
  ''' dereferences it without a check. updateMaterielTP writes into it, creating a new MaterielTP
  ''' first if none was assigned.
  ''' </summary>
  Private m_CurrentMaterielTP As MaterielTP
  Public Property CurrentMaterielTP() As MaterielTP
    Get
      Return m_CurrentMaterielTP
    End Get
    Set(ByVal value As MaterielTP)
      m_CurrentMaterielTP = value
    End Set
  End Property

  Private m_CurrentItem As Item
  Public Property CurrentItem() As Item
    Get
      Return m_CurrentItem
    End Get
    Set(ByVal value As Item)
      m_CurrentItem = value
    End Set
  End Property

  ''' <summary>
  ''' Passed to CtrlItemTarif1 and to the three currency labels during PerformLoad, so it must be
  ''' set before PerformLoad is called.
  ''' </summary>
  Private m_AppContext As ParametrageGeneral
  Public Property AppContext() As ParametrageGeneral
    Get
      Return m_AppContext
    End Get
    Set(ByVal value As ParametrageGeneral)
      m_AppContext = value
    End Set
  End Property

  Private m_EstCreationDupliquer As Boolean = False
  Public Property EstCreationDupliquer() As Boolean
    Get
      Return m_EstCreationDupliquer
    End Get
    Set(ByVal Value As Boolean)
      m_EstCreationDupliquer = Value
    End Set
  End Property

#Region "Properties"

  ''' <summary>
  ''' PerformOK
  ''' </summary>
  ''' <returns>Boolean</returns>
  ''' <remarks>Implémente la fonction PerformOK de l'interface Containable</remarks>
  Public Function PerformOK() As Boolean Implements IContainable.PerformOK
    ' The result is exactly that of checkValues. On False, the error icons set by the failing
    ' checks stay visible so the user can see what to correct.
    If checkValues() = True Then
      Return True
    Else
      Return False
    End If
  End Function

  ''' <summary>
  ''' PerformClosing
  ''' </summary>
  ''' <returns>Boolean </returns>
  ''' <remarks>Implémente la fonction PerformClosing de l'interface Containable </remarks>
  Function PerformClosing() As Boolean Implements IContainable.PerformClosing
    ' Returns True unconditionally, so this control never blocks the host from closing.
    Return True
  End Function

  ''' <summary>
  ''' Properties
  ''' </summary>
  ''' <value>ContainableProperties</value>
  ''' <remarks>Implémente la propriété Properties de l'interface Containable </remarks>
  ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
    Get
      ' A new ContainableProperties is built on every read, so the host cannot keep changes made
      ' to a previously returned instance. NoAcceptBouton is set to True here.
      Dim prop As New ContainableProperties
      prop.Title = "Gestion Matériel TP "
      prop.BackColor = Drawing.Color.Transparent
      prop.NoAcceptBouton = True
      Return prop
    End Get
  End Property

  ''' <summary>
  ''' CustomEvents
  ''' </summary>
  ''' <value> ContainableEvents</value>
  ''' <remarks>Implémente la propriété CustomEvents de l'interface Containable </remarks>
  ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
    Get
      Return myEvents
    End Get
  End Property

#End Region

#Region "Delegate et  Evènement"

  Event typeMaterielTPChanged As EventHandler

#End Region

#Region "Combos"

  'Sélection activité type 
  Private Sub CboActiviteType1_ActiviteTypeSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboActiviteType1.ActiviteTypeSelected
    ' Neither box is visible, which is the case at first load and after Autre hid the last one.
    ' The matching box is shown directly, with no tariff check, because no hidden box holds
    ' entries that need validating.
    If GroupBoxVente.Visible = False And GroupBoxLoc.Visible = False Then
      If CboActiviteType1.SelectedActiviteType.IdActiviteType = ActiviteTypeEnum.Location Then
        GroupBoxVente.Visible = False
        GroupBoxLoc.Visible = True
      ElseIf CboActiviteType1.SelectedActiviteType.IdActiviteType = ActiviteTypeEnum.Vente Then
        GroupBoxVente.Visible = True
        GroupBoxLoc.Visible = False
      Else
        GroupBoxVente.Visible = False
        GroupBoxLoc.Visible = False
      End If
    Else
      ' One box is already visible. Leaving it is allowed only if its entries validate. Otherwise
      ' the combo is set back to the previous type and the same box stays on screen.
      If CboActiviteType1.SelectedActiviteType.IdActiviteType = ActiviteTypeEnum.Location Then
        If GroupBoxLoc.Visible Then
          'On ne fait rien

        ElseIf GroupBoxVente.Visible Then
          ' Example: GroupBoxVente is visible, txtTarifAchat holds "12a" and the user picks
          ' Location. CheckTarifVente fails and marks the field, the combo is reselected to Vente,
          ' and GroupBoxLoc stays hidden.
          If CheckTarifVente() Then

            GroupBoxLoc.Visible = True
            GroupBoxVente.Visible = False
          Else
            ' If this selection raises ActiviteTypeSelected again, the Vente branch finds
            ' GroupBoxVente visible and does nothing, so the handler does not loop.
            CboActiviteType1.SelectActiviteTypeById(ActiviteTypeEnum.Vente)
          End If

        Else
          ' Aucun groupe n'est visible
        End If
      ElseIf CboActiviteType1.SelectedActiviteType.IdActiviteType = ActiviteTypeEnum.Vente Then
        If GroupBoxVente.Visible Then
          'On ne fait rien

        ElseIf GroupBoxLoc.Visible Then
          ' Same rule in the other direction: rental tariffs must pass CtrlItemTarif1's format
          ' check before the sale box replaces them.
          If CheckTarifLoc() Then

            GroupBoxLoc.Visible = False
            GroupBoxVente.Visible = True

          Else
            CboActiviteType1.SelectActiviteTypeById(ActiviteTypeEnum.Location)
          End If


        Else
          ' Aucun groupe n'est visible
        End If

      ElseIf CboActiviteType1.SelectedActiviteType.IdActiviteType = ActiviteTypeEnum.Autre Then
        ' Autre hides whichever box is visible, after validating its entries, and leaves both
        ' boxes hidden. The next selection then goes through the first branch above.
        If GroupBoxVente.Visible Then
          If CheckTarifVente() Then
            GroupBoxVente.Visible = False
          Else
            CboActiviteType1.SelectActiviteTypeById(ActiviteTypeEnum.Vente)
          End If
        ElseIf GroupBoxLoc.Visible Then
          If CheckTarifLoc() Then
            GroupBoxLoc.Visible = False
          Else
            CboActiviteType1.SelectActiviteTypeById(ActiviteTypeEnum.Location)
          End If

        Else
          ' Aucun groupe n'est visible
        End If
      End If
    End If

  End Sub

#End Region

#Region "Test validité champs"

  'Controle de la saisie utilisateur
  Private Function checkValues() As Boolean
    ' Each stage runs only if the previous one passed. For example, an empty label fails
    ' CheckObligatoireParam, so the tariff checks are skipped and no tariff error icon appears
    ' yet.
    Dim ret As Boolean = True

    ret = ret And CheckObligatoireParam() 'controle des champs obligatoires
    If ret Then ret = ret And CheckLocationParam() 'controle des tarifs 
    If ret Then ret = ret And CheckVenteParam() 'controle des tarifs 


    Return ret
  End Function

  Private Function CheckLibelle() As Boolean
    ' Only an exactly empty string fails. A label made only of spaces passes.
    If TxtLibelleItem.Text <> "" Then
      ErrorProvider1.SetError(Me.TxtLibelleItem, String.Empty)
      Return True
    Else
      ErrorProvider1.SetError(Me.TxtLibelleItem, "Le libellé est obligatoire")
      Return False
    End If
  End Function

  Private Function CheckObligatoireParam() As Boolean
    Dim ret As Boolean = True
    ' The non-short-circuit And evaluates all three checks even after a failure, so every missing
    ' mandatory field gets its error icon in one pass.
    ret = ret And CheckLibelle() And CheckGroupeItem() And CheckActiviteItem()

    Return ret
  End Function

  Private Function CheckLocationParam() As Boolean
    Dim ret As Boolean = True
    ' Only applies when the activity is Location. With Vente or Autre selected, the yes/no combo
    ' and the rental tariffs are not required.
    If CboActiviteType1.SelectedActiviteType.IdActiviteType = ActiviteTypeEnum.Location Then
      ret = ret And CheckCboYesNoLoc()
      If ret Then ret = ret And CheckTarifLoc()
    End If
    Return ret
  End Function

  Private Function CheckVenteParam() As Boolean
    Dim ret As Boolean = True

    ' Only applies when the activity is Vente. With Autre, neither tariff set is checked on OK.
    If CboActiviteType1.SelectedActiviteType.IdActiviteType = ActiviteTypeEnum.Vente Then
      ret = ret And CheckTarifVente()
    End If
    Return ret
  End Function


  Private Function CheckGroupeItem() As Boolean

    If CboItemGroupType1.SelectedItemGroupType IsNot Nothing Then
      ErrorProvider1.SetError(Me.CboItemGroupType1, String.Empty)
      Return True
    Else
      ErrorProvider1.SetError(Me.CboItemGroupType1, "La catégorie est obligatoire")
      Return False
    End If

  End Function

  Private Function CheckActiviteItem() As Boolean
    If CboActiviteType1.SelectedActiviteType IsNot Nothing Then
      ErrorProvider1.SetError(Me.CboActiviteType1, String.Empty)
      Return True
    Else
      ErrorProvider1.SetError(Me.CboActiviteType1, "L'activité est obligatoire")
      Return False
    End If

  End Function

  Private Function CheckCboYesNoLoc() As Boolean
    ' Repeats the Location test already done by CheckLocationParam and returns True in every other
    ' case, so it can also be called on its own.
    If CboActiviteType1.SelectedActiviteType IsNot Nothing Then
      If CboActiviteType1.SelectedActiviteType.IdActiviteType = ActiviteTypeEnum.Location Then
        If CboMettreEnLoc.SelectedYesNo IsNot Nothing Then
          ErrorProvider1.SetError(Me.CboMettreEnLoc, String.Empty)
          Return True
        Else
          ErrorProvider1.SetError(Me.CboMettreEnLoc, "Il est obligatoire de préciser si le matériel est à mettre en location")
          Return False
        End If
      Else
        Return True
      End If
    Else
      Return True
    End If

  End Function

  Private Function CheckTarifLoc() As Boolean

    ' Delegates entirely to CtrlItemTarif1.CheckFormatTarif. Any error display for the rental
    ' fields happens inside that control.
    If CtrlItemTarif1.CheckFormatTarif Then
      Return True
    Else
      Return False
    End If

  End Function

  Private Function CheckTarifVente() As Boolean
    ' All three sale prices are optional: an empty field is skipped and counts as valid. The And
    ' keeps checking the remaining fields after a failure, so each bad field is marked.
    Dim ret As Boolean = True
    Dim bRet As Boolean

    If txtTarifAchat.Text <> "" Then
      ' The text is rewritten before SetError. The rewrite can fire TextChanged, which clears this
      ' field's error, so setting the error afterwards keeps the new message visible. The rewrite
      ' also lets "12.5" pass the comma-only regex.
      txtTarifAchat.Text = txtTarifAchat.Text.Replace(".", ",")
      bRet = CheckRegexDecimal(txtTarifAchat.Text)
      ret = ret And bRet
      If bRet Then
        ErrorProvider1.SetError(Me.txtTarifAchat, String.Empty)
      Else
        ErrorProvider1.SetError(Me.txtTarifAchat, "Le format saisi est incorrect")
      End If
    End If

    If txtTarifVenteConseil.Text <> "" Then
      txtTarifVenteConseil.Text = txtTarifVenteConseil.Text.Replace(".", ",")
      bRet = CheckRegexDecimal(txtTarifVenteConseil.Text)
      ret = ret And bRet
      If bRet Then
        ErrorProvider1.SetError(Me.txtTarifVenteConseil, String.Empty)
      Else
        ErrorProvider1.SetError(Me.txtTarifVenteConseil, "Le format saisi est incorrect")
      End If
    End If

    If txtTarifVenteMini.Text <> "" Then
      txtTarifVenteMini.Text = txtTarifVenteMini.Text.Replace(".", ",")
      bRet = CheckRegexDecimal(txtTarifVenteMini.Text)
      ret = ret And bRet
      If bRet Then
        ErrorProvider1.SetError(Me.txtTarifVenteMini, String.Empty)
      Else
        ErrorProvider1.SetError(Me.txtTarifVenteMini, "Le format saisi est incorrect")
      End If
    End If

    Return ret
  End Function

  ''' <summary>
  ''' Accepts one or more digits, optionally followed by a comma and at least one digit. "12" and
  ''' "12,5" match. "12,", ",5", "-3" and "1 200" do not. "12.5" fails here, which is why callers
  ''' replace dots first.
  ''' </summary>
  Private Function CheckRegexDecimal(ByVal _str As String) As Boolean
    ' vérifie que la chaine est numerique décimal
    'La RegEx vérifie que la chaine commence par un entier (obligatoire) suivi de chiffres après la virgule (facultatif)


    Dim regex As System.Text.RegularExpressions.Regex = _
        New System.Text.RegularExpressions.Regex("^[0-9]\d*(\,\d+)?$")

    Return regex.IsMatch(_str)
  End Function

#End Region

#Region "Suppression du Msg erreur quand la valeur a changé"

  ''' <summary>
  ''' Each handler in this region removes a field's error icon as soon as the user edits or
  ''' reselects it. The icon returns only on the next validation.
  ''' </summary>
  Private Sub txtLibelle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtLibelleItem.TextChanged
    ErrorProvider1.SetError(Me.TxtLibelleItem, String.Empty)
  End Sub

  Private Sub CboItemGroupType1_ItemGroupTypeSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboItemGroupType1.ItemGroupTypeSelected
    ErrorProvider1.SetError(Me.CboItemGroupType1, String.Empty)
  End Sub

  Private Sub CboYesNoLoc1_CboYesSelected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMettreEnLoc.YesNoSelected
    ErrorProvider1.SetError(Me.CboMettreEnLoc, String.Empty)
  End Sub

  Private Sub txtTarifAchat_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTarifAchat.TextChanged
    ErrorProvider1.SetError(Me.txtTarifAchat, String.Empty)
  End Sub

  Private Sub txtTarifVenteConseil_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTarifVenteConseil.TextChanged
    ErrorProvider1.SetError(Me.txtTarifVenteConseil, String.Empty)
  End Sub

  Private Sub txtTarifVenteMini_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTarifVenteMini.TextChanged
    ErrorProvider1.SetError(Me.txtTarifVenteMini, String.Empty)
  End Sub

#End Region

#Region "Load"

  ''' <summary>
  ''' Must run after AppContext and CurrentMaterielTP are set. It reads
  ''' m_CurrentMaterielTP.IdItemGroup, and the tariff control receives the context before it loads.
  ''' Defaults are Location for the activity and Yes for the rental combo, and ShowMaterielTP may
  ''' later override both.
  ''' </summary>
  Public Sub PerformLoad()

    CtrlItemTarif1.AppContext = AppContext
    CtrlItemTarif1.PerformLoad()

    ' Set before ShowActiviteTypes fills the list, so the setting applies to the entries being
    ' loaded. The same order is kept for the group combo.
    CboActiviteType1.ShowElementAucun = False
    CboActiviteType1.ShowActiviteTypes()
    CboActiviteType1.SelectLocation()

    CboItemGroupType1.ShowElementAucun = False
    CboItemGroupType1.ShowItemGroupTypes()
    ' Preselects the category from the current object. The combo is disabled on Load, so this
    ' category cannot be changed from this control.
    CboItemGroupType1.SelectItemGroupTypeById(Me.m_CurrentMaterielTP.IdItemGroup)


    CboMettreEnLoc.ShowYesNo()
    CboMettreEnLoc.SelectYes()


    CtrlLabelUniteMonnaie1.AppContext = m_AppContext
    CtrlLabelUniteMonnaie2.AppContext = m_AppContext
    CtrlLabelUniteMonnaie3.AppContext = m_AppContext

  End Sub


  'Initialisation du UserControl : Chargement des collections dans les combo et collections
  Private Sub CtrlControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    ' The ID field is only filled by ShowMaterielTP and read back by updateMaterielTP, never typed
    ' by the user.
    DesactiveChampsId()
    DesactiveCboItemGroup()
    TxtLibelleItem.Select()

    Me.Width = 700
    Me.Height = 500

    ' Both boxes get the same position, 320,70, so they overlap. The handler above keeps at most
    ' one of them visible.
    GroupBoxLoc.Left = 320
    GroupBoxVente.Left = 320
    GroupBoxLoc.Top = 70

    GroupBoxVente.Top = 70
  End Sub

#End Region

#Region "Affectation vers les champs"

  Public Sub ShowMaterielTP()

    ' A missing object is reported immediately, rather than failing partway through filling the
    ' fields.
    If m_CurrentMaterielTP Is Nothing Then
      Throw New NullReferenceException("Aucun matériel assigné au control")
    End If

    ' Numeric and other property values are assigned to Text through VB's implicit conversion,
    ' which formats them with the current culture.
    TxtIdItem.Text = m_CurrentMaterielTP.IdItem
    TxtLibelleItem.Text = m_CurrentMaterielTP.Libelle

    CboActiviteType1.SelectActiviteTypeById(m_CurrentMaterielTP.IdActiviteType)
    CboItemGroupType1.SelectItemGroupTypeById(m_CurrentMaterielTP.IdItemGroup)

    TxtRef.Text = m_CurrentMaterielTP.Reference

    'affichage des data matériel
    TxtLarg.Text = m_CurrentMaterielTP.Largeur
    TxtLong.Text = m_CurrentMaterielTP.Longueur
    TxtHaut.Text = m_CurrentMaterielTP.Hauteur
    TxtPoids.Text = m_CurrentMaterielTP.Poids
    TxtProFouille.Text = m_CurrentMaterielTP.Prof_Fouille
    TxtCapLevage1.Text = m_CurrentMaterielTP.CapaciteLevage1
    TxtCapLevage2.Text = m_CurrentMaterielTP.CapaciteLevage2
    TxtReservoir.Text = m_CurrentMaterielTP.CapaciteReservoir
    TxtHautDeverse.Text = m_CurrentMaterielTP.HauteurDeversement

    TxtLongTrans.Text = m_CurrentMaterielTP.LongeurTransport
    TxtLargTransp.Text = m_CurrentMaterielTP.LargeurTransport
    TxtHautTrans.Text = m_CurrentMaterielTP.HauteurTransport

    txtAutonomie.Text = m_CurrentMaterielTP.Autonomie
    TxtConso.Text = m_CurrentMaterielTP.Consommation
    TxtRemarqueLoc.Text = m_CurrentMaterielTP.RemarqueLoc

    ' EtatLocation is converted to a number for the yes/no combo: True gives 1 and False gives 0,
    ' and that number is used as the item id to select.
    CboMettreEnLoc.SelectYesNoById(Convert.ToInt16(m_CurrentMaterielTP.EtatLocation))

    'Tarifs de base vers les controles de contrôle
    'TarifsBase
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiH_A > 0 Then CtrlItemTarif1.txtTarifDemiH_A.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiH_A
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_1H_A > 0 Then CtrlItemTarif1.txtTarifH_A.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_1H_A
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiJ_A > 0 Then CtrlItemTarif1.txtTarifDemiJ_A.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiJ_A
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_1J_A > 0 Then CtrlItemTarif1.TxtTarifJ_A.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_1J_A
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_3J_A > 0 Then CtrlItemTarif1.txtTarif3J_A.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_3J_A
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_5J_A > 0 Then CtrlItemTarif1.TxtTarif5J_A.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_5J_A
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_Semaine_A > 0 Then CtrlItemTarif1.txtTarifSemaine_A.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_Semaine_A
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_Mois_A > 0 Then CtrlItemTarif1.txtTarifMois_A.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_Mois_A
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_Trimestre_A > 0 Then CtrlItemTarif1.txtTarifTrimestre_A.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_Trimestre_A
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_Annee_A > 0 Then CtrlItemTarif1.txtTarifAnnee_A.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_Annee_A

    'VPro
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiH_B > 0 Then CtrlItemTarif1.txtTarifDemiH_B.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiH_B
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_1H_B > 0 Then CtrlItemTarif1.txtTarifH_B.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_1H_B
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiJ_B > 0 Then CtrlItemTarif1.txtTarifDemiJ_B.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiJ_B
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_1J_B > 0 Then CtrlItemTarif1.TxtTarifJ_B.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_1J_B
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_3J_B > 0 Then CtrlItemTarif1.txtTarif3J_B.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_3J_B
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_5J_B > 0 Then CtrlItemTarif1.TxtTarif5J_B.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_5J_B
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_Semaine_B > 0 Then CtrlItemTarif1.txtTarifSemaine_B.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_Semaine_B
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_Mois_B > 0 Then CtrlItemTarif1.txtTarifMois_B.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_Mois_B
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_Trimestre_B > 0 Then CtrlItemTarif1.txtTarifTrimestre_B.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_Trimestre_B
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_Annee_B > 0 Then CtrlItemTarif1.txtTarifAnnee_B.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_Annee_B

    'vendeur
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiH_C > 0 Then CtrlItemTarif1.txtTarifDemiH_C.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiH_C
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_1H_C > 0 Then CtrlItemTarif1.txtTarifH_C.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_1H_C
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiJ_C > 0 Then CtrlItemTarif1.txtTarifDemiJ_C.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiJ_C
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_1J_C > 0 Then CtrlItemTarif1.TxtTarifJ_C.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_1J_C
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_3J_C > 0 Then CtrlItemTarif1.txtTarif3J_C.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_3J_C
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_5J_C > 0 Then CtrlItemTarif1.TxtTarif5J_C.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_5J_C
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_Semaine_C > 0 Then CtrlItemTarif1.txtTarifSemaine_C.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_Semaine_C
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_Mois_C > 0 Then CtrlItemTarif1.txtTarifMois_C.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_Mois_C
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_Trimestre_C > 0 Then CtrlItemTarif1.txtTarifTrimestre_C.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_Trimestre_C
    If m_CurrentMaterielTP.TarifBaseItem.Tarif_Annee_C > 0 Then CtrlItemTarif1.txtTarifAnnee_C.Text = m_CurrentMaterielTP.TarifBaseItem.Tarif_Annee_C


    'Vente
    TxtRemarqueVente.Text = m_CurrentMaterielTP.RemarqueVente
    ' These assignments can put a dot or a comma in the field depending on culture.
    ' CheckTarifVente and updateMaterielTP both replace dots before parsing.
    If m_CurrentMaterielTP.TarifAchat > 0 Then txtTarifAchat.Text = m_CurrentMaterielTP.TarifAchat
    If m_CurrentMaterielTP.TarifVenteConseille > 0 Then txtTarifVenteConseil.Text = m_CurrentMaterielTP.TarifVenteConseille
    If m_CurrentMaterielTP.TarifVenteMini > 0 Then txtTarifVenteMini.Text = m_CurrentMaterielTP.TarifVenteMini

  End Sub

#End Region

#Region "Mise à jour MaterielTP depuis saisie utilisateur"

  Public Sub updateMaterielTP()

    ' Without a prior assignment, a new MaterielTP is created, so this method can also serve a
    ' creation form.
    If m_CurrentMaterielTP Is Nothing Then
      m_CurrentMaterielTP = New MaterielTP
    End If

    ' An empty ID field yields 0. Otherwise the text is converted implicitly, so non-numeric text
    ' would throw. The field is disabled on Load and filled only by ShowMaterielTP.
    If TxtIdItem.Text <> "" Then
      m_CurrentMaterielTP.IdItem = TxtIdItem.Text
    Else
      m_CurrentMaterielTP.IdItem = 0
    End If

    ' With nothing selected, the object keeps its previous activity type and category instead of
    ' being reset.
    If Not CboActiviteType1.SelectedActiviteType Is Nothing Then
      m_CurrentMaterielTP.IdActiviteType = CboActiviteType1.SelectedActiviteType.IdActiviteType
    End If

    If Not CboItemGroupType1.SelectedItemGroupType Is Nothing Then
      m_CurrentMaterielTP.IdItemGroup = CboItemGroupType1.SelectedItemGroupType.IdItemGroupType

    End If

    m_CurrentMaterielTP.Libelle = TxtLibelleItem.Text
    m_CurrentMaterielTP.Reference = TxtRef.Text
    ' The dimension and capacity texts are assigned as typed, with no format check in this
    ' control. Any conversion happens in MaterielTP's property types.
    m_CurrentMaterielTP.Autonomie = txtAutonomie.Text
    m_CurrentMaterielTP.CapaciteLevage1 = TxtCapLevage1.Text
    m_CurrentMaterielTP.CapaciteLevage2 = TxtCapLevage2.Text
    m_CurrentMaterielTP.CapaciteReservoir = TxtReservoir.Text
    m_CurrentMaterielTP.Consommation = TxtConso.Text
    m_CurrentMaterielTP.Hauteur = TxtHaut.Text
    m_CurrentMaterielTP.HauteurDeversement = TxtHautDeverse.Text
    m_CurrentMaterielTP.HauteurTransport = TxtHautTrans.Text
    m_CurrentMaterielTP.Largeur = TxtLarg.Text
    m_CurrentMaterielTP.LargeurTransport = TxtLargTransp.Text
    m_CurrentMaterielTP.LongeurTransport = TxtLongTrans.Text
    m_CurrentMaterielTP.Longueur = TxtLong.Text
    m_CurrentMaterielTP.Poids = TxtPoids.Text
    m_CurrentMaterielTP.Prof_Fouille = TxtProFouille.Text


    ' The selected yes/no id is converted implicitly to EtatLocation. With no selection, rental is
    ' recorded as False.
    If CboMettreEnLoc.SelectedYesNo IsNot Nothing Then
      m_CurrentMaterielTP.EtatLocation = CboMettreEnLoc.SelectedYesNo.id
    Else
      m_CurrentMaterielTP.EtatLocation = False

    End If

    'Tarifs de base 
    'TarifsBase
    m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiH_A = CtrlItemTarif1.GetTarifDemiH_A
    m_CurrentMaterielTP.TarifBaseItem.Tarif_1H_A = CtrlItemTarif1.GetTarifH_A
    m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiJ_A = CtrlItemTarif1.GetTarifDemiJ_A
    m_CurrentMaterielTP.TarifBaseItem.Tarif_1J_A = CtrlItemTarif1.GetTarifJ_A
    m_CurrentMaterielTP.TarifBaseItem.Tarif_3J_A = CtrlItemTarif1.GetTarif3J_A

    m_CurrentMaterielTP.TarifBaseItem.Tarif_5J_A = CtrlItemTarif1.GetTarif5J_A
    m_CurrentMaterielTP.TarifBaseItem.Tarif_Semaine_A = CtrlItemTarif1.GetTarifSemaine_A
    m_CurrentMaterielTP.TarifBaseItem.Tarif_Mois_A = CtrlItemTarif1.GetTarifMois_A
    m_CurrentMaterielTP.TarifBaseItem.Tarif_Trimestre_A = CtrlItemTarif1.GetTarifTrimestre_A
    m_CurrentMaterielTP.TarifBaseItem.Tarif_Annee_A = CtrlItemTarif1.GetTarifAnnee_A

    'VPro
    m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiH_B = CtrlItemTarif1.GetTarifDemiH_B
    m_CurrentMaterielTP.TarifBaseItem.Tarif_1H_B = CtrlItemTarif1.GetTarifH_B
    m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiJ_B = CtrlItemTarif1.GetTarifDemiJ_B
    m_CurrentMaterielTP.TarifBaseItem.Tarif_1J_B = CtrlItemTarif1.GetTarifJ_B
    m_CurrentMaterielTP.TarifBaseItem.Tarif_3J_B = CtrlItemTarif1.GetTarif3J_B
    m_CurrentMaterielTP.TarifBaseItem.Tarif_5J_B = CtrlItemTarif1.GetTarif5J_B
    m_CurrentMaterielTP.TarifBaseItem.Tarif_Semaine_B = CtrlItemTarif1.GetTarifSemaine_B
    m_CurrentMaterielTP.TarifBaseItem.Tarif_Mois_B = CtrlItemTarif1.GetTarifMois_B
    m_CurrentMaterielTP.TarifBaseItem.Tarif_Trimestre_B = CtrlItemTarif1.GetTarifTrimestre_B
    m_CurrentMaterielTP.TarifBaseItem.Tarif_Annee_B = CtrlItemTarif1.GetTarifAnnee_B

    'vendeur
    m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiH_C = CtrlItemTarif1.GetTarifDemiH_C
    m_CurrentMaterielTP.TarifBaseItem.Tarif_1H_C = CtrlItemTarif1.GetTarifH_C
    m_CurrentMaterielTP.TarifBaseItem.Tarif_DemiJ_C = CtrlItemTarif1.GetTarifDemiJ_C
    m_CurrentMaterielTP.TarifBaseItem.Tarif_1J_C = CtrlItemTarif1.GetTarifJ_C
    m_CurrentMaterielTP.TarifBaseItem.Tarif_3J_C = CtrlItemTarif1.GetTarif3J_C
    m_CurrentMaterielTP.TarifBaseItem.Tarif_5J_C = CtrlItemTarif1.GetTarif5J_C
    m_CurrentMaterielTP.TarifBaseItem.Tarif_Semaine_C = CtrlItemTarif1.GetTarifSemaine_C
    m_CurrentMaterielTP.TarifBaseItem.Tarif_Mois_C = CtrlItemTarif1.GetTarifMois_C
    m_CurrentMaterielTP.TarifBaseItem.Tarif_Trimestre_C = CtrlItemTarif1.GetTarifTrimestre_C
    m_CurrentMaterielTP.TarifBaseItem.Tarif_Annee_C = CtrlItemTarif1.GetTarifAnnee_C


    'Vente
    m_CurrentMaterielTP.RemarqueLoc = TxtRemarqueLoc.Text
    m_CurrentMaterielTP.RemarqueVente = TxtRemarqueVente.Text

    ' Dots become commas before the text is converted to the numeric property. The conversion
    ' reads the comma as the decimal separator whatever the culture. The text is expected to have
    ' passed CheckTarifVente first, since this method does not validate it.
    If txtTarifAchat.Text <> "" Then
      txtTarifAchat.Text = txtTarifAchat.Text.Replace(".", ",")
      m_CurrentMaterielTP.TarifAchat = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifAchat.Text)
    Else : m_CurrentMaterielTP.TarifAchat = 0
    End If

    If txtTarifVenteConseil.Text <> "" Then
      txtTarifVenteConseil.Text = txtTarifVenteConseil.Text.Replace(".", ",")
      m_CurrentMaterielTP.TarifVenteConseille = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifVenteConseil.Text)
    Else : m_CurrentMaterielTP.TarifVenteConseille = 0
    End If

    If txtTarifVenteMini.Text <> "" Then
      txtTarifVenteMini.Text = txtTarifVenteMini.Text.Replace(".", ",")
      m_CurrentMaterielTP.TarifVenteMini = CustomFonctionHelper.GetDecimalValue_FromString(txtTarifVenteMini.Text)
    Else : m_CurrentMaterielTP.TarifVenteMini = 0
    End If

  End Sub

#End Region

#Region "Utilitaire"

  ''' <summary>
  ''' Public, so a host can lock the ID field again. The Load handler also calls it.
  ''' </summary>
  Public Sub DesactiveChampsId()
    TxtIdItem.Enabled = False
  End Sub

  Private Sub DesactiveCboItemGroup()
    CboItemGroupType1.Enabled = False
  End Sub

#End Region


End Class
