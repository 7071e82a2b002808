' Stand-in for W10MPCL.DetectWindowsVersion, W10MPCL.InstanceRunning and W10MPCL.RegisterPWDOK:
' the start-up checks src/ makes, written from its calls.
Namespace W10MPCL
    Public NotInheritable Class DetectWindowsVersion
        Private Sub New()
        End Sub

        ''' <summary>Windows 10 or later. A program without a manifest is told 6.2 on Windows 10, so the
        ''' registry's CurrentMajorVersionNumber (present from Windows 10 on) is read as well.</summary>
        Public Shared Function WindowsVersionOK() As Boolean
            If Environment.OSVersion.Platform <> PlatformID.Win32NT Then Return False
            If Environment.OSVersion.Version.Major >= 10 Then Return True
            Try
                Return CInt(Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion", "CurrentMajorVersionNumber", 0)) >= 10
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>The culture name of the installed OS user interface, e.g. "en-US" ("" for the invariant culture).</summary>
        Public Shared Function GetInstalledOSCulture() As String
            Return Globalization.CultureInfo.InstalledUICulture.Name
        End Function
    End Class

    Public NotInheritable Class InstanceRunning
        Private Sub New()
        End Sub

        ''' <summary>True when another process runs this same program. Under Mono the other instances show as
        ''' "mono"/"mono-sgen", so there the program file is looked for on their command line (/proc).</summary>
        Public Shared Function InstanceRunning() As Boolean
            Try
                Dim current As Process = Process.GetCurrentProcess()
                Dim program As String = Reflection.Assembly.GetEntryAssembly().Location
                For Each p As Process In Process.GetProcesses()
                    If p.Id <> current.Id AndAlso (p.ProcessName = current.ProcessName OrElse p.ProcessName.StartsWith("mono")) AndAlso RunsProgram(p, program) Then Return True
                Next
            Catch ex As Exception
            End Try
            Return False
        End Function

        Private Shared Function RunsProgram(p As Process, program As String) As Boolean
            Try
                Dim cmdline As String = "/proc/" & p.Id & "/cmdline"
                If IO.File.Exists(cmdline) Then
                    For Each arg As String In IO.File.ReadAllText(cmdline).Split(ChrW(0))
                        If arg <> "" AndAlso String.Equals(IO.Path.GetFileName(arg), IO.Path.GetFileName(program), StringComparison.OrdinalIgnoreCase) AndAlso
                           (Not IO.Path.IsPathRooted(arg) OrElse String.Equals(IO.Path.GetFullPath(arg), program)) Then Return True
                    Next
                    Return False
                End If
                Return String.Equals(p.MainModule.FileName, Process.GetCurrentProcess().MainModule.FileName, StringComparison.OrdinalIgnoreCase)
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Class

    Public NotInheritable Class RegisterPWDOK
        Private Sub New()
        End Sub

        ''' <summary>The registration check. It stays in force: this stand-in has no registration to
        ''' check against, so it always refuses, whatever the settings, files, date or arguments.</summary>
        Public Shared Function RegisteredAndPasswordOK(Owner As Form) As Boolean
            Return False
        End Function
    End Class
End Namespace
