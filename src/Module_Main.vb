' Lists the Control Panel items registered under the HKLM key named by
' My.Resources.Control_Panel_Applet_Location and joins each one with its class data under HKCR to
' fill a caller-supplied ListView and ImageList. Each row is grouped by its item's first category.
' HideCPApplet reads and edits a per-user list under the Policies key, and GetAllItems uses it to
' mark hidden rows. RunCPItem, DeleteItem, AddCPApplets and NoControlPanel work on the same
' registry locations, so their changes show only when the list is loaded again. Module_Main
' supplies the entry point that starts frmMain.
Imports W10MPCL
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Has no fields; every member reads or writes the registry directly, so any instance behaves
    ''' the same as any other.
    ''' </summary>
    Public Class ControlPanelManager
        ''' <summary>
        ''' Appends rows without clearing, so loading twice into the same ListView and ImageList
        ''' duplicates them. Row subitems follow the CPApplet slots: 0 display name, 1 class ID, 2
        ''' InfoTip, 3 LocalizedString, 4 System.ApplicationName, 5 category, 6
        ''' ShowInEnterpriseView, 7 DefaultIcon, 8 CLSID subkey value.
        ''' </summary>
        Public Sub GetAllItems(ByVal ListViewName As ListView, ByVal ImageListName As ImageList)
            ' Reassigned for every item that reaches the ListView, so a value never carries over
            ' from an earlier item.
            Dim blnHidden As Boolean
            ' An item that can't be read is skipped with its error shown, and the listing goes
            ' on; an error reading the NameSpace key itself is shown and ends the listing.
            Try
                Using CPAppletsKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(My.Resources.Control_Panel_Applet_Location)
                If CPAppletsKey IsNot Nothing Then
                    ' Each subkey name is a candidate class ID; names that fail IsGUID are skipped
                    ' without a message.
                    For Each ClassID As String In CPAppletsKey.GetSubKeyNames()
                        Try
                        ' Nine slots, indexes 0 to 8; slots not read below stay Nothing.
                        Dim CPApplet(8) As String
                        If W10MPCL.MyClsRegex.IsGUID(ClassID) Then
                            CPApplet(1) = ClassID
                            Using CPAppletKey As Microsoft.Win32.RegistryKey = CPAppletsKey.OpenSubKey(ClassID)
                            If CPAppletKey IsNot Nothing Then
                                ' Serves both as the filter (an empty default value skips the
                                ' item) and as the fallback display name.
                                Dim ClassTitle As String = CPAppletKey.GetValue("", "").ToString
                                If ClassTitle <> "" Then
                                    ' An item with no matching class key under HKCR is skipped
                                    ' silently, not reported.
                                    Using CPAppletClassKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(My.Resources.CLSID + ClassID)
                                    If CPAppletClassKey IsNot Nothing Then
                                        CPApplet(2) = CPAppletClassKey.GetValue("InfoTip", "").ToString
                                        CPApplet(3) = CPAppletClassKey.GetValue("LocalizedString", "").ToString
                                        CPApplet(4) = CPAppletClassKey.GetValue("System.ApplicationName", "").ToString
                                        ' Opens the policy keys again for every item.
                                        blnHidden = HideCPApplet(CPApplet(4))

                                        CPApplet(5) = CPAppletClassKey.GetValue("System.ControlPanel.Category", "").ToString
                                        CPApplet(6) = CPAppletClassKey.GetValue("ShowInEnterpriseView", "").ToString
                                        Using CPAppletIconKey As Microsoft.Win32.RegistryKey = CPAppletClassKey.OpenSubKey("DefaultIcon")
                                        If CPAppletIconKey IsNot Nothing Then
                                            CPApplet(7) = CPAppletIconKey.GetValue("", "").ToString
                                        End If
                                        End Using
                                        Using CPAppletCommandKey As Microsoft.Win32.RegistryKey = CPAppletClassKey.OpenSubKey("CLSID")
                                        If CPAppletCommandKey IsNot Nothing Then
                                            CPApplet(8) = CPAppletCommandKey.GetValue("", "").ToString
                                        End If
                                        End Using
                                        ' Only an indirect string starting with My.Resources.At is
                                        ' resolved; a plain LocalizedString is never used as the
                                        ' display name.
                                        If CPApplet(3) <> "" AndAlso CPApplet(3).StartsWith(My.Resources.At) Then
                                            CPApplet(0) = GetResourceStringFromFile.GetResourceFromIndirectString(CPApplet(3))
                                        End If
                                        ' In VB, Nothing = "" is True, so this covers both an
                                        ' unresolved slot and a resolved string that came back
                                        ' empty.
                                        If CPApplet(0) = "" Then
                                            CPApplet(0) = ClassTitle
                                        End If
                                        ' Groups is looked up by key, so a group with that key
                                        ' must already exist in the ListView; an unmatched key
                                        ' leaves the item without a group.
                                        Dim item As New ListViewItem(CPApplet, ListViewName.Groups(GetFirstCategory(CPApplet(5))))
                                        ' A plain InfoTip stays only in subitem 2 and gives no
                                        ' tooltip.
                                        If CPApplet(2) <> "" AndAlso CPApplet(2).StartsWith(My.Resources.At) Then
                                            item.ToolTipText = GetResourceStringFromFile.GetResourceFromIndirectString(CPApplet(2))
                                        End If

                                        ' If the index part is not numeric, Convert.ToInt32
                                        ' throws and the item is skipped with its error shown.
                                        ' An item without an icon keeps the default
                                        ' ImageIndex.
                                        Dim IconPathIndex() As String = W10MPCL.MyClsIcon.SplitPathIndex(CPApplet(7))
                                        ' Only a two-part result is used; any other shape leaves
                                        ' the item without an added icon.
                                        If IconPathIndex.Length = 2 Then
                                            Dim ico As Icon = W10MPCL.MyClsIcon.ExtractSpecifiedSizeIconByDPI(IconPathIndex(0), Convert.ToInt32(IconPathIndex(1)), 32)
                                            If ico IsNot Nothing Then
                                                ImageListName.Images.Add(ico)
                                                ' The new icon is always last in the ImageList, so
                                                ' Count - 1 is its index; the ImageList grows by one
                                                ' for each item with an icon.
                                                item.ImageIndex = ImageListName.Images.Count - 1
                                            End If
                                        End If
                                        ' Hidden items are shown with white text on red.
                                        If blnHidden Then
                                            item.BackColor = Color.Red
                                            item.ForeColor = Color.White
                                        End If
                                        ListViewName.Items.Add(item)
                                    End If
                                    End Using
                                End If
                            End If
                            End Using
                        End If
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                    Next
                End If
                End Using
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Returns the first comma-separated category, for example "3,8" gives "3". An empty
        ''' value and My.Resources.NoCategory give My.Resources.Others.
        ''' </summary>
        Private Function GetFirstCategory(ByVal Category As String) As String
            Dim Group As String = My.Resources.Others
            If Category <> "" Then
                ' For ",8" the first part is empty, so the group stays Others rather than becoming
                ' "8".
                Dim FirstCategory As String = Category.Split(","c)(0)
                If FirstCategory <> "" Then
                    Group = FirstCategory
                    If Group = My.Resources.NoCategory Then
                        Group = My.Resources.Others
                    End If
                End If
            End If
            Return Group
        End Function


        ''' <summary>
        ''' A hidden item, or one without an application name, falls back to CommandLine; when both
        ''' are empty nothing runs.
        ''' </summary>
        Public Sub RunCPItem(ByVal ApplicationName As String, ByVal CommandLine As String, ByVal Hidden As Boolean)
            Try
                If ApplicationName <> "" AndAlso Not Hidden Then
                    ' Path and argument are built by plain concatenation, so any separator must
                    ' come from the resource strings.
                    Process.Start(Environment.SystemDirectory + My.Resources.ControlExe, My.Resources.NameSwitch + ApplicationName)
                ElseIf CommandLine <> "" Then
                    ' Shell returns without waiting for the started program.
                    Shell(CommandLine)
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' As the Default property, it can be read as manager(name). The getter swallows every
        ''' error and reports False.
        ''' </summary>
        Default Public Property HideCPApplet(ByVal ApplicationName As String) As Boolean
            Get
                Try
                    Using PolicyKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(My.Resources.Software_Microsoft_Windows + My.Resources.CurrentVersion + My.Resources.Policies)
                    ' The per-user list is consulted only when the DisallowCPL flag under
                    ' Policies equals My.Resources._1. Otherwise every item reads as not
                    ' hidden.
                    If PolicyKey IsNot Nothing AndAlso PolicyKey.GetValue(My.Resources.DisallowCPL, "").ToString = My.Resources._1 Then
                        ' If the flag is set but this subkey is absent, the loop's exception is
                        ' swallowed and the item reads as not hidden.
                        Using CPLKey As Microsoft.Win32.RegistryKey = PolicyKey.OpenSubKey(My.Resources.DisallowCPL)
                        For Each ValueName As String In CPLKey.GetValueNames()
                            ' Matches the value data, not the value name, ignoring case.
                            If CPLKey.GetValue(ValueName, "").ToString.ToLower = ApplicationName.ToLower Then
                                Return True
                            End If
                        Next
                        End Using
                    End If
                    End Using
                Catch ex As Exception

                End Try
                Return False
            End Get
            Set(value As Boolean)
                Try
                    ' CreateSubKey opens the list writable and creates the path when it is
                    ' missing.
                    Using CPLKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(My.Resources.Software_Microsoft_Windows + My.Resources.CurrentVersion + My.Resources.Policies + My.Resources.DisallowCPL)
                    If CPLKey IsNot Nothing Then
                        If value Then
                            ' Searches upward from count + 1 for an unused numeric name; with
                            ' names "1", "2", "4" it tries "4", finds it taken, and writes "5".
                            ' Existing entries are not checked, so hiding an item twice adds two
                            ' entries.
                            Dim NewValueNumber As Int32 = CPLKey.GetValueNames().Length + 1
                            While CPLKey.GetValue(NewValueNumber.ToString()) IsNot Nothing
                                NewValueNumber += 1
                            End While
                            CPLKey.SetValue(NewValueNumber.ToString(), ApplicationName)
                            ' The flag is written as an Int32, so it is stored as a DWORD of 1.
                            Using PolicyKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(My.Resources.Software_Microsoft_Windows + My.Resources.CurrentVersion + My.Resources.Policies, True)
                            If PolicyKey IsNot Nothing Then
                                PolicyKey.SetValue(My.Resources.DisallowCPL, 1)
                            End If
                            End Using
                        Else
                            ' Removes every matching entry, duplicates included, but leaves the
                            ' DisallowCPL flag set; GetValueNames returns an array, so deleting
                            ' inside the loop does not alter the names being iterated.
                            For Each ValueName As String In CPLKey.GetValueNames()
                                If CPLKey.GetValue(ValueName).ToString.ToLower = ApplicationName.ToLower Then
                                    CPLKey.DeleteValue(ValueName, False)
                                End If
                            Next
                        End If
                    End If
                    End Using
                    ' Runs after both hiding and unhiding, and is skipped when an earlier step
                    ' throws.
                    W10MPCL.RefreshSettings.RestartExplorer()
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End Set
        End Property

        ''' <summary>
        ''' Deletes only the NameSpace link under HKLM; the class data under HKCR stays. Any error,
        ''' or a refused permission change, gives False.
        ''' </summary>
        Public Function DeleteItem(ByVal ClassID As String) As Boolean
            Try
                ' OrElse means the permission change is tried only when the first check fails.
                If W10MPCL.RegistryPermission.CanDeleteRegistryKey(Microsoft.Win32.Registry.LocalMachine, My.Resources.Software_Microsoft_Windows_CurrentVersion_Explorer_ControlPanel_NameSpace + ClassID) OrElse W10MPCL.RegistryPermission.ChangeRegistryKeyPermission(Microsoft.Win32.Registry.LocalMachine, My.Resources.Software_Microsoft_Windows_CurrentVersion_Explorer_ControlPanel_NameSpace + ClassID, False, True) Then
                    ' With False, a missing key raises no error, so an already absent item still
                    ' returns True.
                    Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(My.Resources.Software_Microsoft_Windows_CurrentVersion_Explorer_ControlPanel_NameSpace + ClassID, False)
                    Return True
                End If
            Catch ex As Exception
            End Try
            Return False
        End Function

        ''' <summary>
        ''' Both directions go through the shared DWORD helpers, and reading falls back to False.
        ''' </summary>
        Public Property NoControlPanel As Boolean
            Get
                Return W10MPCL.OperateRegistry.REG_DWORD_Boolean_GetValue(Microsoft.Win32.Registry.CurrentUser, My.Resources.Software_Microsoft_Windows + My.Resources.CurrentVersion + My.Resources.Policies, My.Resources.NoControlPanel, False, False)
            End Get
            Set(value As Boolean)
                W10MPCL.OperateRegistry.REG_DWORD_Boolean_SetValue(Microsoft.Win32.Registry.CurrentUser, My.Resources.Software_Microsoft_Windows + My.Resources.CurrentVersion + My.Resources.Policies, My.Resources.NoControlPanel, value, True, False)
            End Set
        End Property


        ''' <summary>
        ''' Writes the class under HKCR and then the NameSpace link under HKLM; GetAllItems lists
        ''' the result only if both exist and Title is not empty. No System.ApplicationName is
        ''' written, so slot 4 of such an item is empty. There is no Try here, so a failed write
        ''' reaches the caller and may leave the HKCR part already written.
        ''' </summary>
        Public Sub AddCPApplets(ByVal ClassID As String, Title As String, InfoTip As String, Icon As String, CommandLine As String, Optional Category As String = "-1")
            Using CPAppletKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey(My.Resources.CLSID + ClassID)
            If CPAppletKey IsNot Nothing Then
                CPAppletKey.SetValue("", Title)
                CPAppletKey.SetValue("InfoTip", InfoTip)
                ' Category is written only when it differs from My.Resources.NoCategory.
                If Category <> My.Resources.NoCategory Then CPAppletKey.SetValue("System.ControlPanel.Category", Category)

                Using CPAppletIconKey As Microsoft.Win32.RegistryKey = CPAppletKey.CreateSubKey("DefaultIcon")
                If CPAppletIconKey IsNot Nothing Then
                    CPAppletIconKey.SetValue("", Icon)
                End If
                End Using

                ' The command goes under Shell\Open\command, while GetAllItems fills slot 8 from
                ' the CLSID subkey, so this command line is not one of the values it reads back.
                Using CPAppletCommandKey As Microsoft.Win32.RegistryKey = CPAppletKey.CreateSubKey("Shell\Open\command")
                If CPAppletCommandKey IsNot Nothing Then
                    ' ExpandString lets environment variables in CommandLine expand when the value
                    ' is read.
                    CPAppletCommandKey.SetValue("", CommandLine, Microsoft.Win32.RegistryValueKind.ExpandString)
                End If
                End Using

                ' Written last, so an error here leaves the HKCR class data in place without a
                ' link.
                Using CPAppletLink As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(My.Resources.Software_Microsoft_Windows_CurrentVersion_Explorer_ControlPanel_NameSpace + ClassID)
                If CPAppletLink IsNot Nothing Then
                    CPAppletLink.SetValue("", Title)
                End If
                End Using
            End If
            End Using

        End Sub

    End Class
End Class

Module Module_Main
    ''' <summary>
    ''' Set once, when the module is first used, from W10MPCL.SoftwareInfo.
    ''' </summary>
    Public configKeyName As String = W10MPCL.SoftwareInfo.SubProgramRegistryConfigKey
    Public appTitle As String = My.Application.Info.Title
    Sub Main()
        ' Main does nothing else, so all startup work is in SubMainStart, typed to frmMain.
        W10MPCL.FormSetting.SubMainStart(Of frmMain)()
    End Sub

End Module
