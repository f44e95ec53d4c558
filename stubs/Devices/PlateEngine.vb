' STAND-IN: the licence-plate recognition engine. No plate engine is on this machine: this one
' reads the plate from the image file's name (for example 12가3456.jpg or
' 20261215093000123_서울12가3456.jpg); any other file is "not read". The plate box it returns lies
' in the middle of the search area (or of the whole image).
Imports System.IO
Imports System.Text.RegularExpressions

Public Class PlateEngine

    Public Class PlateResult
        Public Found As Boolean
        Public Plate As String = String.Empty
        Public Box As Rectangle
        Public Milliseconds As Long
        Public Message As String = String.Empty
    End Class

    Private Shared ReadOnly loPlate As New Regex("([가-힣]{2}\d{2}|\d{2,3})[가-힣]\d{4}")

    ''' <summary>Reads asFile; aoArea (image pixels) limits the search when it is not empty.</summary>
    Public Function Read(asFile As String, aoArea As Rectangle) As PlateResult
        Dim loWatch As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        Dim loResult As New PlateResult()
        Dim loSize As Size

        Using loStream As New MemoryStream(File.ReadAllBytes(asFile))
            Using loImage As Image = Image.FromStream(loStream)
                loSize = loImage.Size
            End Using
        End Using

        Dim loBound As Rectangle = New Rectangle(Point.Empty, loSize)
        If Not aoArea.IsEmpty Then loBound.Intersect(aoArea)

        Dim loMatch As Match = loPlate.Match(Path.GetFileNameWithoutExtension(asFile))
        If loMatch.Success AndAlso loBound.Width > 0 AndAlso loBound.Height > 0 Then
            loResult.Found = True
            loResult.Plate = loMatch.Value
            Dim lnWidth As Integer = Math.Min(loBound.Width, 160)
            Dim lnHeight As Integer = Math.Min(loBound.Height, 40)
            loResult.Box = New Rectangle(loBound.X + (loBound.Width - lnWidth) \ 2, loBound.Y + (loBound.Height - lnHeight) \ 2, lnWidth, lnHeight)
            loResult.Message = "OK"
        Else
            loResult.Message = "NOT FOUND"
        End If

        loResult.Milliseconds = loWatch.ElapsedMilliseconds
        Return loResult
    End Function

End Class
