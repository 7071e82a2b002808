' Stand-in for W10MPCL's registry helpers (OperateRegistry, RegistryPermission), for
' RefreshSettings (restarting Explorer) and SoftwareInfo (this program's title and
' configuration key), written from the calls in src/.
Imports System.Security.AccessControl
Imports System.Security.Principal

Namespace W10MPCL
    ' Values on the hive passed in. The flags:
    '  REG_SZ_SetValue AsExpandString: True writes REG_EXPAND_SZ instead of REG_SZ (the key is always created).
    '  REG_DWORD_Boolean_SetValue CreateKey: create the key when missing (else a missing key writes nothing);
    '    DeleteWhenFalse: False removes the value instead of writing 0.
    '  REG_DWORD_Boolean_GetValue Inverted: the value means the opposite (0 reads True, non-zero False).
    '  A missing key or value reads as the default given; a missing value deletes silently.
    Public NotInheritable Class OperateRegistry
        Private Sub New()
        End Sub

        Public Shared Function REG_SZ_GetValue(Hive As RegistryKey, KeyName As String, ValueName As String, DefaultValue As String) As String
            Try
                Using key As RegistryKey = Hive.OpenSubKey(KeyName)
                    If key IsNot Nothing Then
                        Dim v As Object = key.GetValue(ValueName)
                        If v IsNot Nothing Then Return v.ToString
                    End If
                End Using
            Catch ex As Exception
            End Try
            Return DefaultValue
        End Function

        Public Shared Function REG_SZ_SetValue(Hive As RegistryKey, KeyName As String, ValueName As String, Value As String, AsExpandString As Boolean) As Boolean
            Try
                Using key As RegistryKey = Hive.CreateSubKey(KeyName)
                    key.SetValue(ValueName, Value, If(AsExpandString, RegistryValueKind.ExpandString, RegistryValueKind.String))
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Shared Function REG_DWORD_Boolean_GetValue(Hive As RegistryKey, KeyName As String, ValueName As String, DefaultValue As Boolean, Inverted As Boolean) As Boolean
            Try
                Using key As RegistryKey = Hive.OpenSubKey(KeyName)
                    If key IsNot Nothing Then
                        Dim v As Object = key.GetValue(ValueName)
                        If v IsNot Nothing Then Return (CLng(v) <> 0) Xor Inverted
                    End If
                End Using
            Catch ex As Exception
            End Try
            Return DefaultValue
        End Function

        Public Shared Function REG_DWORD_Boolean_SetValue(Hive As RegistryKey, KeyName As String, ValueName As String, Value As Boolean, CreateKey As Boolean, DeleteWhenFalse As Boolean) As Boolean
            Try
                Using key As RegistryKey = If(CreateKey, Hive.CreateSubKey(KeyName), Hive.OpenSubKey(KeyName, True))
                    If key Is Nothing Then Return False
                    If Not Value AndAlso DeleteWhenFalse Then
                        key.DeleteValue(ValueName, False)
                    Else
                        key.SetValue(ValueName, If(Value, 1, 0), RegistryValueKind.DWord)
                    End If
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Shared Function REG_DeleteValue(Hive As RegistryKey, KeyName As String, ValueName As String) As Boolean
            Try
                Using key As RegistryKey = Hive.OpenSubKey(KeyName, True)
                    If key IsNot Nothing Then key.DeleteValue(ValueName, False)
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Class

    ' Rights on a key. Where the registry keeps no access rules (GetAccessControl throws
    ' PlatformNotSupportedException, as under Mono) nothing denies a delete, and no rule can be changed.
    Public NotInheritable Class RegistryPermission
        Private Sub New()
        End Sub

        ''' <summary>False for a missing key; otherwise True unless a Deny rule for Delete applies to the current user or one of its groups.</summary>
        Public Shared Function CanDeleteRegistryKey(Hive As RegistryKey, KeyName As String) As Boolean
            Try
                Using key As RegistryKey = Hive.OpenSubKey(KeyName)
                    If key Is Nothing Then Return False
                    Dim rules As AuthorizationRuleCollection
                    Try
                        rules = key.GetAccessControl().GetAccessRules(True, True, GetType(SecurityIdentifier))
                    Catch ex As PlatformNotSupportedException
                        Return True
                    End Try
                    Dim current As WindowsIdentity = WindowsIdentity.GetCurrent()
                    For Each rule As RegistryAccessRule In rules
                        If rule.AccessControlType = AccessControlType.Deny AndAlso (rule.RegistryRights And RegistryRights.Delete) <> 0 AndAlso
                           (rule.IdentityReference.Equals(current.User) OrElse current.Groups.Contains(rule.IdentityReference)) Then Return False
                    Next
                    Return True
                End Using
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>Grants the current user full control on the key (ApplyToSubKeys: the rule is inherited by its subkeys;
        ''' RemoveDenyRules: the user's own Deny rules are removed first). False where it can't be done.</summary>
        Public Shared Function ChangeRegistryKeyPermission(Hive As RegistryKey, KeyName As String, ApplyToSubKeys As Boolean, RemoveDenyRules As Boolean) As Boolean
            Try
                Using key As RegistryKey = Hive.OpenSubKey(KeyName, RegistryKeyPermissionCheck.ReadWriteSubTree, RegistryRights.ReadKey Or RegistryRights.ChangePermissions)
                    If key Is Nothing Then Return False
                    Dim sec As RegistrySecurity = key.GetAccessControl()
                    Dim user As SecurityIdentifier = WindowsIdentity.GetCurrent().User
                    If RemoveDenyRules Then
                        For Each rule As RegistryAccessRule In sec.GetAccessRules(True, False, GetType(SecurityIdentifier))
                            If rule.AccessControlType = AccessControlType.Deny AndAlso rule.IdentityReference.Equals(user) Then sec.RemoveAccessRuleSpecific(rule)
                        Next
                    End If
                    sec.AddAccessRule(New RegistryAccessRule(user, RegistryRights.FullControl,
                        If(ApplyToSubKeys, InheritanceFlags.ContainerInherit, InheritanceFlags.None), PropagationFlags.None, AccessControlType.Allow))
                    key.SetAccessControl(sec)
                    Return True
                End Using
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Class

    Public NotInheritable Class RefreshSettings
        Private Sub New()
        End Sub

        ''' <summary>Ends the running Explorer and starts it again from the Windows folder, so it reads the changed policies.</summary>
        Public Shared Sub RestartExplorer()
            Try
                For Each p As Process In Process.GetProcessesByName("explorer")
                    Try
                        p.Kill()
                        p.WaitForExit(5000)
                    Catch ex As Exception
                    End Try
                Next
                Process.Start(Environment.GetFolderPath(Environment.SpecialFolder.Windows) & "\explorer.exe")
            Catch ex As Exception
            End Try
        End Sub
    End Class

    Public NotInheritable Class SoftwareInfo
        Private Sub New()
        End Sub

        ''' <summary>This program's configuration key under HKCU: "Software\" and its title.</summary>
        Public Shared ReadOnly Property SubProgramRegistryConfigKey As String
            Get
                Return "Software\" & ProgramTitle
            End Get
        End Property

        ''' <summary>The running program's AssemblyTitle, else its assembly name.</summary>
        Friend Shared Function ProgramTitle() As String
            Dim asm As Reflection.Assembly = Reflection.Assembly.GetEntryAssembly()
            If asm Is Nothing Then Return AppDomain.CurrentDomain.FriendlyName
            Dim t = DirectCast(Attribute.GetCustomAttribute(asm, GetType(Reflection.AssemblyTitleAttribute)), Reflection.AssemblyTitleAttribute)
            Return If(t IsNot Nothing AndAlso t.Title <> "", t.Title, asm.GetName().Name)
        End Function
    End Class
End Namespace
