''' <summary>
''' Fills a PowerPoint template through late-bound COM. Create opens the given file, loads the pivot
''' XML into the pivot control on slide 1, and binds the chart control on slide 2 to that pivot. It
''' returns an empty string on success and the error message on any failure.
''' </summary>
Public Class PowerPointPlugin

    ''' <summary>
    ''' Late-bound PowerPoint instance kept between calls; it stays Nothing until Create obtains it,
    ''' which the Finally check relies on.
    ''' </summary>
    Private Application As Object = Nothing
    Private NewObject As Boolean

    Public Function CheckInstalled() As Boolean
        Try
            Return Helper.CheckKey("PowerPoint.Application")
        Catch ex As Exception
            ' Any failure during the registry check counts as not installed.
            Return False
        End Try
    End Function

    Public Function Create(Chart As String, Pivot As String, FileName As String) As String
        Try
            NewObject = False
            Application = Helper.GetApplicationObject("PowerPoint.Application", NewObject)
            Application.Activate()

            If IO.File.Exists(FileName) Then
                Dim Document As Object = Application.Presentations.Open(FileName)
                Dim Slide As Object = Document.Slides(1)
                ' Shapes are looked up by name, so the template must hold "PivotTable1" on slide 1
                ' and "ChartSpace1" on slide 2.
                Dim PivotTable As Object = Slide.Shapes.Item("PivotTable1").OLEFormat.Object
                PivotTable.XMLData = Pivot
                PivotTable.Top = 100
                PivotTable.Left = 20
                PivotTable.Width = 670
                PivotTable.Height = 400
                PivotTable.Visible = True

                Slide = Document.Slides(2)
                Dim ChartSpace As Object = Slide.Shapes.Item("ChartSpace1").OLEFormat.Object
                ' The chart takes the filled pivot control as its source, so XMLData is set first.
                ChartSpace.DataSource = PivotTable
                ChartSpace.Visible = True
            Else
                ' A missing template is thrown so the Catch returns its message like any other
                ' failure.
                Throw New IO.FileNotFoundException(Nothing, FileName)
            End If

            Return String.Empty
        Catch ex As Exception
            Return ex.Message
        Finally
            ' Runs on success and failure alike, bringing PowerPoint to the front again after the
            ' edits.
            If Application IsNot Nothing Then Application.Activate()
        End Try
    End Function

End Class
