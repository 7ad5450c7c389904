Imports PdfSharp.Drawing
Imports PdfSharp.Fonts

''' <summary>
''' Font resolver of PDFsharp 6 over the Liberation fonts of the system (Debian's fonts-liberation):
''' the documents name Arial and Verdana, which Liberation Sans stands for (Times and Courier get
''' Liberation Serif and Mono). PDFsharp needs a resolver where it finds no Windows fonts.
''' </summary>
Public Class LiberationFontResolver
    Implements IFontResolver

    Private Const cstDossier As String = "/usr/share/fonts/truetype/liberation/"

    ''' <summary>
    ''' Installs the resolver once, unless another one is already set.
    ''' </summary>
    Public Shared Sub Installe()
        If GlobalFontSettings.FontResolver Is Nothing Then
            GlobalFontSettings.FontResolver = New LiberationFontResolver()
        End If
    End Sub

    Public Function ResolveTypeface(ByVal familyName As String, ByVal bold As Boolean, ByVal italic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
        Dim famille As String = familyName.ToLowerInvariant()
        Dim face As String = "LiberationSans"
        If famille.Contains("times") OrElse famille.Contains("serif") AndAlso Not famille.Contains("sans") Then
            face = "LiberationSerif"
        ElseIf famille.Contains("courier") OrElse famille.Contains("mono") Then
            face = "LiberationMono"
        End If
        If bold AndAlso italic Then
            face &= "-BoldItalic"
        ElseIf bold Then
            face &= "-Bold"
        ElseIf italic Then
            face &= "-Italic"
        Else
            face &= "-Regular"
        End If
        Return New FontResolverInfo(face)
    End Function

    Public Function GetFont(ByVal faceName As String) As Byte() Implements IFontResolver.GetFont
        Return System.IO.File.ReadAllBytes(cstDossier & faceName & ".ttf")
    End Function

End Class
