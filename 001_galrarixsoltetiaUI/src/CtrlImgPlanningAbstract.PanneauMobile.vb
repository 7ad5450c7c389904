' Draws the custom tooltip for the planning control and runs the sliding side panel. When
' OnItemClick fires, it looks at the runtime type of the object under the pointer and picks a
' routine to fill the tooltip. If there is no object, it paints a placeholder message instead. In
' both cases it then draws an icon and resets IdGroupForItemClicked. The side panel shows a blank
' bitmap, closes by moving the splitter, and its detail button raises BoutonDetailEventSelected
' with the stored event id.
Imports System.ComponentModel
Imports galrarix.soltetia.Core
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.Service

Partial Public Class CtrlImgPlanningAbstract
    Inherits UserControl
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Pairs the hovered object with the tooltip's draw arguments, so a handler can paint on the
    ''' tooltip's Graphics.
    ''' </summary>
    Public Class PersoTooltipEventArgs
        Inherits System.EventArgs
        Protected MyCurrentObjet As Object = Nothing
        Protected MyDrawToolTipEventArgs As DrawToolTipEventArgs


        Public Sub New(_obj As Object, _e As DrawToolTipEventArgs)
            MyCurrentObjet = _obj
            MyDrawToolTipEventArgs = _e
        End Sub

        Public ReadOnly Property CurrentObject As Object
            Get
                Return MyCurrentObjet
            End Get
        End Property

        Public ReadOnly Property CurrentDrawToolTipEventArgs As DrawToolTipEventArgs
            Get
                Return MyDrawToolTipEventArgs
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Each text row sits at y = _hautligne * dec + decPT, with x fixed at 40. For example, with
    ''' _hautligne = 12 the header goes at 12*21+30 = 282 and the remark at 12*22+40 = 304. An empty
    ''' Remarque draws nothing.
    ''' </summary>
    Private Sub DessineInfosRemarqueItem2018(ByVal e As PersoTooltipEventArgs, _tmpIt As Item2018, _font1 As Font, _hautligne As Integer, _multiplicateurHauteur As Integer)
        Dim dec As Integer = 22
        Dim decPT As Integer = 30
        If _tmpIt.Remarque <> "" Then
            dec = 21
            e.CurrentDrawToolTipEventArgs.Graphics.DrawString("---Remarque ---------------------------------------------------------------", _font1, Brushes.DodgerBlue, New Point(40, _hautligne * dec + decPT))
            dec += 1
            decPT += 10
            e.CurrentDrawToolTipEventArgs.Graphics.DrawString(_tmpIt.Remarque, _font1, Brushes.DarkBlue, New Point(40, _hautligne * dec + decPT))
        End If
    End Sub

    Delegate Sub BarreEventSelectedEventHandler(ByVal sender As Object, ByVal e As EventInPlanningSelectedEventArgs)
    Delegate Sub DeclencheEnvoiBarreSelecteddelegate()
    Delegate Sub BoutonDetailEventSelectedEventHandler(ByVal sender As Object, ByVal e As EventInPlanningSelectedEventArgs)
    Delegate Sub MyDelegatePersoTooltipEventHandler(ByVal sender As Object, ByVal e As PersoTooltipEventArgs)

    ''' <summary>
    ''' TypeOf also matches derived types, so the order of the ElseIf tests decides which routine
    ''' gets an object that fits more than one. An object of any other type gets no fill, only the
    ''' icon.
    ''' </summary>
    Protected Sub CtrlImgPlanningLoc_OnItemClick(sender As Object, e As PersoTooltipEventArgs) Handles Me.OnItemClick

        If e.CurrentObject IsNot Nothing Then
            If TypeOf e.CurrentObject Is MaterielTP Then

                Dim TmpMaterielTP As MaterielTP = CType(e.CurrentObject, MaterielTP)
                Me.RempliTootipWithMaterielTP(TmpMaterielTP, e)
            ElseIf TypeOf e.CurrentObject Is GenericItem Then
                Dim TmpGenericItem As GenericItem = CType(e.CurrentObject, GenericItem)
                Me.RempliTootipWithGenericItem(TmpGenericItem, e)
            ElseIf TypeOf e.CurrentObject Is BienImmobilier Then
                Dim TmpBienImmobilier As BienImmobilier = CType(e.CurrentObject, BienImmobilier)
                Me.RempliTootipWithBienImmobilier(TmpBienImmobilier, e)
            ElseIf TypeOf e.CurrentObject Is Item2018 Then
                Dim TmpItem2018 As Item2018 = CType(e.CurrentObject, Item2018)
                Me.RempliTootipWithItem2018(TmpItem2018, e)

            End If
        Else
            ' The text rectangle starts 50 px from the left and is narrowed by the same 50 px,
            ' which leaves room for the icon. The font, pen and format are disposed once drawing
            ' is done.
            Dim _myFont As Font = New Font("Verdana", 10, FontStyle.Regular)
            Dim _LargePen = New Pen(Color.GreenYellow, 4)
            Dim rect As New Rectangle(50, 0, e.CurrentDrawToolTipEventArgs.Bounds.Width - 50, e.CurrentDrawToolTipEventArgs.Bounds.Height)
            Dim format As New StringFormat
            format.Alignment = StringAlignment.Near
            format.LineAlignment = StringAlignment.Center
            e.CurrentDrawToolTipEventArgs.Graphics.FillRectangle(Brushes.Lavender, e.CurrentDrawToolTipEventArgs.Bounds)
            e.CurrentDrawToolTipEventArgs.DrawBorder()
            e.CurrentDrawToolTipEventArgs.Graphics.DrawRectangle(_LargePen, e.CurrentDrawToolTipEventArgs.Bounds)
            e.CurrentDrawToolTipEventArgs.Graphics.DrawString("Aucune information disponible", _myFont, Brushes.DarkBlue, rect, format)
            format.Dispose()
            _LargePen.Dispose()
            _myFont.Dispose()
        End If


        ' The icon is drawn after either branch, at 19,19, so it sits on top of whatever was
        ' painted.
        Using _imgTerre As Bitmap = My.Resources.terre_2_16px
            e.CurrentDrawToolTipEventArgs.Graphics.DrawImage(_imgTerre, 19, 19)
        End Using
        ' The clicked group id is cleared after every tooltip paint, whichever branch ran.
        IdGroupForItemClicked = 0

    End Sub


    Protected Sub InitialisePanneauMobile()
        ' 32bpp ARGB keeps the surface transparent. The picture box shows this same bitmap object,
        ' which is held in m_ImagePanneauMobile.
        m_ImagePanneauMobile = New Bitmap(1000, 1000, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

        PictureBoxCal2Vierge.Image = m_ImagePanneauMobile
    End Sub

    Private Sub PictureBoxCal2Vierge_MouseClick(sender As Object, e As MouseEventArgs) Handles PictureBoxCal2Vierge.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then

        End If

    End Sub

    Private Sub btnFermerPanneauMobile_Click(sender As Object, e As EventArgs) Handles btnFermerPanneauMobile.Click
        ' A splitter distance equal to the control's full width gives the second panel no room,
        ' which hides the side panel.
        Me.SplitContainer1.SplitterDistance = Me.Width
    End Sub

    Private Sub btnFermerPanneauMobile_MouseHover(sender As Object, e As EventArgs) Handles btnFermerPanneauMobile.MouseHover
        ' Cursor.Current is set directly, so the hand cursor only lasts until the next cursor
        ' update. MouseLeave sets it back to the default.
        Cursor.Current = Cursors.Hand
    End Sub
    Private Sub btnFermerPanneauMobile_MouseLeave(sender As Object, e As EventArgs) Handles btnFermerPanneauMobile.MouseLeave
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub btnShowDetailEvtPanneauMobile_Click(sender As Object, e As EventArgs) Handles btnShowDetailEvtPanneauMobile.Click
        ' Sends whatever id m_IdEventSelected currently holds.
        RaiseEvent BoutonDetailEventSelected(Me, New EventInPlanningSelectedEventArgs(m_IdEventSelected))
    End Sub

    Private Sub CtrlImgPlanningAbstract_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape clears the selection drawing through EffaceImgSelection. Other keys are ignored.
        If e.KeyCode = Keys.Escape Then
            EffaceImgSelection()
        End If
    End Sub

End Class
