' Stand-in for W10MPCL.MyClsIcon, W10MPCL.GetResourceStringFromFile and W10MPCL.MyClsRegex.
' Only Windows can read icons and strings out of DLL/EXE resources (ExtractIconEx, shell32.dll,
' SHLoadIndirectString): here those fail as Windows does when a resource can't be had, with
' Nothing or "", never a made-up value. Icons in .ico files and the text work is done for real.
Namespace W10MPCL
    Public NotInheritable Class MyClsRegex
        Private Sub New()
        End Sub

        ''' <summary>True for a braced GUID, "{8-4-4-4-12}" hexadecimal digits.</summary>
        Public Shared Function IsGUID(Value As String) As Boolean
            Return Value IsNot Nothing AndAlso System.Text.RegularExpressions.Regex.IsMatch(Value, "^\{[0-9A-Fa-f]{8}(-[0-9A-Fa-f]{4}){3}-[0-9A-Fa-f]{12}\}\z")
        End Function
    End Class

    Public NotInheritable Class MyClsIcon
        Private Sub New()
        End Sub

        ''' <summary>"path,index" (environment variables expanded) → {path, index}; with no comma → {path}.</summary>
        Public Shared Function SplitPathIndex(PathIndex As String) As String()
            Dim s As String = Environment.ExpandEnvironmentVariables(If(PathIndex, "")).Trim()
            Dim i As Integer = s.LastIndexOf(","c)
            If i < 0 Then Return {s.Trim(""""c)}
            Return {s.Substring(0, i).Trim().Trim(""""c), s.Substring(i + 1).Trim()}
        End Function

        ''' <summary>The icon at Index of the file, Size pixels scaled to the DPI. Only .ico files can be read here
        ''' (index 0); icons inside DLL/EXE resources need Windows, so those give Nothing.</summary>
        Public Shared Function ExtractSpecifiedSizeIconByDPI(FileName As String, Index As Integer, Size As Integer) As Icon
            Try
                If Index = 0 AndAlso IO.Path.GetExtension(FileName).ToLowerInvariant() = ".ico" AndAlso IO.File.Exists(FileName) Then
                    Dim px As Integer = CInt(Math.Round(Size * FormSetting.GetScalingFactor()))
                    Return New Icon(FileName, px, px)
                End If
            Catch ex As Exception
            End Try
            Return Nothing
        End Function

        ''' <summary>An icon of Windows' shell32.dll as an image: needs Windows, so Nothing here.</summary>
        Public Shared Function GetSystemShell32DLLImageByDPI(Index As Integer, Size As Integer) As Image
            Return Nothing
        End Function
    End Class

    Public NotInheritable Class GetResourceStringFromFile
        Private Sub New()
        End Sub

        ''' <summary>The string an indirect string "@file,-id" names: read from a DLL's resources by Windows, so "" here.</summary>
        Public Shared Function GetResourceFromIndirectString(IndirectString As String) As String
            Return ""
        End Function
    End Class
End Namespace
