''' <summary>
''' Opens a Word document from a template file, loads pivot XML into its first inline object and
''' binds the second object's data source to it. Errors come back as a message string instead of
''' being thrown.
''' </summary>
Public Class WordPlugin

    Private Application As Object = Nothing
    Private NewObject As Boolean

    Public Function CheckInstalled() As Boolean
        Try
            Return Helper.CheckKey("Word.Application")
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function Create(Chart As String, Pivot As String, FileName As String) As String
        Try
            NewObject = False
            Application = Helper.GetApplicationObject("Word.Application", NewObject)

            ' A missing file is thrown here and caught below, so the caller receives its message
            ' as the return value.
            If IO.File.Exists(FileName) Then
                Dim Document As Object = Application.Documents.Add(FileName)
                Application.Visible = True

                ' The first inline shape must host the pivot table because the second shape's data
                ' source is bound to it.
                Dim PivotTable As Object = Document.InlineShapes.Item(1).OLEFormat.Object
                PivotTable.Width = 670
                PivotTable.AutoFit = False
                PivotTable.XMLData = Pivot

                Dim ChartSpace As Object = Document.InlineShapes.Item(2).OLEFormat.Object
                ChartSpace.DataSource = PivotTable
            Else
                Throw New IO.FileNotFoundException(Nothing, FileName)
            End If

            ' An empty string signals success.
            Return String.Empty
        Catch ex As Exception
            Return ex.Message
        Finally
            If Application IsNot Nothing Then
                ' Runs even after a failure, so Word is shown and not prompted to save its normal
                ' template.
                Application.NormalTemplate.Saved = True
                Application.Visible = True
            End If
        End Try
    End Function

End Class
