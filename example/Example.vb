' The host application's part: Example PowerPoint|Word Template Pivot
Module Example

    Sub Main(Args As String())
        Dim Plugin As Object = New PowerPointPlugin
        ' Only "Word" picks the Word plugin; any other first argument keeps PowerPoint.
        If Args(0) = "Word" Then Plugin = New WordPlugin
        If Not Plugin.CheckInstalled() Then
            Console.WriteLine(Args(0) & " is not installed.")
        Else
            ' Args(1) is the template path and Args(2) the XML data, swapped here to match
            ' Create's parameter order.
            Dim Message As String = Plugin.Create("", Args(2), Args(1))
            Console.WriteLine(If(Message = "", "Done.", Message))
        End If
    End Sub

End Module
