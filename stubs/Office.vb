' A plain stand-in for PowerPoint, Word and the pivot table and chart controls of their templates.
' A template is plain text: one line a slide, naming its shapes, which are Word's inline shapes too.

<ProgId("PowerPoint.Application")>
Public Class PowerPoint
    Public Presentations As New Documents

    Public Sub Activate()
    End Sub
End Class

<ProgId("Word.Application")>
Public Class Word
    Public Documents As New Documents, NormalTemplate As New Template, Visible As Boolean
End Class

Public Class Template
    Public Saved As Boolean
End Class

Public Class Documents
    ' Office runs as one instance: the document opened last stays here.
    Public Shared Last As Document

    Public Function Open(FileName As String) As Document
        Last = New Document(FileName)
        Return Last
    End Function

    Public Function Add(FileName As String) As Document
        Return Open(FileName)
    End Function
End Class

Public Class Document
    Public Slides As New Collection, InlineShapes As New Collection

    Public Sub New(FileName As String)
        For Each Line As String In IO.File.ReadAllLines(FileName)
            Dim Slide As New Slide
            For Each Name As String In Line.Split(" "c)
                Dim Shape As New Control
                Slide.Shapes.Add(Shape, Name)
                InlineShapes.Add(Shape)
            Next
            Slides.Add(Slide)
        Next
    End Sub
End Class

Public Class Slide
    Public Shapes As New Collection
End Class

' A shape, its OLEFormat and the control in it are one object here.
Public Class Control
    Public OLEFormat As Control = Me, [Object] As Control = Me
    Public XMLData As String, DataSource As Object, Top, Left, Width, Height As Integer, Visible, AutoFit As Boolean
End Class
