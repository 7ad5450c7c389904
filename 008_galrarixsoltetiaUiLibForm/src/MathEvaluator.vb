''' <summary>
''' Evaluates the formulas of CtrlEditFormule: numbers (decimal point or comma), + - * /, unary
''' minus and parentheses, with the usual precedence. Example: "1.01+2.02/2" gives 2.02.
''' </summary>
Public Class MathEvaluator
    ''' <summary>
    ''' The recursive parse functions share this state. Each one consumes characters from m_Pos and
    ''' leaves m_Pos on the first character it did not use.
    ''' </summary>
    Private m_Expr As String
    Private m_Pos As Integer

    ''' <summary>
    ''' Returns -1 when the formula cannot be computed (syntax error, a variable left in, division
    ''' by zero), which is how the callers read a failure.
    ''' </summary>
    Public Function Calculate(ByVal _expression As String) As Decimal
        ' Every exception becomes -1: a FormatException from parsing, a division by zero, or a
        ' Decimal overflow. As a result, a formula whose true value is -1 cannot be told apart
        ' from a failure.
        Try
            ' A Nothing expression is treated as empty, and an empty formula throws "Formule
            ' incomplète" in ParseFacteur, so it returns -1.
            m_Expr = If(_expression, String.Empty).Replace(" ", String.Empty)
            m_Pos = 0
            Dim result As Decimal = ParseSomme()
            ' Trailing characters that no rule consumed, such as "2x" stopping at 'x', make the
            ' whole formula fail.
            If m_Pos <> m_Expr.Length Then Return -1
            Return result
        Catch ex As Exception
            Return -1
        End Try
    End Function

    Private Function ParseSomme() As Decimal
        Dim result As Decimal = ParseProduit()
        ' The loop makes subtraction left-associative: "10-2-3" is (10-2)-3 = 5.
        While m_Pos < m_Expr.Length AndAlso (m_Expr(m_Pos) = "+"c OrElse m_Expr(m_Pos) = "-"c)
            Dim op As Char = m_Expr(m_Pos)
            m_Pos += 1
            If op = "+"c Then result += ParseProduit() Else result -= ParseProduit()
        End While
        Return result
    End Function

    Private Function ParseProduit() As Decimal
        Dim result As Decimal = ParseFacteur()
        ' ParseSomme calls this for each term, so * and / bind tighter. In "1.01+2.02/2", 2.02/2 =
        ' 1.01 is computed first, then added to 1.01.
        While m_Pos < m_Expr.Length AndAlso (m_Expr(m_Pos) = "*"c OrElse m_Expr(m_Pos) = "/"c)
            Dim op As Char = m_Expr(m_Pos)
            m_Pos += 1
            If op = "*"c Then result *= ParseFacteur() Else result /= ParseFacteur()
        End While
        Return result
    End Function

    Private Function ParseFacteur() As Decimal
        If m_Pos >= m_Expr.Length Then Throw New FormatException("Formule incomplète")
        Select Case m_Expr(m_Pos)
            ' A sign applies to the following factor only, recursively: "--3" gives 3 and "2*-3"
            ' gives -6.
            Case "-"c
                m_Pos += 1
                Return -ParseFacteur()
            Case "+"c
                m_Pos += 1
                Return ParseFacteur()
            Case "("c
                m_Pos += 1
                Dim result As Decimal = ParseSomme()
                If m_Pos >= m_Expr.Length OrElse m_Expr(m_Pos) <> ")"c Then Throw New FormatException("Parenthèse manquante")
                m_Pos += 1
                Return result
        End Select
        Dim debut As Integer = m_Pos
        ' The number is the run of digits and separators, with a comma turned into a point. An
        ' empty run (a letter) or two separators ("1.2.3") makes Decimal.Parse throw.
        While m_Pos < m_Expr.Length AndAlso (Char.IsDigit(m_Expr(m_Pos)) OrElse m_Expr(m_Pos) = "."c OrElse m_Expr(m_Pos) = ","c)
            m_Pos += 1
        End While
        Return Decimal.Parse(m_Expr.Substring(debut, m_Pos - debut).Replace(","c, "."c), Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
