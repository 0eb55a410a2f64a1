Module Helper

    ' An installed Office program has its ProgId registered under HKEY_CLASSES_ROOT.
    Public Function CheckKey(Key As String) As Boolean
        Return Registry.ClassesRoot.OpenSubKey(Key) IsNot Nothing
    End Function

    Public Function GetApplicationObject(ProgId As String, ByRef NewObject As Boolean) As Object
        Try
            Return GetObject(, ProgId)
        Catch ex As Exception
            NewObject = True
            Return CreateObject(ProgId)
        End Try
    End Function

End Module
