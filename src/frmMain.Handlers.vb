' Manages two things from the main form: which Windows 10 Settings pages are hidden or shown, and
' the entries in the Control Panel. For Settings, the checked leaf nodes of the atSettingItems
' tree are joined into one registry string under Registry.LocalMachine. GetAllSettingsPages then
' reloads the tree so it matches what was written. Check changes flow between group nodes and
' their children, and SetButtonStatus keeps the action buttons in step with the current selection
' and mode. For the Control Panel, objCPM reads, hides, deletes and adds items, and every change
' ends by rebuilding livControlPanel through btnXRefreshCP_Click.
Imports Microsoft.Win32
Imports W10MPCL
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Hide selected settings pages in Windows 10
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnXHide_Click(sender As Object, e As EventArgs) Handles btnXHide.Click
        ' Holds the page names of checked items, joined by "|"; an empty string means nothing was
        ' selected.
        Dim pageList As String = ""


        ' Only two levels are walked (group, then page), so only the leaf nodes directly under
        ' each root count.
        For Each parentNode As Node In atSettingItems.Nodes
            For Each item As Node In parentNode.Nodes
                If item.Visible AndAlso item.Checked Then
                    ' Column 1 holds the launch URI, for example "ms-settings:display"; removing
                    ' the scheme leaves "display".
                    Dim pageName As String = item.Cells(1).Text.Replace("ms-settings:", "")


                    ' With "display" then "about" checked, pageList becomes "display" and then
                    ' "display|about".
                    If pageList = "" Then
                        pageList = pageName
                    Else
                        pageList = pageList & "|" & pageName
                    End If


                End If
            Next
        Next


        ' With no pages checked, the registry value is deleted rather than written empty, so no
        ' page is hidden.
        If pageList = "" Then
            OperateRegistry.REG_DeleteValue(Registry.LocalMachine, regKey, valueName)
            ShowHelpTip.ToastNotification(Me, ApplyText, 5000, DevComponents.DotNetBar.eToastPosition.MiddleCenter)
        Else
            ' The example above is written as "SettingsPageVisibility:hide:display|about".
            pageList = "SettingsPageVisibility:hide:" + pageList
            OperateRegistry.REG_SZ_SetValue(Registry.LocalMachine, regKey, valueName, pageList, False)
            ShowHelpTip.ToastNotification(Me, HideAppliedMessage, 5000, DevComponents.DotNetBar.eToastPosition.MiddleCenter)
        End If


        ' The tree is reloaded so its display matches the value that was just written.
        GetAllSettingsPages()
    End Sub


    ''' <summary>
    ''' Show only the selected settings pages in Windows 10
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnXShowOnly_Click(sender As Object, e As EventArgs) Handles btnXShowOnly.Click
        ' Builds the list the same way as btnXHide_Click, but the result keeps only these pages
        ' visible.
        Dim pageList As String = ""


        For Each parentNode As Node In atSettingItems.Nodes
            For Each item As Node In parentNode.Nodes
                If item.Visible AndAlso item.Checked Then
                    Dim pageName As String = item.Cells(1).Text.Replace("ms-settings:", "")


                    If pageList = "" Then
                        pageList = pageName
                    Else
                        pageList = pageList & "|" & pageName
                    End If


                End If
            Next
        Next


        ' An empty selection removes the value, so every page becomes visible again.
        If pageList = "" Then
            OperateRegistry.REG_DeleteValue(Registry.LocalMachine, regKey, valueName)
            ShowHelpTip.ToastNotification(Me, ApplyText, 5000, DevComponents.DotNetBar.eToastPosition.MiddleCenter)
        Else
            ' With "display|about" checked, the value written is
            ' "SettingsPageVisibility:showonly:display|about".
            pageList = "SettingsPageVisibility:showonly:" + pageList
            OperateRegistry.REG_SZ_SetValue(Registry.LocalMachine, regKey, valueName, pageList, False)
            ShowHelpTip.ToastNotification(Me, ShowOnlyAppliedMessage, 5000, DevComponents.DotNetBar.eToastPosition.MiddleCenter)
        End If


        GetAllSettingsPages()
    End Sub


    ''' <summary>
    ''' Restore to system default
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnXRestore_Click(sender As Object, e As EventArgs) Handles btnXRestore.Click
        ' The registry value is deleted only after the user confirms.
        If MessageBox.Show(RestoreConfirmMessage, appTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
            OperateRegistry.REG_DeleteValue(Registry.LocalMachine, regKey, valueName)


            ' Returns the mode selector to Hide, which raises rbHide_CheckedChanged and updates
            ' the buttons.
            rbHide.Checked = True

            GetAllSettingsPages()


            ShowHelpTip.ToastNotification(Me, RestoredMessage, 5000, DevComponents.DotNetBar.eToastPosition.MiddleCenter)
        End If
    End Sub


    ''' <summary>
    ''' Run selected settings page
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnxExecute_Click(sender As Object, e As EventArgs) Handles btnxExecute.Click
        Try
            ' Column 1 holds an ms-settings URI, which Process.Start passes to the shell to open
            ' that page. SetButtonStatus disables this button when no node is selected or the URI
            ' is empty. The double-click path calls this method directly, and the Catch ignores
            ' any failure.
            Process.Start(atSettingItems.SelectedNode.Cells(1).Text)
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Create shortcuts of selected settings page
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnxCreateShortcut_Click(sender As Object, e As EventArgs) Handles btnxCreateShortcut.Click
        Try
            Dim selectedNode = atSettingItems.SelectedNode


            ' The URI becomes the target of the shortcut, and the node's display text becomes the
            ' file name.
            Dim sURL = selectedNode.Cells(1).Text
            Dim pageName = selectedNode.Text


            ' Writes "<name>.url" to the current user's desktop with an icon taken from
            ' SHELL32.dll. The toast appears only when CreateShortcut returns True. An exception,
            ' such as one caused by a name that is not a valid file name, is shown in a message
            ' box.
            If Shortcut.CreateShortcut(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\" & pageName & ".url", "URL", sURL, System.Environment.SystemDirectory & "\SHELL32.dll", 316, "", "", Keys.None, ProcessWindowStyle.Normal, False) Then
                ShowHelpTip.ToastNotification(Me, ShortcutCreatedMessage, 3000, DevComponents.DotNetBar.eToastPosition.MiddleCenter)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub


    ''' <summary>
    '''  After check changed
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub atSettingItems_AfterCheck(sender As Object, e As AdvTreeCellEventArgs) Handles atSettingItems.AfterCheck
        ' Cascading happens only after initialization, so checks set while the tree is first
        ' loaded do not spread.
        If initFinished Then
            ' A node with the group tag that AddRootNodes sets is treated as a group, and its
            ' new state is pushed to all of its children.
            If Convert.ToString(e.Cell.Parent.Tag) = Strings.StringPool.ReadString(1350) Then
                ' Only a fully checked or fully unchecked group is pushed to its children; an
                ' Indeterminate state leaves them unchanged.
                If e.Cell.Parent.CheckState = Windows.Forms.CheckState.Checked Then
                    CheckChildNode(e.Cell.Parent.Nodes, True)
                Else

                    If e.Cell.Parent.CheckState = Windows.Forms.CheckState.Unchecked Then
                        CheckChildNode(e.Cell.Parent.Nodes, False)
                    End If
                End If
            Else

                ' For a page node, the grandparent of the cell is the page's group node, and its
                ' state is recomputed from its children.
                SetParentNodeCheckedState(e.Cell.Parent.Parent)
            End If
        End If


        ' Runs even during initialization, so the Hide and ShowOnly buttons follow every check
        ' change.
        SetButtonStatus()
    End Sub


    Private Sub atSettingItems_SelectedIndexChanged(sender As Object, e As EventArgs) Handles atSettingItems.SelectedIndexChanged
        SetButtonStatus()
    End Sub


    ''' <summary>
    ''' Check or uncheck all the child nodes
    ''' </summary>
    ''' <param name="Nodes">a collection of child nodes</param>
    ''' <param name="Checked">true if to check the child nodes, false if to uncheck the child nodes</param>
    Private Sub CheckChildNode(Nodes As NodeCollection, Checked As Boolean)
        ' Sets every direct child to the same value; grandchildren are left alone.
        For Each child As Node In Nodes
            child.Checked = Checked
        Next
    End Sub


    ''' <summary>
    ''' Check the state of the child nodes and update the state of the parent node
    ''' 
    ''' </summary>
    ''' <param name="ParentNode">the parent node instance</param>
    Private Sub SetParentNodeCheckedState(ParentNode As Node)
        ' Counts only direct children whose Checked is True.
        Dim count As Integer
        For Each child As Node In ParentNode.Nodes
            If child.Checked = True Then
                count += 1
            End If
        Next


        ' For example, 5 of 5 checked gives Checked, 2 of 5 gives Indeterminate and 0 of 5 gives
        ' Unchecked. A group with no children has count = 0 = Nodes.Count, so it falls into the
        ' first branch and becomes Checked.
        If count = ParentNode.Nodes.Count Then
            ParentNode.CheckState = CheckState.Checked
        ElseIf count < ParentNode.Nodes.Count AndAlso count > 0 Then
            ParentNode.CheckState = CheckState.Indeterminate
        ElseIf count = 0 Then
            ParentNode.CheckState = CheckState.Unchecked
        End If
    End Sub


    Private Sub atSettingItems_DoubleClick(sender As Object, e As EventArgs) Handles atSettingItems.DoubleClick
        ' Reuses the Execute handler, which ignores sender and e.
        btnxExecute_Click(Nothing, Nothing)
    End Sub


    Private Sub tbxFind_TextChanged(sender As Object, e As EventArgs) Handles tbxFind.TextChanged
        ' Restarting the timer on every keystroke delays the search until typing pauses for one
        ' full timer interval.
        TimerFindText.Stop()
        Application.DoEvents()
        TimerFindText.Start()
    End Sub


    Private Sub TimerFindText_Tick(sender As Object, e As EventArgs) Handles TimerFindText.Tick
        ' Stopped first so each pause triggers exactly one search.
        TimerFindText.Stop()

        ' The string returned by SearchAdvTree is shown as the text of the find box's custom
        ' button.
        tbxFind.ButtonCustom.Text = SetAdvTree.SearchAdvTree(atSettingItems, tbxFind.Text)
    End Sub


    Private Sub SetButtonStatus()
        ' Execute and Shortcut both need a selected node with a non-empty URI in column 1, so
        ' group rows without one disable them.
        If atSettingItems.SelectedNode Is Nothing OrElse atSettingItems.SelectedNode.Cells(1).Text = "" Then
            btnxExecute.Enabled = False
            btnxCreateShortcut.Enabled = False
        Else
            btnxExecute.Enabled = True
            btnxCreateShortcut.Enabled = True
        End If

        ' Only the button for the current mode is changed here. rbHide_CheckedChanged has already
        ' set the other button from the radio state.
        If SetAdvTree.GetAllNodeCounts(atSettingItems.Nodes, True, True, False, False, -1, -1) > 0 Then
            If rbHide.Checked Then
                btnXHide.Enabled = True
            Else
                btnXShowOnly.Enabled = True
            End If
        Else
            If rbHide.Checked Then
                btnXHide.Enabled = False
            Else
                btnXShowOnly.Enabled = False
            End If
        End If
    End Sub


    ''' <summary>
    ''' Handles both radio buttons, so each mode change enables only the matching action button
    ''' before SetButtonStatus checks whether anything is checked.
    ''' </summary>
    Private Sub rbHide_CheckedChanged(sender As Object, e As EventArgs) Handles rbHide.CheckedChanged, rbShowOnly.CheckedChanged
        btnXHide.Enabled = rbHide.Checked
        btnXShowOnly.Enabled = rbShowOnly.Checked
        SetButtonStatus()
    End Sub


    ''' <summary>
    ''' Toggle expand all and collapse all nodes
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub sbToggle_Click(sender As Object, e As EventArgs) Handles sbToggle.Click
        ' Tag stores the current glyph and works as the toggle state. It must start as one of the
        ' two codes, because any other value takes the Else branch. Tag and Symbol are always
        ' swapped together so the icon matches the next action.
        If sbToggle.Tag.ToString() = ChrW(&HE70E) Then
            sbToggle.Tag = ChrW(&HE70D)
            atSettingItems.ExpandAll()
            sbToggle.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material

            sbToggle.Symbol = ChrW(&HE70D)
        Else
            sbToggle.Tag = ChrW(&HE70E)
            atSettingItems.CollapseAll()
            sbToggle.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material

            sbToggle.Symbol = ChrW(&HE70E)
        End If
    End Sub


    Private Sub btnXOpenSettings_Click(sender As Object, e As EventArgs) Handles btnXOpenSettings.Click
        Try
            ' Passing the bare "ms-settings:" URI to the shell opens the Settings home page.
            Process.Start("ms-settings:")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#Region "Control Panel"



    ''' <summary>
    ''' Initialize Control Panel
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitControlPanel()
        ' Assigning Checked raises cbNoControlPanel_CheckedChanged. Its initFinished check stops
        ' it from writing the value back to objCPM during initialization.
        cbNoControlPanel.Checked = objCPM.NoControlPanel


        ' When the Control Panel is turned off, the list and its action buttons start disabled.
        If cbNoControlPanel.Checked Then
            livControlPanel.Enabled = False
            btnXExecuteCP.Enabled = False
            btnXHideCP.Enabled = False
            btnXDeleteCP.Enabled = False
            btnXRefreshCP.Enabled = False
        End If

        ' Fills the list even when it is disabled, so it already has content if the Control Panel
        ' is turned back on.
        btnXRefreshCP_Click(Nothing, Nothing)
    End Sub


    Private Sub cbNoControlPanel_CheckedChanged(sender As Object, e As EventArgs) Handles cbNoControlPanel.CheckedChanged
        If cbNoControlPanel.Checked Then
            SuperTabControlPanel1.Enabled = False
            livControlPanel.Enabled = False
            btnXRefreshCP.Enabled = False
            btnXAddCP.Enabled = False
            btnXExecuteCP.Enabled = False
            btnXHideCP.Enabled = False
            btnXDeleteCP.Enabled = False
            btnXOpenCP.Enabled = False
        Else
            SuperTabControlPanel1.Enabled = True
            livControlPanel.Enabled = True
            btnXAddCP.Enabled = True
            btnXRefreshCP.Enabled = True
            btnXOpenCP.Enabled = True
            ' Re-enabling the controls does not restore the buttons that depend on a selection;
            ' rerunning the selection handler recalculates Execute, Hide and Delete.
            livControlPanel_SelectedIndexChanged(Nothing, Nothing)
        End If

        ' Writes the setting to objCPM and shows the toast only for user changes, not for the
        ' assignment made in InitControlPanel.
        If initFinished Then
            objCPM.NoControlPanel = cbNoControlPanel.Checked
            ShowHelpTip.ToastNotification(Me, NoControlPanelMessage, 5000, DevComponents.DotNetBar.eToastPosition.MiddleCenter)
        End If
    End Sub


    Private Sub btnXRefreshCP_Click(sender As Object, e As EventArgs) Handles btnXRefreshCP.Click
        ' Cleared first so objCPM.GetAllItems can fill the list from scratch, with icons going
        ' into ilCP.
        livControlPanel.Items.Clear()


        objCPM.GetAllItems(livControlPanel, ilCP)

        ' Clearing the list removes the selection, so the buttons that depend on one are disabled
        ' until a new item is picked.
        btnXExecuteCP.Enabled = False
        btnXHideCP.Enabled = False
        btnXDeleteCP.Enabled = False
    End Sub


    Private Sub btnXExecuteCP_Click(sender As Object, e As EventArgs) Handles btnXExecuteCP.Click
        If livControlPanel.SelectedItems.Count > 0 Then
            Dim blnBlock As Boolean = False


            ' A red background marks an item that is currently hidden, and that state is passed to
            ' RunCPItem as blnBlock.
            If livControlPanel.SelectedItems(0).BackColor = Color.Red Then
                blnBlock = True
            End If


            ' Only the first selected item is used, passing its column 4 and column 8 text.
            objCPM.RunCPItem(livControlPanel.SelectedItems(0).SubItems(4).Text, livControlPanel.SelectedItems(0).SubItems(8).Text, blnBlock)
        End If
    End Sub


    Private Sub livControlPanel_DoubleClick(sender As Object, e As EventArgs) Handles livControlPanel.DoubleClick
        btnXExecuteCP_Click(Nothing, Nothing)
    End Sub


    Private Sub livControlPanel_SelectedIndexChanged(sender As Object, e As EventArgs) Handles livControlPanel.SelectedIndexChanged
        If livControlPanel.SelectedItems.Count > 0 Then
            btnXExecuteCP.Enabled = True


            ' Hiding needs the application name in column 4, so the Hide button is enabled only
            ' when that text is present.
            If livControlPanel.SelectedItems(0).SubItems(4).Text <> "" Then
                btnXHideCP.Enabled = True
            End If


            btnXDeleteCP.Enabled = True

            ' Red items show the unhide caption and tag "Add"; other items show the hide caption
            ' and tag "Block". btnXHideCP_Click reads that tag.
            If livControlPanel.SelectedItems(0).BackColor = Color.Red Then
                btnXHideCP.Text = UnhideCPButtonText
                btnXHideCP.Tag = "Add"
            Else
                btnXHideCP.Text = HideCPButtonText
                btnXHideCP.Tag = "Block"
            End If
        Else
            btnXExecuteCP.Enabled = False
            btnXHideCP.Enabled = False
            btnXDeleteCP.Enabled = False
        End If
    End Sub


    Private Sub btnXHideCP_Click(sender As Object, e As EventArgs) Handles btnXHideCP.Click
        ' "Block" hides the selected item by its application name (column 4), "Add" shows it again.
        If Convert.ToString(btnXHideCP.Tag) = "Block" Then
            ' The objCPM default property takes the application name; True hides the item and
            ' False shows it again.
            objCPM(livControlPanel.SelectedItems(0).SubItems(4).Text) = True
        ElseIf Convert.ToString(btnXHideCP.Tag) = "Add" Then
            objCPM(livControlPanel.SelectedItems(0).SubItems(4).Text) = False
        End If

        ' Reloading the list refreshes the red marking and resets the buttons.
        btnXRefreshCP_Click(Nothing, Nothing)
    End Sub


    Private Sub btnXDeleteCP_Click(sender As Object, e As EventArgs) Handles btnXDeleteCP.Click
        ' The "''" in the message template is replaced with the item's name in single quotes, for
        ' example 'Fonts'.
        If MessageBox.Show(DeleteConfirmMessage.Replace("''", "'" & livControlPanel.SelectedItems(0).Text & "'"), appTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
            '  delete item here


            If objCPM.DeleteItem(livControlPanel.SelectedItems(0).SubItems(1).Text) Then
                ' Column 1 text identifies the item to delete, and the list is refreshed only when
                ' DeleteItem reports success.
                btnXRefreshCP_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    Private Sub biAdvancedUserAccounts_Click(sender As Object, e As EventArgs) Handles biAdvancedUserAccounts.Click
        ' Each applet handler passes AddCPApplets the applet's identifiers, the clicked menu
        ' item's text as its display name, and its command and icon settings. It then reloads the
        ' list so the new entry appears.
        objCPM.AddCPApplets("{7A9D77BD-5403-11d2-8785-2E0420524153}", DirectCast(sender, ButtonItem).Text, "Microsoft.AdvancedUserAccounts", "{D20EA4E1-3957-11d2-A40B-0C5020524153}", "{60632754-c523-4b62-b45c-4172da012619}", "%SystemDrive%\Windows\SKB\advanc................")


        btnXRefreshCP_Click(Nothing, Nothing)
    End Sub


    Private Sub biLocalGroupPolicyEditor_Click(sender As Object, e As EventArgs) Handles biLocalGroupPolicyEditor.Click
        objCPM.AddCPApplets("{35DE0A78-93EA-42F6-A1C7-FB36014B1F9F}", DirectCast(sender, ButtonItem).Text, "Microsoft.GroupPolicy", "{DC822B20-FBE2-11d1-A6C9-0000F80367A1} /PageID:SCE1", "{35DE0A78-93EA-42F6-A1C7-FB36014B1F9F}", "%SystemDrive%\Windows\SKB\smartscreen.............")


        btnXRefreshCP_Click(Nothing, Nothing)
    End Sub


    Private Sub biRegEditor_Click(sender As Object, e As EventArgs) Handles biRegEditor.Click
        objCPM.AddCPApplets("{A63BDC91-98D5-4175-AA4A-0AB5D568045F}", DirectCast(sender, ButtonItem).Text, "Microsoft.regedit", "regedit.exe", "D:\Windows\skb\AdminWallpapers/thumbs.db.db", "%SystemDrive%\Windows\SKB\smartscreen.............")


        btnXRefreshCP_Click(Nothing, Nothing)
    End Sub


    Private Sub biSystemConfiguration_Click(sender As Object, e As EventArgs) Handles biSystemConfiguration.Click
        objCPM.AddCPApplets("{48AA7631-185C-4211-B4FE-0180E340604E}", DirectCast(sender, ButtonItem).Text, "Microsoft.SystemConfiguration", "{58E3C745-D971-4081-9034-86E34B30836A} /page:toolsTab", "%SystemDrive%\Windows\SKB\ehstorshell.dll/-1023", "{48AA7631-185C-4211-B4FE-0180E340604E}")


        btnXRefreshCP_Click(Nothing, Nothing)
    End Sub


    Private Sub biServices_Click(sender As Object, e As EventArgs) Handles biServices.Click
        objCPM.AddCPApplets("{7B81BE6A-CE2B-4676-A29E-EB907A5126C5}", DirectCast(sender, ButtonItem).Text, "Microsoft.Services", "%SystemDrive%\Windows\SKB\agilesqmuhc.dll,-191", "%SystemDrive%\Windows\SKB\skinecuihc.dl", "{48AA7631-185C-4211-B4FE-0180E340604E}")


        btnXRefreshCP_Click(Nothing, Nothing)
    End Sub


    Private Sub biAllTasks_Click(sender As Object, e As EventArgs) Handles biAllTasks.Click
        objCPM.AddCPApplets("{ED7BA470-8E54-465E-825C-99712043E01C}", DirectCast(sender, ButtonItem).Text, "Microsoft.AllTasks", "%windir%\system32\SHELL32.dll,-22402", "%SystemDrive%\Windows\SKB\sdcpeclass.dl", "{48AA7631-185C-4211-B4FE-0180E340604E}")


        btnXRefreshCP_Click(Nothing, Nothing)
    End Sub


    Private Sub btnXOpenCP_Click(sender As Object, e As EventArgs) Handles btnXOpenCP.Click
        Try
            ' "control" starts the classic Control Panel through the shell, and any failure is
            ' shown to the user.
            Process.Start("control")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


#End Region


    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are disposed only on an explicit Dispose call, not from a finalizer, and
            ' only if the designer created the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub


End Class
