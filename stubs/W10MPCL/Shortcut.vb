' Stand-in for W10MPCL.Shortcut: writes Internet Shortcut (.url) files, as src/ asks for.
' A shell link (.lnk) is written by Windows' IShellLink only, so other types fail (False).
Namespace W10MPCL
    Public NotInheritable Class Shortcut
        Private Sub New()
        End Sub

        ''' <summary>For ShortcutType "URL", writes FileName as an Internet Shortcut to Target with its icon;
        ''' True once written; a file that can't be written throws. Arguments, WorkingDirectory, HotKey,
        ''' WindowStyle and RunAsAdministrator belong to shell links and don't apply to it.</summary>
        Public Shared Function CreateShortcut(FileName As String, ShortcutType As String, Target As String, IconFile As String, IconIndex As Integer,
                                              Arguments As String, WorkingDirectory As String, HotKey As Keys, WindowStyle As ProcessWindowStyle,
                                              RunAsAdministrator As Boolean) As Boolean
            If Not String.Equals(ShortcutType, "URL", StringComparison.OrdinalIgnoreCase) Then Return False
            IO.File.WriteAllText(FileName, "[InternetShortcut]" & vbCrLf & "URL=" & Target & vbCrLf &
                                 "IconFile=" & IconFile & vbCrLf & "IconIndex=" & IconIndex & vbCrLf)
            Return True
        End Function
    End Class
End Namespace
