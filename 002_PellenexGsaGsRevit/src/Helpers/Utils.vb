Imports System.Globalization
Imports System.IO

Namespace Global.Pellenex.Gsa.DotNetHelpers

    Public Class Utils

        ''' <summary>The path with its extension replaced: ("a\b.rvt", "gwb") gives "a\b.gwb".</summary>
        Public Shared Function ChangeFileExt(ByVal fileName As String, ByVal ext As String) As String
            Return Path.ChangeExtension(fileName, ext)
        End Function

        Public Shared Function IsApproxEqual(ByVal a As Double, ByVal b As Double, ByVal tol As Double) As Boolean
            Return Math.Abs(a - b) <= tol
        End Function

        ''' <summary>Whether the point (x, y) lies inside the polygon of (x, y) corners (even-odd rule).</summary>
        Public Shared Function IsInsidePolygon(ByVal polygon As List(Of Double()), ByVal point As Double()) As Boolean
            Dim inside As Boolean = False
            Dim j As Integer = polygon.Count - 1
            For i As Integer = 0 To polygon.Count - 1
                Dim pi As Double() = polygon(i)
                Dim pj As Double() = polygon(j)
                If (pi(1) > point(1)) <> (pj(1) > point(1)) AndAlso
                   point(0) < (pj(0) - pi(0)) * (point(1) - pi(1)) / (pj(1) - pi(1)) + pi(0) Then
                    inside = Not inside
                End If
                j = i
            Next
            Return inside
        End Function

        ''' <summary>The first file of that name in the folder or below it, or Nothing.</summary>
        Public Shared Function SearchFile(ByVal folder As String, ByVal fileName As String) As String
            Return Directory.EnumerateFiles(folder, fileName, SearchOption.AllDirectories).FirstOrDefault()
        End Function

        ''' <summary>A 2D property description: its thickness and the unit it is in, e.g. "0.5(ft)".</summary>
        Public Shared Function SectionDescription2D(ByVal thickness As Double, ByVal unit As String) As String
            Return Math.Round(thickness, 6).ToString(CultureInfo.InvariantCulture) & unit
        End Function

        ''' <summary>The thickness in feet from a 2D property description (millimetres when no unit is named).</summary>
        Public Shared Function thinknessFrom2dProfile(ByVal desc As String) As Double
            Dim number As String = New String(desc.Trim().TakeWhile(Function(c) Char.IsDigit(c) OrElse c = "."c).ToArray())
            Dim value As Double = 0
            Double.TryParse(number, NumberStyles.Float, CultureInfo.InvariantCulture, value)
            Return value * GsaComUtil.DisplacementUnitFactor(desc) / GsaComUtil.ToMilliMeter.FromFeet
        End Function

    End Class

    ''' <summary>One line of a CSV file: its fields.</summary>
    Public Class CsvRow
        Inherits List(Of String)
        Public LineText As String
    End Class

    ''' <summary>Writes rows as comma-separated lines, quoting fields that hold commas or quotes.</summary>
    Public Class CsvFileWriter
        Inherits StreamWriter
        Public Sub New(ByVal fileName As String)
            MyBase.New(fileName)
        End Sub
        Public Sub WriteRow(ByVal row As CsvRow)
            row.LineText = String.Join(",", row.Select(Function(v) If(v.IndexOfAny(New Char() {","c, """"c}) >= 0, """" & v.Replace("""", """""") & """", v)))
            WriteLine(row.LineText)
        End Sub
    End Class

    ''' <summary>Reads the lines CsvFileWriter writes.</summary>
    Public Class CsvFileReader
        Inherits StreamReader
        Public Sub New(ByVal fileName As String)
            MyBase.New(fileName)
        End Sub
        Public Function ReadRow(ByVal row As CsvRow) As Boolean
            row.LineText = ReadLine()
            row.Clear()
            If row.LineText Is Nothing Then Return False
            Dim cur As New System.Text.StringBuilder
            Dim quoted As Boolean = False
            Dim text As String = row.LineText
            For i As Integer = 0 To text.Length - 1
                Dim c As Char = text(i)
                If c = """"c Then
                    If quoted AndAlso i + 1 < text.Length AndAlso text(i + 1) = """"c Then
                        cur.Append(c)
                        i += 1
                    Else
                        quoted = Not quoted
                    End If
                ElseIf c = ","c AndAlso Not quoted Then
                    row.Add(cur.ToString())
                    cur.Clear()
                Else
                    cur.Append(c)
                End If
            Next
            row.Add(cur.ToString())
            Return True
        End Function
    End Class

End Namespace
