Imports PdfSharp.Fonts

''' <summary>
''' PDFsharp 6 finds no system fonts outside Windows: the report's families go to the TrueType
''' files with the same metrics (Calibri to Carlito, Arial and any other to Liberation Sans).
''' </summary>
Public Class ResolverFuentesPDF
    Implements IFontResolver

    Public Function ResolveTypeface(familyName As String, bold As Boolean, italic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
        Dim Familia As String = If(familyName.Equals("Calibri", StringComparison.OrdinalIgnoreCase), "crosextra/Carlito", "liberation/LiberationSans")
        Dim Estilo As String = If(bold, "Bold", "") & If(italic, "Italic", "")
        Return New FontResolverInfo(Familia & "-" & If(Estilo = "", "Regular", Estilo))
    End Function

    Public Function GetFont(faceName As String) As Byte() Implements IFontResolver.GetFont
        Return IO.File.ReadAllBytes("/usr/share/fonts/truetype/" & faceName & ".ttf")
    End Function
End Class
