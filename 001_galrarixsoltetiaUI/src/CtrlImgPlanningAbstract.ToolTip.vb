' Draws the custom tooltips shown when the mouse rests on a planning item, and also holds a
' location-deletion helper and tariff-formatting helpers for the planning control. The tooltip's
' Draw handler reads an item id from the tooltip text and loads the record for that item's group:
' materiel, generic, real-estate or Item2018. Where possible it attaches a downloaded image, then
' raises OnItemClick with a PersoTooltipEventArgs that wraps both the record and the original draw
' arguments. The Popup handler sizes the window beforehand from IdGroupForItemClicked, and the
' RempliTootipWith methods paint each group's layout onto CurrentDrawToolTipEventArgs. Tooltip
' text that is not numeric gets the standard background, border and text drawing instead.
Imports System.Drawing
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.UiLibForm
Imports galrarix.soltetia.Printing

Partial Public Class CtrlImgPlanningAbstract
    Inherits System.Windows.Forms.UserControl


#Region "Declararation des service"

    ''' <summary>
    ''' Asks for confirmation with No as the default button. The delete through m_helperEvt happens
    ''' only when the location is not Nothing and the user answers Yes.
    ''' </summary>
    Public Sub SupprimeLocation(tmpLocation As Location)
        If Not tmpLocation Is Nothing AndAlso MessageBox.Show(String.Format("Confirmez-vous la suppression de l'élément ({0})?", tmpLocation.Libelle), "Supprimer?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
            m_helperEvt.DeleteLocation(tmpLocation)
        End If

        ' The planning is redrawn in every case, including a refused confirmation or a Nothing
        ' location.
        DessinePlanning()

    End Sub
#End Region


#Region "Event Onclick ToolTip"

    ' ========================================================================================
    ' Appelé lorsqu'on doit re-dessiner les informations affichées dans le toop-tip d'info sur le
    ' mouvement de souris sur un item de planning
    ' ========================================================================================
    Protected Sub ToolTipInfoEvent_Draw(sender As Object, e As DrawToolTipEventArgs) Handles ToolTipInfoEvent.Draw

        ' The tooltip text carries the item id. Numeric text means a planning item, so the custom
        ' path is taken and the Return below skips the default drawing. Any other text, including
        ' Nothing, reaches the standard drawing at the end of the method.
        If e.ToolTipText IsNot Nothing AndAlso IsNumeric(e.ToolTipText) Then
            ' ON commence par récupérer l'item dont on doit afficher les infos
            Dim tmpIt As CoreStd.Item = svcItem.GetItemById(CType(e.ToolTipText, Integer))
            ' e2 pairs the group-specific record with the original draw arguments, so whoever
            ' handles OnItemClick can paint through e.CurrentDrawToolTipEventArgs.
            Dim e2 As PersoTooltipEventArgs = Nothing
            'On remonte les events selon chaque type d'Item
            Dim tmpMat As MaterielTP
            Dim imgFiltre As ImageStoredFiltre
            Dim lstImg As ImageStoredList
            Dim tmpGItem As GenericItem
            Dim tmpGitemLibelle As GenericItemLibelle
            Dim tmpBien As BienImmobilier
            Dim tmptIt2018 As Item2018

            ' Each group loads its own record type by the same IdItem. The Popup handler chooses
            ' the window size from the matching group values, so a new group needs a case in both
            ' places.
            Select Case tmpIt.IdItemGroup
                Case CoreStd.ItemGroupTypeEnum.MaterielTP
                    tmpMat = svcItemGrosMatTP.GetMaterielTPByIdItem(tmpIt.IdItem)

                    If Not tmpMat Is Nothing AndAlso tmpMat.IdItem > 0 Then
                        ' On ajoute l'image de l'Item !
                        If m_connexionHelper.CheckForInternetConnection() Then
                            imgFiltre = New ImageStoredFiltre
                            imgFiltre.IdItem = tmpMat.IdItem
                            If Not m_AppContext.CurrentUserRegister Is Nothing Then
                                imgFiltre.IdUserRegister = m_AppContext.CurrentUserRegister.IdUserRegister
                            End If
                            imgFiltre.EstImagePrincipal = True
                            ' Only the first match's thumbnail URL is downloaded. A Nothing or
                            ' empty list leaves ImageItem as it was.
                            lstImg = svcImageStored.GetImageStoredList(imgFiltre)

                            If Not lstImg Is Nothing AndAlso lstImg.Count > 0 Then
                                tmpMat.ImageItem = m_ImageStoredHelper.GetImageFromUrl(lstImg(0).ThumbnailUrl)
                            End If
                        End If
                    End If

                    ' tmpMat is passed as is, so a subscriber can receive Nothing or a record
                    ' whose IdItem is not positive.
                    e2 = New PersoTooltipEventArgs(tmpMat, e)
                Case CoreStd.ItemGroupTypeEnum.Generic
                    tmpGItem = svcGenericItem.GetGenericItemByIdItem(tmpIt.IdItem)
                    tmpGitemLibelle = m_AppContext.GenericItemLibelleParam
                    ' Field labels from the application context replace the item's own labels only
                    ' when the parameter has a positive idKey. These labels decide which Champ
                    ' rows RempliTootipWithGenericItem prints, because an empty label hides its
                    ' row.
                    If Not tmpGitemLibelle Is Nothing AndAlso tmpGitemLibelle.idKey > 0 Then
                        tmpGItem.Champ1Libelle = tmpGitemLibelle.Champ1Libelle
                        tmpGItem.Champ2Libelle = tmpGitemLibelle.Champ2Libelle
                        tmpGItem.Champ3Libelle = tmpGitemLibelle.Champ3Libelle
                        tmpGItem.Champ4Libelle = tmpGitemLibelle.Champ4Libelle
                        tmpGItem.Champ5Libelle = tmpGitemLibelle.Champ5Libelle
                        tmpGItem.Champ6Libelle = tmpGitemLibelle.Champ6Libelle
                        tmpGItem.Champ7Libelle = tmpGitemLibelle.Champ7Libelle
                        tmpGItem.Champ8Libelle = tmpGitemLibelle.Champ8Libelle

                    End If

                    e2 = New PersoTooltipEventArgs(tmpGItem, e)
                Case CoreStd.ItemGroupTypeEnum.BienImmobilier
                    ' No image is loaded for real-estate records here. The record goes out exactly
                    ' as the service returned it.
                    tmpBien = svcBienImmobilier.GetBienImmobilierByIdItem(tmpIt.IdItem)

                    e2 = New PersoTooltipEventArgs(tmpBien, e)

                Case CoreStd.ItemGroupTypeEnum.Item2018
                    tmptIt2018 = svcItem2018.GetItem2018ByIdItem(tmpIt.IdItem)
                    If Not tmptIt2018 Is Nothing AndAlso tmptIt2018.IdItem > 0 Then
                        ' Unlike MaterielTP, the image URL comes straight from PathImageItem, with
                        ' no image-store query. An empty or Nothing path, or no connection, leaves
                        ' ImageItem untouched.
                        If m_connexionHelper.CheckForInternetConnection() AndAlso tmptIt2018.PathImageItem IsNot Nothing AndAlso tmptIt2018.PathImageItem <> "" Then
                            tmptIt2018.ImageItem = m_ImageStoredHelper.GetImageFromUrl(tmptIt2018.PathImageItem)
                        End If
                    End If
                    e2 = New PersoTooltipEventArgs(tmptIt2018, e)

                Case Else

                    ' Unknown groups still raise the event, with Nothing as the record, so
                    ' subscribers must handle a missing record.
                    e2 = New PersoTooltipEventArgs(Nothing, e)

            End Select

            ' On renvoie l'evenement
            RaiseEvent OnItemClick(Me, e2)
            ' Returning here means this handler paints nothing itself for planning items. Whatever
            ' appears in the window comes from the OnItemClick subscribers.
            Return
        End If

        ' Pour les autre type d'info non lié à un Item de Planning
        e.DrawBackground()
        ' Border and text are drawn after the background fill so both stay visible over it.
        e.DrawBorder()
        e.DrawText()
    End Sub

    ' ========================================================================================
    ' Appelé juste avant l'affichage de la popup des info
    ' ========================================================================================
    Protected Sub ToolTipInfoEvent_Popup(sender As Object, e As PopupEventArgs) Handles ToolTipInfoEvent.Popup
        ' Runs before the Draw event and fixes the window size. The fixed sizes must leave room
        ' for the RempliTootipWith layouts: 950x550 for materiel, real-estate and Item2018, and
        ' 600x400 for generic items.
        Dim W As Integer
        Dim H As Integer

        'Selon la category de l'item affecté à la reservation, on affichera une penthe + large & haute pour le tooltip
        Select Case IdGroupForItemClicked

            Case CoreStd.ItemGroupTypeEnum.MaterielTP
                W = 950
                H = 550
            Case CoreStd.ItemGroupTypeEnum.Generic
                W = 600
                H = 400
            Case CoreStd.ItemGroupTypeEnum.BienImmobilier
                W = 950
                H = 550
            Case CoreStd.ItemGroupTypeEnum.Item2018
                W = 950
                H = 550
            ' Other tooltips keep their measured size plus a 50-pixel margin in each direction,
            ' with a 30-pixel floor on height. For example, a measured 200x18 becomes 250x68.
            Case Else
                W = e.ToolTipSize.Width + 50
                H = e.ToolTipSize.Height + 50
                If (H < 30) Then
                    H = 30
                End If

        End Select

        e.ToolTipSize = New Size(W, H)

    End Sub

#Region "Detail Materiel TP"

    ''' <summary>
    ''' Paints an Item2018 tooltip: a WhiteSmoke background, the system border, a green-yellow
    ''' frame, and the label in orange at (45, 20). The sections follow in this order: description,
    ''' image, base tariffs, remark.
    ''' </summary>
    Protected Sub RempliTootipWithItem2018(_tmpIt2018 As Item2018, e As PersoTooltipEventArgs)

        Dim fntLib As New Font("Verdana", 10, System.Drawing.FontStyle.Bold)
        Dim fntText As New Font("Verdana", 8, System.Drawing.FontStyle.Regular)
        Dim fntTextButton As New Font("Verdana", 8, System.Drawing.FontStyle.Bold)

        Dim mainArea As New Rectangle(0, 0, e.CurrentDrawToolTipEventArgs.Bounds.Width, e.CurrentDrawToolTipEventArgs.Bounds.Height)

        Dim p As New Pen(Color.GreenYellow, 4)
        ' posHauteur is both the 20-pixel row step and the title's Y. posNbLignes is the row count
        ' handed to each section helper as its starting point.
        Dim posHauteur As Integer = 20
        Dim posNbLignes As Integer = 1

        e.CurrentDrawToolTipEventArgs.Graphics.FillRectangle(Brushes.WhiteSmoke, e.CurrentDrawToolTipEventArgs.Bounds)
        e.CurrentDrawToolTipEventArgs.DrawBorder()

        ' The 4-pixel frame is drawn after DrawBorder, so it sits on top of the system border
        ' along the edges.
        e.CurrentDrawToolTipEventArgs.Graphics.DrawRectangle(p, e.CurrentDrawToolTipEventArgs.Bounds)

        ' On dessine ici , le Libelle de l'item
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString(_tmpIt2018.Libelle, fntLib, Brushes.Orange, New System.Drawing.Point(45, posHauteur))

        ' On dessine les info descriptive de l'Item
        DessineInfosDescriptifItem2018(e, _tmpIt2018, fntText, posHauteur, posNbLignes)

        ' on dessine l'image si elle existe
        DessineimageItem2018(e, _tmpIt2018, fntText, posHauteur, posNbLignes)

        ' On imprime les tarif
        DessineInfosTarifBaseItem2018(e, _tmpIt2018, fntText, posHauteur, posNbLignes)

        ' On dessine la remarque de l'Item
        DessineInfosRemarqueItem2018(e, _tmpIt2018, fntText, posHauteur, posNbLignes)
        ' Fonts and pen are created on every call and released here once every section has been
        ' drawn, so the helpers must not keep references to them.
        fntLib.Dispose()
        fntText.Dispose()
        fntTextButton.Dispose()
        p.Dispose()

    End Sub

    ''' <summary>
    ''' Same background, frame and title as the Item2018 layout. Here the image section is drawn
    ''' last, after description, tariffs and remark, each helper again starting from row height 20
    ''' and line count 1.
    ''' </summary>
    Protected Sub RempliTootipWithMaterielTP(_tmpMat As MaterielTP, e As PersoTooltipEventArgs)

        Dim fntLib As New Font("Verdana", 10, System.Drawing.FontStyle.Bold)
        Dim fntText As New Font("Verdana", 8, System.Drawing.FontStyle.Regular)
        Dim fntTextButton As New Font("Verdana", 8, System.Drawing.FontStyle.Bold)

        Dim mainArea As New Rectangle(0, 0, e.CurrentDrawToolTipEventArgs.Bounds.Width, e.CurrentDrawToolTipEventArgs.Bounds.Height)

        Dim p As New Pen(Color.GreenYellow, 4)
        Dim posHauteur As Integer = 20
        Dim posNbLignes As Integer = 1

        e.CurrentDrawToolTipEventArgs.Graphics.FillRectangle(Brushes.WhiteSmoke, e.CurrentDrawToolTipEventArgs.Bounds)
        e.CurrentDrawToolTipEventArgs.DrawBorder()

        e.CurrentDrawToolTipEventArgs.Graphics.DrawRectangle(p, e.CurrentDrawToolTipEventArgs.Bounds)

        ' On dessine ici , le Libelle de l'item
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString(_tmpMat.Libelle, fntLib, Brushes.Orange, New System.Drawing.Point(45, posHauteur))

        ' On dessine les info descriptive de l'Item
        DessineInfosDescriptifMatTP(e, _tmpMat, fntText, posHauteur, posNbLignes)

        ' On imprime les tarif
        DessineInfosTarifBaseMatTP(e, _tmpMat, fntText, posHauteur, posNbLignes)


        ' On dessine la remarque de l'Item
        DessineInfosRemarqueMatTP(e, _tmpMat, fntText, posHauteur, posNbLignes)

        ' on dessine l'image si elle existe
        DessineimageItemMatTP(e, _tmpMat, fntText, posHauteur, posNbLignes)
        fntLib.Dispose()
        fntText.Dispose()
        fntTextButton.Dispose()
        p.Dispose()

    End Sub

#End Region

#Region "Detail GenericItem"

    ''' <summary>
    ''' Lays out a generic item inline rather than through section helpers. Every row sits at Y = 20
    ''' * line + 10 at x = 40, and the line counter is the only running position.
    ''' </summary>
    Protected Sub RempliTootipWithGenericItem(_tmpGenericItem As GenericItem, e As PersoTooltipEventArgs)

        Dim fntLib As New Font("Verdana", 10, System.Drawing.FontStyle.Bold)
        Dim fntText As New Font("Verdana", 8, System.Drawing.FontStyle.Regular)
        Dim fntTextButton As New Font("Verdana", 8, System.Drawing.FontStyle.Bold)
        Dim Y As Integer

        Dim mainArea As New Rectangle(0, 0, e.CurrentDrawToolTipEventArgs.Bounds.Width, e.CurrentDrawToolTipEventArgs.Bounds.Height)

        Dim p As New Pen(Color.GreenYellow, 4)
        Dim posHauteur As Integer = 20
        Dim posHauteurMiddle As Integer = 40
        Dim PosMiddleDroite As Integer = 350
        Dim posNbLignes As Integer = 2

        e.CurrentDrawToolTipEventArgs.Graphics.FillRectangle(Brushes.WhiteSmoke, mainArea)
        e.CurrentDrawToolTipEventArgs.DrawBorder()

        e.CurrentDrawToolTipEventArgs.Graphics.DrawRectangle(p, e.CurrentDrawToolTipEventArgs.Bounds)

        ' On dessine ici , le Libelle de l'item
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString(_tmpGenericItem.Libelle, fntLib, Brushes.Orange, New System.Drawing.Point(45, posHauteur))

        Y = posHauteur * 2 + 10
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("---- Descriptif -------------------------------------------", fntText, Brushes.DodgerBlue, New System.Drawing.Point(40, Y))

        If _tmpGenericItem.Champ1Libelle <> String.Empty Then
            posNbLignes += 1
            Y = posHauteur * posNbLignes + 10
            e.CurrentDrawToolTipEventArgs.Graphics.DrawString(_tmpGenericItem.Champ1Libelle & " : " & _tmpGenericItem.Champ1Value, fntText, Brushes.DarkBlue, New System.Drawing.Point(40, Y))
        End If
        If _tmpGenericItem.Champ2Libelle <> String.Empty Then
            posNbLignes += 1
            Y = posHauteur * posNbLignes + 10
            e.CurrentDrawToolTipEventArgs.Graphics.DrawString(_tmpGenericItem.Champ2Libelle & " : " & _tmpGenericItem.Champ2Value, fntText, Brushes.DarkBlue, New System.Drawing.Point(40, Y))
        End If
        If _tmpGenericItem.Champ3Libelle <> String.Empty Then
            posNbLignes += 1
            Y = posHauteur * posNbLignes + 10
            e.CurrentDrawToolTipEventArgs.Graphics.DrawString(_tmpGenericItem.Champ3Libelle & " : " & _tmpGenericItem.Champ3Value, fntText, Brushes.DarkBlue, New System.Drawing.Point(40, Y))
        End If
        If _tmpGenericItem.Champ4Libelle <> String.Empty Then
            posNbLignes += 1
            Y = posHauteur * posNbLignes + 10
            e.CurrentDrawToolTipEventArgs.Graphics.DrawString(_tmpGenericItem.Champ4Libelle & " : " & _tmpGenericItem.Champ4Value, fntText, Brushes.DarkBlue, New System.Drawing.Point(40, Y))
        End If
        If _tmpGenericItem.Champ5Libelle <> String.Empty Then
            posNbLignes += 1
            Y = posHauteur * posNbLignes + 10
            e.CurrentDrawToolTipEventArgs.Graphics.DrawString(_tmpGenericItem.Champ5Libelle & " : " & _tmpGenericItem.Champ5Value, fntText, Brushes.DarkBlue, New System.Drawing.Point(40, Y))
        End If
        If _tmpGenericItem.Champ6Libelle <> String.Empty Then
            posNbLignes += 1
            Y = posHauteur * posNbLignes + 10
            e.CurrentDrawToolTipEventArgs.Graphics.DrawString(_tmpGenericItem.Champ6Libelle & " : " & _tmpGenericItem.Champ6Value, fntText, Brushes.DarkBlue, New System.Drawing.Point(40, Y))
        End If
        If _tmpGenericItem.Champ7Libelle <> String.Empty Then
            posNbLignes += 1
            Y = posHauteur * posNbLignes + 10
            e.CurrentDrawToolTipEventArgs.Graphics.DrawString(_tmpGenericItem.Champ7Libelle & " : " & _tmpGenericItem.Champ7Value, fntText, Brushes.DarkBlue, New System.Drawing.Point(40, Y))
        End If
        If _tmpGenericItem.Champ8Libelle <> String.Empty Then
            posNbLignes += 1
            Y = posHauteur * posNbLignes + 10
            e.CurrentDrawToolTipEventArgs.Graphics.DrawString(_tmpGenericItem.Champ8Libelle & " : " & _tmpGenericItem.Champ8Value, fntText, Brushes.DarkBlue, New System.Drawing.Point(40, Y))
        End If
        ' The reference row is always printed, directly after the last labelled field.
        If True Then
            posNbLignes += 1
            Y = posHauteur * posNbLignes + 10
            e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Référence : " & _tmpGenericItem.Reference, fntText, Brushes.DarkBlue, New System.Drawing.Point(40, Y))
        End If


        ' On imprime les tarif
        posNbLignes += 1
        ' The tariffs appear under a header line, then in five rows of two columns. The left
        ' column uses posHauteurMiddle (40) as its x and the right one uses PosMiddleDroite (350),
        ' which fits inside the 600-pixel width set for generic items.
        Y = posHauteur * posNbLignes + 10
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("---- Tarification --------------------------------------------", fntText, Brushes.DodgerBlue, New System.Drawing.Point(40, Y))

        posNbLignes += 1
        Y = posHauteur * posNbLignes + 10
        ' Each tariff string is the A value followed by B and C only when positive, as built by
        ' the GetTarif functions.
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("1/2 Heure : " & GetTarifDH(_tmpGenericItem) & "", fntText, Brushes.DarkBlue, New System.Drawing.Point(posHauteurMiddle, Y))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Heure : " & GetTarifH(_tmpGenericItem) & "", fntText, Brushes.DarkBlue, New System.Drawing.Point(PosMiddleDroite, Y))

        posNbLignes += 1
        Y = posHauteur * posNbLignes + 10
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("1/2 Journée : " & GetTarifDJ(_tmpGenericItem) & "", fntText, Brushes.DarkBlue, New System.Drawing.Point(posHauteurMiddle, Y))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("1 Jour : " & GetTarifJ(_tmpGenericItem) & "", fntText, Brushes.DarkBlue, New System.Drawing.Point(PosMiddleDroite, Y))

        posNbLignes += 1
        Y = posHauteur * posNbLignes + 10
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("3 Jours : " & GetTarif3J(_tmpGenericItem) & "", fntText, Brushes.DarkBlue, New System.Drawing.Point(posHauteurMiddle, Y))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("5 Jours : " & GetTarif5J(_tmpGenericItem) & "", fntText, Brushes.DarkBlue, New System.Drawing.Point(PosMiddleDroite, Y))

        posNbLignes += 1
        Y = posHauteur * posNbLignes + 10
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Semaine : " & GetTarifSemaine(_tmpGenericItem) & "", fntText, Brushes.DarkBlue, New System.Drawing.Point(posHauteurMiddle, Y))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Mois : " & GetTarifMois(_tmpGenericItem) & "", fntText, Brushes.DarkBlue, New System.Drawing.Point(PosMiddleDroite, Y))

        posNbLignes += 1
        Y = posHauteur * posNbLignes + 10
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Trimestre : " & GetTarifTrimestre(_tmpGenericItem) & "", fntText, Brushes.DarkBlue, New System.Drawing.Point(posHauteurMiddle, Y))
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Année : " & GetTarifAnnee(_tmpGenericItem) & "", fntText, Brushes.DarkBlue, New System.Drawing.Point(PosMiddleDroite, Y))

        ' The line counter advances even when there is no remark. The remark rows use a +20 offset
        ' instead of +10 to leave a gap under the tariffs. With all eight fields labelled, the
        ' remark header sits at Y = 380 and its text at Y = 400, the same as the 400-pixel height
        ' set in ToolTipInfoEvent_Popup.
        posNbLignes += 1
        If _tmpGenericItem.Remarque <> "" Then
            Y = posHauteur * posNbLignes + 20
            e.CurrentDrawToolTipEventArgs.Graphics.DrawString("---- Remarque --------------------------------------------", fntText, Brushes.DodgerBlue, New System.Drawing.Point(40, Y))
            posNbLignes += 1
            Y = posHauteur * posNbLignes + 20
            e.CurrentDrawToolTipEventArgs.Graphics.DrawString(_tmpGenericItem.Remarque, fntText, Brushes.DarkBlue, New System.Drawing.Point(40, Y))

        End If
        fntLib.Dispose()
        fntText.Dispose()
        fntTextButton.Dispose()
        p.Dispose()


    End Sub

#End Region

    ''' <summary>
    ''' Paints a real-estate tooltip with the same background, frame and orange title as the other
    ''' layouts. The property type from GetTypeBien goes on the title row at x = 250, two pixels
    ''' lower. The sections follow in this order: description, address, tariffs, proximity, remark,
    ''' and finally the image.
    ''' </summary>
    Protected Sub RempliTootipWithBienImmobilier(_tmpImmo As BienImmobilier, e As PersoTooltipEventArgs)

        Dim fntLib As New Font("Verdana", 10, System.Drawing.FontStyle.Bold)
        Dim fntText As New Font("Verdana", 8, System.Drawing.FontStyle.Regular)
        Dim fntTextButton As New Font("Verdana", 8, System.Drawing.FontStyle.Bold)

        Dim mainArea As New Rectangle(0, 0, e.CurrentDrawToolTipEventArgs.Bounds.Width, e.CurrentDrawToolTipEventArgs.Bounds.Height)

        Dim p As New Pen(Color.GreenYellow, 4)
        Dim posHauteur As Integer = 20
        Dim posNbLignes As Integer = 1

        e.CurrentDrawToolTipEventArgs.Graphics.FillRectangle(Brushes.WhiteSmoke, e.CurrentDrawToolTipEventArgs.Bounds)
        e.CurrentDrawToolTipEventArgs.DrawBorder()

        e.CurrentDrawToolTipEventArgs.Graphics.DrawRectangle(p, e.CurrentDrawToolTipEventArgs.Bounds)

        ' Libelle item 
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString(_tmpImmo.Libelle, fntLib, Brushes.Orange, New System.Drawing.Point(45, posHauteur))

        ' On met le type de bien
        e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Type de bien : " & GetTypeBien(_tmpImmo.IdTypeBienImmo), fntText, Brushes.DarkBlue, New Point(250, posHauteur + 2))

        ' Les different info descriptives
        DessineInfosDescriptifBienImmo(e, _tmpImmo, fntText, posHauteur, posNbLignes)

        ' L'addresse du bien immobilier
        DessineInfosAdresseBienBienImmo(e, _tmpImmo, fntText, posHauteur, posNbLignes)

        ' Le tarif du bien immobilier
        DessineInfosTarifBaseBienImmo(e, _tmpImmo, fntText, posHauteur, posNbLignes)

        ' la proximité
        DessineInfosProximiteBienImmo(e, _tmpImmo, fntText, posHauteur, posNbLignes)

        ' La remarque
        DessineInfosRemarqueBienImmo(e, _tmpImmo, fntText, posHauteur, posNbLignes)

        ' on dessine l'image s'il y en a une...
        DessineimageItemBienImmo(e, _tmpImmo, fntText, posHauteur, posNbLignes)
        fntLib.Dispose()
        fntText.Dispose()
        fntTextButton.Dispose()
        p.Dispose()

    End Sub

#End Region

#Region "Fonction de récupération des tarifs sous forme de string"

    ''' <summary>
    ''' Formats the half-hour tariffs. A always appears, even at zero, and B then C are appended
    ''' after a slash only when positive. For example, A = 10, B = 0 and C = 8 gives "10/8", and all
    ''' three at zero gives "0".
    ''' </summary>
    Private Function GetTarifDH(ByVal _tmpIt As CoreStd.MaterielTP) As String
        Dim tmpStr As String = _tmpIt.TarifBaseItem.Tarif_DemiH_A.ToString

        If _tmpIt.TarifBaseItem.Tarif_DemiH_B > 0 Then
            tmpStr = tmpStr & "/" & _tmpIt.TarifBaseItem.Tarif_DemiH_B.ToString
        End If

        If _tmpIt.TarifBaseItem.Tarif_DemiH_C > 0 Then
            tmpStr = tmpStr & "/" & _tmpIt.TarifBaseItem.Tarif_DemiH_C.ToString
        End If

        Return tmpStr
    End Function

    ''' <summary>
    ''' Same A/B/C rule as GetTarifDH, applied to the one-hour fields.
    ''' </summary>
    Private Function GetTarifH(ByVal _tmpIt As CoreStd.MaterielTP) As String
        Dim tmpStr As String = _tmpIt.TarifBaseItem.Tarif_1H_A.ToString

        If _tmpIt.TarifBaseItem.Tarif_1H_B > 0 Then
            tmpStr = tmpStr & "/" & _tmpIt.TarifBaseItem.Tarif_1H_B.ToString
        End If

        If _tmpIt.TarifBaseItem.Tarif_1H_C > 0 Then
            tmpStr = tmpStr & "/" & _tmpIt.TarifBaseItem.Tarif_1H_C.ToString
        End If

        Return tmpStr
    End Function

    ''' <summary>
    ''' Same rule for the half-day fields. RempliTootipWithGenericItem shows this value beside the
    ''' one-day tariff on the same row.
    ''' </summary>
    Private Function GetTarifDJ(ByVal _tmpIt As CoreStd.MaterielTP) As String
        Dim tmpStr As String = _tmpIt.TarifBaseItem.Tarif_DemiJ_A.ToString

        If _tmpIt.TarifBaseItem.Tarif_DemiJ_B > 0 Then
            tmpStr = tmpStr & "/" & _tmpIt.TarifBaseItem.Tarif_DemiJ_B.ToString
        End If

        If _tmpIt.TarifBaseItem.Tarif_DemiJ_C > 0 Then
            tmpStr = tmpStr & "/" & _tmpIt.TarifBaseItem.Tarif_DemiJ_C.ToString
        End If

        Return tmpStr
    End Function

    Private Function GetTarifJ(ByVal _tmpIt As CoreStd.MaterielTP) As String
        Dim tmpStr As String = _tmpIt.TarifBaseItem.Tarif_1J_A.ToString

        If _tmpIt.TarifBaseItem.Tarif_1J_B > 0 Then
            tmpStr = tmpStr & "/" & _tmpIt.TarifBaseItem.Tarif_1J_B.ToString
        End If

        If _tmpIt.TarifBaseItem.Tarif_1J_C > 0 Then
            tmpStr = tmpStr & "/" & _tmpIt.TarifBaseItem.Tarif_1J_C.ToString
        End If

        Return tmpStr
    End Function

    ''' <summary>
    ''' The three-day, five-day, week, month, quarter and year functions repeat the same rule on
    ''' their own Tarif_ fields. A change to the separator or to the positive test must be made in
    ''' each of them to keep the displayed strings consistent.
    ''' </summary>
    Private Function GetTarif3J(ByVal _tmpIt As CoreStd.MaterielTP) As String
        Dim tmpStr As String = _tmpIt.TarifBaseItem.Tarif_3J_A.ToString

        If _tmpIt.TarifBaseItem.Tarif_3J_B > 0 Then
            tmpStr = tmpStr & "/" & _tmpIt.TarifBaseItem.Tarif_3J_B.ToString
        End If

        If _tmpIt.TarifBaseItem.Tarif_3J_C > 0 Then
            tmpStr = tmpStr & "/" & _tmpIt.TarifBaseItem.Tarif_3J_C.ToString
        End If

        Return tmpStr
    End Function

    Private Function GetTarif5J(ByVal _tmpIt As CoreStd.MaterielTP) As String
        Dim tmpStr As String = _tmpIt.TarifBaseItem.Tarif_5J_A.ToString

        If _tmpIt.TarifBaseItem.Tarif_5J_B > 0 Then
            tmpStr = tmpStr & "/" & _tmpIt.TarifBaseItem.Tarif_5J_B.ToString
        End If

        If _tmpIt.TarifBaseItem.Tarif_5J_C > 0 Then
            tmpStr = tmpStr & "/" & _tmpIt.TarifBaseItem.Tarif_5J_C.ToString
        End If

        Return tmpStr
    End Function

    Private Function GetTarifSemaine(ByVal _tmpIt As CoreStd.MaterielTP) As String
        Dim tmpStr As String = _tmpIt.TarifBaseItem.Tarif_Semaine_A.ToString

        If _tmpIt.TarifBaseItem.Tarif_Semaine_B > 0 Then
            tmpStr = tmpStr & "/" & _tmpIt.TarifBaseItem.Tarif_Semaine_B.ToString
        End If

        If _tmpIt.TarifBaseItem.Tarif_Semaine_C > 0 Then
            tmpStr = tmpStr & "/" & _tmpIt.TarifBaseItem.Tarif_Semaine_C.ToString
        End If

        Return tmpStr
    End Function

    Private Function GetTarifMois(ByVal _tmpIt As CoreStd.MaterielTP) As String
        Dim tmpStr As String = _tmpIt.TarifBaseItem.Tarif_Mois_A.ToString

        If _tmpIt.TarifBaseItem.Tarif_Mois_B > 0 Then
            tmpStr = tmpStr & "/" & _tmpIt.TarifBaseItem.Tarif_Mois_B.ToString
        End If

        If _tmpIt.TarifBaseItem.Tarif_Mois_C > 0 Then
            tmpStr = tmpStr & "/" & _tmpIt.TarifBaseItem.Tarif_Mois_C.ToString
        End If

        Return tmpStr
    End Function

    Private Function GetTarifTrimestre(ByVal _tmpIt As CoreStd.MaterielTP) As String
        Dim tmpStr As String = _tmpIt.TarifBaseItem.Tarif_Trimestre_A.ToString

        If _tmpIt.TarifBaseItem.Tarif_Trimestre_B > 0 Then
            tmpStr = tmpStr & "/" & _tmpIt.TarifBaseItem.Tarif_Trimestre_B.ToString
        End If

        If _tmpIt.TarifBaseItem.Tarif_Trimestre_C > 0 Then
            tmpStr = tmpStr & "/" & _tmpIt.TarifBaseItem.Tarif_Trimestre_C.ToString
        End If

        Return tmpStr
    End Function

    Private Function GetTarifAnnee(ByVal _tmpIt As CoreStd.MaterielTP) As String
        Dim tmpStr As String = _tmpIt.TarifBaseItem.Tarif_Annee_A.ToString

        If _tmpIt.TarifBaseItem.Tarif_Annee_B > 0 Then
            tmpStr = tmpStr & "/" & _tmpIt.TarifBaseItem.Tarif_Annee_B.ToString
        End If

        If _tmpIt.TarifBaseItem.Tarif_Annee_C > 0 Then
            tmpStr = tmpStr & "/" & _tmpIt.TarifBaseItem.Tarif_Annee_C.ToString
        End If

        Return tmpStr
    End Function

#End Region

    ''' <summary>
    ''' Returns the agency label for an item only when the current-agency emplacement list holds
    ''' exactly one entry for that item.
    ''' </summary>
    Private Function GetCurrentAgenceItem(ByVal tmpIt As CoreStd.Item) As String

        Dim tmpStr As String = ""

        ' A Nothing or empty list, no match, or several matches all leave the result as an empty
        ' string, so callers cannot tell these cases apart.
        If Not Me.m_AppContext.lstAllCurrentAgenceItem Is Nothing AndAlso Me.m_AppContext.lstAllCurrentAgenceItem.Count > 0 Then
            Dim tmpLstItemEmpl As ItemEmplacementList = m_AppContext.lstAllCurrentAgenceItem.GetByIdItem(tmpIt.IdItem)
            If Not tmpLstItemEmpl Is Nothing AndAlso tmpLstItemEmpl.Count = 1 Then
                tmpStr = tmpLstItemEmpl.Item(0).LibelleAgence
            End If
        End If

        Return tmpStr
    End Function

#Region "Events"

#End Region

End Class
