' Renders a BlocGrille through BlocGrilleRenderer, passing every constructor argument through
' unchanged. The two extra brushes are fixed to XBrushes.LightGray and XBrushes.LightSlateGray, so
' callers of this type cannot choose those colours.
Imports System.Drawing
Imports galrarix.soltetia.CoreStd
Imports PdfSharp.Drawing

Public Class BlocGrilleLivraisonRenderer
    Inherits BlocGrilleRenderer

    Public Sub New(_bloc As BlocGrille, _font As Font, _fontBold As Font, _fontContenu As Font, _
                   _HauteurPageDispo As Single, _tableauScinde As Boolean, _pdfTools As PdfTools, _
                   _HauteurMiniLigne As Single, _ForceLigneFictive As Boolean, _dessineTraitFinLigne As Boolean)
        MyBase.New(_bloc, _font, _fontBold, _fontContenu, _HauteurPageDispo, _tableauScinde, _pdfTools, XBrushes.LightGray, XBrushes.LightSlateGray, _
                   _HauteurMiniLigne, _ForceLigneFictive, _dessineTraitFinLigne)
    End Sub

End Class
