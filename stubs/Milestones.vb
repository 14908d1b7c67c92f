' Stand-in for Milestones Professional, the charting program the add-in drives through
' CreateObject("Milestones"), written only from the calls the add-in makes (not a copy of the
' real product). A chart is a grid of rows by 20 columns with two titles, per-row schedule
' symbols (a task: bar with start symbol 1 and finish symbol 2; a milestone: symbol 1),
' connectors between symbols, and labelled date lines. Templates and saved charts are plain
' tab-separated text (see Template and Save); SaveBitmap draws the chart as a JPEG.
' Dates may be given as Date values or as text "M/d/yyyy".
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Milestones

    <ProgId("Milestones"), ComVisible(True)>
    Public Class Chart
        Private Const Cols As Integer = 20
        Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
        Private tags(Cols), head1(Cols), head2(Cols) As String
        Private templateName, title1, title2 As String
        Private cells As SortedDictionary(Of Integer, String())          ' row -> cells 1..20
        Private symbols As SortedDictionary(Of Integer, List(Of Date))   ' row -> symbol dates (2 = task)
        Private connectors As List(Of Integer())                         ' fromRow, fromSym, toRow, toSym
        Private dateLines As List(Of KeyValuePair(Of Date, String))
        Private linesPerPage As Integer, autoVertical As Boolean
        Private closed, active, keepOpen As Boolean

        Public Sub New()
            Clear()
        End Sub

        Private Sub Clear()
            For c = 1 To Cols : tags(c) = "" : head1(c) = "" : head2(c) = "" : Next
            templateName = "" : title1 = "" : title2 = ""
            cells = New SortedDictionary(Of Integer, String())
            symbols = New SortedDictionary(Of Integer, List(Of Date))
            connectors = New List(Of Integer())
            dateLines = New List(Of KeyValuePair(Of Date, String))
            linesPerPage = 0 : autoVertical = False
        End Sub

        ' Template file: one line per column, "column<TAB>tag<TAB>heading 1<TAB>heading 2";
        ' lines starting with # and blank lines are ignored; columns not listed stay empty.
        Public Sub Template(ByVal path As String)
            If Not File.Exists(path) Then Throw New FileNotFoundException("Template not found: " & path, path)
            Clear()
            templateName = path
            For Each line In File.ReadAllLines(path)
                If line.Trim() = "" OrElse line.StartsWith("#") Then Continue For
                Dim f = (line & vbTab & vbTab & vbTab).Split(ControlChars.Tab)
                Dim c = Col(Integer.Parse(f(0), Inv))
                tags(c) = f(1).Trim() : head1(c) = f(2) : head2(c) = f(3)
            Next
        End Sub

        Public Function GetColumnProperty(ByVal column As Integer, ByVal name As String) As String
            Return Prop(name)(Col(column))
        End Function

        Public Sub SetColumnProperty(ByVal column As Integer, ByVal name As String, ByVal value As Object)
            Prop(name)(Col(column)) = Text(value)
        End Sub

        Private Function Prop(ByVal name As String) As String()
            Select Case LCase(name)
                Case "columntag" : Return tags
                Case "headingline1" : Return head1
                Case "headingline2" : Return head2
            End Select
            Throw New ArgumentException("Unknown column property: " & name)
        End Function

        Public Sub PutCell(ByVal row As Integer, ByVal column As Integer, ByVal value As Object)
            Dim c = Col(column)
            If Not cells.ContainsKey(CheckRow(row)) Then cells(row) = New String(Cols) {}
            cells(row)(c) = Text(value)
        End Sub

        Public Sub SetTitle1(ByVal text As String)
            title1 = If(text, "")
        End Sub

        Public Sub SetTitle2(ByVal text As String)
            title2 = If(text, "")
        End Sub

        Public Sub PutTask(ByVal row As Integer, ByVal start As Object, ByVal finish As Object)
            Dim s = ToDate(start), f = ToDate(finish)
            If f < s Then Throw New ArgumentException("Task finish is before its start")
            symbols(CheckRow(row)) = New List(Of Date) From {s, f}
        End Sub

        Public Sub PutMilestone(ByVal row As Integer, ByVal [date] As Object)
            symbols(CheckRow(row)) = New List(Of Date) From {ToDate([date])}
        End Sub

        Public Sub Connect(ByVal fromRow As Integer, ByVal fromSymbol As Integer, ByVal toRow As Integer, ByVal toSymbol As Integer)
            SymbolDate(fromRow, fromSymbol) : SymbolDate(toRow, toSymbol)
            connectors.Add({fromRow, fromSymbol, toRow, toSymbol})
        End Sub

        Public Sub PutDateLine(ByVal [date] As Object, ByVal label As String)
            dateLines.Add(New KeyValuePair(Of Date, String)(ToDate([date]), If(label, "")))
        End Sub

        Public Sub SetLinesPerPage(ByVal n As Integer)
            If n < 0 Then Throw New ArgumentOutOfRangeException("n")
            linesPerPage = n
        End Sub

        Public Sub SetAutoVertical(ByVal [on] As Boolean)
            autoVertical = [on]
        End Sub

        ' Saved chart: one record per line, fields separated by tabs, text escaped as \t \n \r \\.
        Public Sub Save(ByVal path As String)
            Dim w As New List(Of String) From {
                "Title1" & vbTab & Esc(title1), "Title2" & vbTab & Esc(title2),
                "Template" & vbTab & Esc(templateName),
                "LinesPerPage" & vbTab & linesPerPage, "AutoVertical" & vbTab & autoVertical}
            For c = 1 To Cols
                If tags(c) & head1(c) & head2(c) <> "" Then w.Add(Join({"Column", c, Esc(tags(c)), Esc(head1(c)), Esc(head2(c))}, vbTab))
            Next
            For Each r In cells
                For c = 1 To Cols
                    If r.Value(c) IsNot Nothing Then w.Add(Join({"Cell", r.Key, c, Esc(r.Value(c))}, vbTab))
                Next
            Next
            For Each r In symbols
                w.Add(If(r.Value.Count = 2, "Task", "Milestone") & vbTab & r.Key & vbTab & Join(r.Value.ConvertAll(AddressOf Fmt).ToArray(), vbTab))
            Next
            For Each k In connectors
                w.Add("Connect" & vbTab & Join(Array.ConvertAll(k, Function(i) CStr(i)), vbTab))
            Next
            For Each d In dateLines
                w.Add("DateLine" & vbTab & Fmt(d.Key) & vbTab & Esc(d.Value))
            Next
            File.WriteAllLines(path, w)
        End Sub

        Public Sub Open(ByVal path As String)
            Dim lines = File.ReadAllLines(path)
            Clear()
            For Each line In lines
                If line = "" Then Continue For
                Dim f = line.Split(ControlChars.Tab)
                For i = 0 To f.Length - 1 : f(i) = Unesc(f(i)) : Next
                Select Case f(0)
                    Case "Title1" : title1 = f(1)
                    Case "Title2" : title2 = f(1)
                    Case "Template" : templateName = f(1)
                    Case "LinesPerPage" : SetLinesPerPage(Integer.Parse(f(1), Inv))
                    Case "AutoVertical" : autoVertical = Boolean.Parse(f(1))
                    Case "Column" : For p = 0 To 2 : SetColumnProperty(CInt(f(1)), {"ColumnTag", "HeadingLine1", "HeadingLine2"}(p), f(2 + p)) : Next
                    Case "Cell" : PutCell(CInt(f(1)), CInt(f(2)), f(3))
                    Case "Task" : PutTask(CInt(f(1)), f(2), f(3))
                    Case "Milestone" : PutMilestone(CInt(f(1)), f(2))
                    Case "Connect" : Connect(CInt(f(1)), CInt(f(2)), CInt(f(3)), CInt(f(4)))
                    Case "DateLine" : PutDateLine(f(1), f(2))
                    Case Else : Throw New InvalidDataException("Unknown chart line: " & line)
                End Select
            Next
        End Sub

        ' Picture: titles, a grid of the used columns and rows, and a time scale on the right with
        ' task bars, milestone diamonds, connectors and labelled date lines.
        Public Sub SaveBitmap(ByVal path As String)
            Dim font As New Font(FontFamily.GenericSansSerif, 9), bold As New Font(FontFamily.GenericSansSerif, 12, FontStyle.Bold)
            Dim used As New List(Of Integer), widths As New List(Of Integer)
            Dim lastRow = 0
            For Each k In cells.Keys : lastRow = Math.Max(lastRow, k) : Next
            For Each k In symbols.Keys : lastRow = Math.Max(lastRow, k) : Next
            Dim rh = 20, top = 60 + 2 * rh, tw = 360
            Dim titleW = 0
            Using probe As New Bitmap(1, 1), g0 = Graphics.FromImage(probe)
                titleW = CInt(Math.Max(g0.MeasureString(title1, bold).Width, g0.MeasureString(title2, font).Width)) + 10
                For c = 1 To Cols
                    Dim w = Math.Max(g0.MeasureString(head1(c), font).Width, g0.MeasureString(head2(c), font).Width)
                    For Each r In cells.Values : w = Math.Max(w, g0.MeasureString(If(r(c), ""), font).Width) : Next
                    If w > 1 Then used.Add(c) : widths.Add(CInt(Math.Min(Math.Max(w + 8, 30), 320)))
                Next
            End Using
            Dim gx = 0
            For Each w In widths : gx += w : Next
            Dim all As New List(Of Date)
            For Each s In symbols.Values : all.AddRange(s) : Next
            For Each d In dateLines : all.Add(d.Key) : Next
            all.Sort()
            Dim d0 = If(all.Count > 0, all(0).AddDays(-1), Date.Today), span = If(all.Count > 0, (all(all.Count - 1).AddDays(1) - d0).TotalDays, 1)
            Dim X = Function(d As Date) CSng(gx + 10 + (d - d0).TotalDays / span * (tw - 20))
            Dim Y = Function(r As Integer) CSng(top + (r - 1) * rh + rh / 2)
            Using bmp As New Bitmap(Math.Max(gx + tw + 140, titleW), top + Math.Max(lastRow, 1) * rh + 10), g = Graphics.FromImage(bmp)
                Dim clip As New StringFormat With {.Trimming = StringTrimming.EllipsisCharacter, .FormatFlags = StringFormatFlags.NoWrap}
                g.Clear(Color.White)
                g.DrawString(title1, bold, Brushes.Black, 4, 4)
                g.DrawString(title2, font, Brushes.Black, 4, 30)
                Dim x0 = 0
                For i = 0 To used.Count - 1
                    Dim c = used(i)
                    g.DrawString(head1(c), font, Brushes.Black, New RectangleF(x0 + 2, top - 2 * rh + 3, widths(i) - 4, rh), clip)
                    g.DrawString(head2(c), font, Brushes.Black, New RectangleF(x0 + 2, top - rh + 3, widths(i) - 4, rh), clip)
                    For Each r In cells
                        g.DrawString(If(r.Value(c), ""), font, Brushes.Black, New RectangleF(x0 + 2, top + (r.Key - 1) * rh + 3, widths(i) - 4, rh), clip)
                    Next
                    g.DrawLine(Pens.Gray, x0, top - 2 * rh, x0, bmp.Height - 10)
                    x0 += widths(i)
                Next
                g.DrawLine(Pens.Gray, x0, top - 2 * rh, x0, bmp.Height - 10)
                For r = 0 To Math.Max(lastRow, 1)
                    g.DrawLine(Pens.Gray, 0, top + r * rh, bmp.Width, top + r * rh)
                Next
                For i = 0 To dateLines.Count - 1   ' labels alternate between the two heading lines
                    Dim d = dateLines(i)
                    g.DrawLine(Pens.Red, X(d.Key), top - 2 * rh + (i Mod 2) * rh, X(d.Key), bmp.Height - 10)
                    g.DrawString(d.Value & " " & Fmt(d.Key), font, Brushes.Red, X(d.Key) + 2, top - 2 * rh + (i Mod 2) * rh + 3)
                Next
                For Each s In symbols
                    Dim yy = Y(s.Key)
                    If s.Value.Count = 2 Then g.FillRectangle(Brushes.SteelBlue, X(s.Value(0)), yy - 4, Math.Max(X(s.Value(1)) - X(s.Value(0)), 2), 8)
                    For Each d In s.Value
                        g.FillPolygon(Brushes.Black, {New PointF(X(d), yy - 6), New PointF(X(d) + 5, yy), New PointF(X(d), yy + 6), New PointF(X(d) - 5, yy)})
                    Next
                Next
                For Each k In connectors
                    g.DrawLine(Pens.DarkGreen, X(SymbolDate(k(0), k(1))), Y(k(0)), X(SymbolDate(k(2), k(3))), Y(k(2)))
                Next
                bmp.Save(path, Imaging.ImageFormat.Jpeg)
            End Using
        End Sub

        Public Sub Close()
            closed = True : active = False
        End Sub

        Public Sub Activate()
            active = True
        End Sub

        Public Sub KeepScheduleOpen()
            keepOpen = True
        End Sub

        Private Function SymbolDate(ByVal row As Integer, ByVal symbol As Integer) As Date
            If Not symbols.ContainsKey(row) OrElse symbol < 1 OrElse symbol > symbols(row).Count Then
                Throw New ArgumentException("Row " & row & " has no symbol " & symbol)
            End If
            Return symbols(row)(symbol - 1)
        End Function

        Private Shared Function Col(ByVal c As Integer) As Integer
            If c < 1 OrElse c > Cols Then Throw New ArgumentOutOfRangeException("column", "Column must be 1 to 20")
            Return c
        End Function

        Private Shared Function CheckRow(ByVal r As Integer) As Integer
            If r < 1 Then Throw New ArgumentOutOfRangeException("row", "Row must be 1 or more")
            Return r
        End Function

        Private Shared Function ToDate(ByVal v As Object) As Date
            If TypeOf v Is Date Then Return CDate(v).Date
            Return Date.Parse(CStr(v), Inv).Date
        End Function

        Private Shared Function Fmt(ByVal d As Date) As String
            Return d.ToString("M/d/yyyy", Inv)
        End Function

        Private Shared Function Text(ByVal v As Object) As String
            If TypeOf v Is Date Then Return Fmt(CDate(v))
            Return If(Convert.ToString(v, Inv), "")
        End Function

        Private Shared Function Esc(ByVal s As String) As String
            Return s.Replace("\", "\\").Replace(vbTab, "\t").Replace(vbLf, "\n").Replace(vbCr, "\r")
        End Function

        Private Shared Function Unesc(ByVal s As String) As String
            Dim b As New System.Text.StringBuilder, i = 0
            While i < s.Length
                If s(i) = "\"c AndAlso i + 1 < s.Length Then
                    i += 1
                    b.Append(If(s(i) = "t"c, vbTab, If(s(i) = "n"c, vbLf, If(s(i) = "r"c, vbCr, s(i).ToString()))))
                Else
                    b.Append(s(i))
                End If
                i += 1
            End While
            Return b.ToString()
        End Function
    End Class

End Namespace
