' Stand-in for the program's hidden string pool. The real pool is not part of this source: this
' class decodes nothing and holds no text. For each offset it returns a placeholder that names the
' slot (such as "S475"), so that the code around each call runs; what rests on the hidden strings
' (page names, groups, the hide/show prefixes) stays empty.
Namespace Global.Strings
    Public NotInheritable Class StringPool
        Public Shared Function ReadString(offset As Integer) As String
            Return "S" & offset
        End Function
    End Class
End Namespace
