Public Class PluginTests

    Private Shared Function Template(Text As String) As String
        Template = IO.Path.GetTempFileName()
        IO.File.WriteAllText(Template, Text)
    End Function

    <Fact>
    Public Sub CheckInstalledTellsARegisteredProgId()
        ' If the key is absent beforehand, this test adds it and deletes it again at the end.
        Dim Created As Boolean = Registry.ClassesRoot.OpenSubKey("PowerPoint.Application") Is Nothing
        Registry.ClassesRoot.CreateSubKey("PowerPoint.Application")
        Registry.ClassesRoot.DeleteSubKeyTree("Word.Application", False)
        Assert.True(New PowerPointPlugin().CheckInstalled())
        Assert.False(New WordPlugin().CheckInstalled())
        If Created Then Registry.ClassesRoot.DeleteSubKey("PowerPoint.Application")
    End Sub

    <Fact>
    Public Sub PowerPointCreateFillsThePivotAndBindsTheChart()
        Assert.Equal("", New PowerPointPlugin().Create("", "<xml/>", Template("PivotTable1" & vbLf & "ChartSpace1")))
        ' Each template line is a slide, so the pivot sits on slide 1 and the chart on slide 2.
        Dim Pivot = Documents.Last.Slides(1).Shapes("PivotTable1").OLEFormat.Object
        Assert.Equal("<xml/>", Pivot.XMLData)
        Assert.Same(Pivot, Documents.Last.Slides(2).Shapes("ChartSpace1").OLEFormat.Object.DataSource)
    End Sub

    <Fact>
    Public Sub WordCreateFillsThePivotAndBindsTheChart()
        Assert.Equal("", New WordPlugin().Create("", "<xml/>", Template("PivotTable1 ChartSpace1")))
        Dim Pivot = Documents.Last.InlineShapes(1).OLEFormat.Object
        Assert.Equal("<xml/>", Pivot.XMLData)
        Assert.Same(Pivot, Documents.Last.InlineShapes(2).OLEFormat.Object.DataSource)
    End Sub

    <Fact>
    Public Sub CreateReportsAMissingTemplateOrChart()
        Dim Missing As String = IO.Path.GetRandomFileName()
        For Each Plugin As Object In {New PowerPointPlugin, New WordPlugin}
            Assert.Contains(Missing, Plugin.Create("", "", Missing))
            Assert.NotEqual("", Plugin.Create("", "", Template("PivotTable1")))
        Next
    End Sub

End Class
