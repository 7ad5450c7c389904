Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Drawing.Layout

''' <summary>
''' Draws a remark block: TitreInterne followed by TexteContenu on the same line, inside a frame
''' that is never smaller than the block rectangle.
''' </summary>
Public Class BlocRemarqueRenderer
    Inherits BlocRenderer

    Private m_Bloc As BlocRemarque = Nothing
    Private m_Font As Font
    Private m_VerticalEspacement As Single
    Private m_pdfTools As PdfTools

    Public Sub New(_bloc As BlocRemarque, _font As Font, _pdfTools As PdfTools)
        m_Bloc = _bloc
        m_Font = _font
        m_pdfTools = _pdfTools
    End Sub

    Public Overrides Function Render(g As XGraphics, rendering As Boolean) As RectangleF
        ' The result starts at the block's top-left corner with zero size, and the measuring
        ' steps below grow it.
        Dim result As New RectangleF(m_Bloc.Rectangle.Location, Size.Empty)
        ' Les fonts
        Dim mFont As XFont = PdfTools.ToXFont(m_Font, New XPdfFontOptions(PdfSharp.Pdf.PdfFontEmbedding.Automatic))
        Dim mColor As XColor = XColors.Black
        Dim mFontBrush As XBrush = New XSolidBrush(mColor)
        ' Pen par défaut
        Dim mPen As XPen = New XPen(XColor.FromArgb(0, 0, 0), 1)
        ' Les marges intérieures du bloc
        Dim margeInterieure As Single = 5 '0.1 CM

        Dim gaucheFormatter As XTextFormatter = New XTextFormatter(g)
        Dim centreFormatter As XTextFormatter = New XTextFormatter(g)

        gaucheFormatter.Alignment = XParagraphAlignment.Center
        centreFormatter.Alignment = XParagraphAlignment.Left

        ' Récuperation des coordonnées de la pointe en haut à gauche du rectangle
        Dim locationTIC As PointF = m_Bloc.Rectangle.Location

        'présence systématique d'un titre associé à la Remarque.
        'Il s'agit d'un titre pour toutes les remarques, suivi du texte de celle-ci 
        'sur la même ligne
        ' On calcule dans un premier temps la taille du rectangle idéal qui englobera le texte.
        ' !! Cette taille peut être inférieure à la taille réelle du rectangle contenant.
        Dim tailleTexte As XSize
        ' When both texts are Nothing, tailleTexte keeps its zero default, so the frame falls
        ' back to the block rectangle's size below.
        If m_Bloc.TexteContenu IsNot Nothing Then
            If m_Bloc.TitreInterne IsNot Nothing Then
                ' Title and content are measured as one string because they are drawn as one
                ' string, with no separator between them.
                tailleTexte = g.MeasureString(m_Bloc.TitreInterne & m_Bloc.TexteContenu, mFont, XStringFormats.TopLeft)
            Else
                tailleTexte = g.MeasureString(m_Bloc.TexteContenu, mFont, XStringFormats.TopLeft)
            End If

        Else
            'ss texte contenu
            If m_Bloc.TitreInterne IsNot Nothing Then
                tailleTexte = g.MeasureString(m_Bloc.TitreInterne, mFont, XStringFormats.TopLeft)
            End If
        End If

        ' Affectation des dimensions de la rectangle idéal
        ' issues de la composition du texte du bloc.
        result.Height = tailleTexte.Height
        result.Width = tailleTexte.Width

        ' Comparaison de la taille idéale et effective
        If m_Bloc.Rectangle.Width >= result.Width Then
            '  Si le rectangle effectif est plus grand que le rectangle estimé,
            ' les dimensions retenues sont celles du rectangle effectif.
            result.Width = m_Bloc.Rectangle.Width
        Else
            '  Si le rectangle effectif est moins large, 
            '  le texte contenu dans le bloc sera tronqué (travail particulier de l'API Graphics)
            Dim nbLignes As Integer = CInt(result.Width / m_Bloc.Rectangle.Width) + 1
            result.Width = m_Bloc.Rectangle.Width
            ' on multiplie la hauteur initiale par le nombre de lignes
            result.Height = result.Height * nbLignes
        End If
        '  si la hauteur de la blocRemarque est inferieure à la hauteur de la grille 
        'il s'agit de la blocRemarque accompagnant le bloc grille 1
        '  la hauteur de la blocRemarque est ajustée à celle de la grille 1
        If m_Bloc.Rectangle.Height > result.Height Then
            result.Height = m_Bloc.Rectangle.Height
        End If
        ' Composition du résultat graphique
        If rendering Then
            ' On affiche un rectangle invisible pour avoir un encadrement de test
            m_pdfTools.DessineRectangle(g, result, XBrushes.Transparent, m_pdfTools.PenDefaut)

            ' Affichage du texte et de son titre lui-même
            m_pdfTools.DessineTextInInvisibleRectangle(g, mFont, m_Bloc.TitreInterne & m_Bloc.TexteContenu, New RectangleF(locationTIC.X, locationTIC.Y + margeInterieure, result.Width, result.Height), XBrushes.Black, XParagraphAlignment.Left)
        End If

        Return result

    End Function

End Class
