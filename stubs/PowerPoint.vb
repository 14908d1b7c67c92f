' Stand-in for PowerPoint as the add-in's export uses it through
' CreateObject("PowerPoint.Application"), written from those calls only (not a copy of the real
' product), with PowerPoint's object-model names. Slides hold the picture files placed on them;
' SaveAs writes a plain text listing, one line per slide: "Slide <n><TAB><picture><TAB>...".
Imports System.Collections.Generic
Imports System.IO
Imports System.Runtime.InteropServices

Namespace PowerPoint

    <ProgId("PowerPoint.Application"), ComVisible(True)>
    Public Class Application
        Public ReadOnly Property Presentations As New Presentations
        Public Sub Quit()
            For Each p In Presentations.Open.ToArray() : p.Close() : Next
        End Sub
    End Class

    Public Class Presentations
        Friend ReadOnly Open As New List(Of Presentation)
        Public Function Add(Optional ByVal WithWindow As Object = Nothing) As Presentation
            Dim p As New Presentation(Me)
            Open.Add(p)
            Return p
        End Function
    End Class

    Public Class Presentation
        Private ReadOnly owner As Presentations
        Public ReadOnly Property Slides As New Slides
        Friend Sub New(ByVal owner As Presentations)
            Me.owner = owner
        End Sub
        Public Sub SaveAs(ByVal FileName As String)
            Dim lines As New List(Of String)
            For i = 0 To Slides.Items.Count - 1
                lines.Add("Slide " & (i + 1) & vbTab & String.Join(vbTab, Slides.Items(i).Shapes.Pictures))
            Next
            File.WriteAllLines(FileName, lines)
        End Sub
        Public Sub Close()
            owner.Open.Remove(Me)
        End Sub
    End Class

    Public Class Slides
        Friend ReadOnly Items As New List(Of Slide)
        ''' <summary>
        ''' Layout is ignored and each slide starts empty, whereas PowerPoint applies the given
        ''' layout.
        ''' </summary>
        Public Function Add(ByVal Index As Integer, ByVal Layout As Integer) As Slide
            If Index < 1 OrElse Index > Items.Count + 1 Then Throw New ArgumentOutOfRangeException("Index")
            Dim s As New Slide
            Items.Insert(Index - 1, s)
            Return s
        End Function
    End Class

    Public Class Slide
        Public ReadOnly Property Shapes As New Shapes
    End Class

    Public Class Shapes
        Friend ReadOnly Pictures As New List(Of String)
        ''' <summary>
        ''' Position, size and link arguments are ignored and the picture's full path is returned as
        ''' a string, whereas PowerPoint places the picture and returns the new Shape.
        ''' </summary>
        Public Function AddPicture(ByVal FileName As String, ByVal LinkToFile As Object, ByVal SaveWithDocument As Object,
                                   ByVal Left As Single, ByVal Top As Single, Optional ByVal Width As Single = -1, Optional ByVal Height As Single = -1) As Object
            If Not File.Exists(FileName) Then Throw New FileNotFoundException("Picture not found: " & FileName, FileName)
            Pictures.Add(Path.GetFullPath(FileName))
            Return Path.GetFullPath(FileName)
        End Function
    End Class

End Namespace
