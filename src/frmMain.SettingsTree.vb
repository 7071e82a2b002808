' Fills the atSettingItems tree with one checkable node per settings page in listURI, grouped
' under fixed root nodes, and marks each page against a hide/show list read from the local-machine
' registry. GetAllSettingsPages drives the work: it creates the roots through AddRootNodes, loads
' the list through GetHideShowList, resolves each label through GetDisplayName against xmlDoc,
' then sets each root's check state from its children. GetHideShowList must run before the page
' loop because it may set rbHide or rbShowOnly, and the loop reads those buttons to pick status
' text and disabled styling.
Imports DevComponents.AdvTree
Imports Microsoft.Win32
Imports System.Xml
Imports W10MPCL
Imports Strings
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form



#Region "generate AdvTree items and Check Status"
    ''' <summary>
    ''' Rebuilds the tree from scratch inside an update bracket so the control does not redraw while
    ''' nodes are cleared and added; SetButtonStatus runs last so it sees the finished tree.
    ''' </summary>
    Private Sub GetAllSettingsPages()
        atSettingItems.BeginUpdate()
        atSettingItems.Nodes.Clear()
        ' Roots appear in the tree in the order they are created here, because AddRootNodes
        ' appends each one.
        Dim rootSessionMgr As Node = AddRootNodes(StringPool.ReadString(500))
        Dim rootSmartScreen As Node = AddRootNodes(StringPool.ReadString(551))
        Dim rootCredentialsDelegation As Node = AddRootNodes(StringPool.ReadString(600))
        Dim rootLocationProviderAdm As Node = AddRootNodes(StringPool.ReadString(645))
        Dim rootCredentialProviders As Node = AddRootNodes(StringPool.ReadString(694))
        Dim rootEAP As Node = AddRootNodes(StringPool.ReadString(759))
        Dim rootCertProp As Node = AddRootNodes(StringPool.ReadString(802))
        Dim rootAttachmentManager As Node = AddRootNodes(StringPool.ReadString(853))
        Dim rootIntlRegionalAndLanguageOptions As Node = AddRootNodes(StringPool.ReadString(908))
        Dim rootASR As Node = AddRootNodes(StringPool.ReadString(955))
        Dim rootInternetExplorer As Node = AddRootNodes(StringPool.ReadString(1014))
        Dim rootCredUI As Node = AddRootNodes(StringPool.ReadString(1061))
        Dim rootDOT3SVC As Node = AddRootNodes(StringPool.ReadString(1110))

        ' Nothing when the registry value is empty; then no page is checked, given a status or
        ' styled in the loop below.
        Dim listAdminHider As List(Of String) = GetHideShowList()  ' hide setting list in registry
        For Each UriElement As String In listURI
            Dim strGroupAndUri As String = GetGroupAndMapSubtreeName(UriElement)
            If strGroupAndUri <> "" Then
                ' Each group-and-name string is expected to hold a $ separator; for "abc$def" the
                ' group is "abc" and the name is "def", and with no separator the index 1 on the
                ' next line would throw.
                Dim strGroup As String = strGroupAndUri.Split("$"c)(0)  ' Group
                Dim strMapSubtreeName As String = strGroupAndUri.Split("$"c)(1)  ' URI
                Dim strDisplayName As String = GetDisplayName(strMapSubtreeName)
                ' Pages whose name has no entry in xmlDoc are skipped entirely.
                If strDisplayName <> "" Then
                    Dim pageNode As New Node(strDisplayName)
                    pageNode.Cells.Add(New Cell(UriElement))  ' add cell text: setting path
                    Dim strNodeStatus As String = ""
                    If listAdminHider IsNot Nothing Then
                        ' List entries are lowercased, so the URI is lowercased too after the
                        ' pooled prefix is removed, which makes the match case-insensitive.
                        If listAdminHider.Contains(UriElement.Replace(StringPool.ReadString(475), "").ToLower) Then
                            pageNode.Checked = True
                            If rbHide.Checked Then
                                strNodeStatus = HideText
                                SetAdvTree.SetNodeAsDisabledElementStyle(pageNode)
                            Else
                                strNodeStatus = ShowOnlyText
                            End If
                        Else
                            ' In show-only mode every page not on the list is greyed, the inverse
                            ' of hide mode, where listed pages are greyed.
                            If rbShowOnly.Checked Then
                                SetAdvTree.SetNodeAsDisabledElementStyle(pageNode)
                            End If
                        End If
                    End If
                    pageNode.Cells.Add(New Cell(strNodeStatus))  ' add cell text: setting status
                    pageNode.CheckBoxVisible = True
                    FormSetting.SetAdvTreeNodeHeight(pageNode)
                    ' A group that matches none of these strings leaves the node unattached, so it
                    ' never appears in the tree.
                    If strGroup = StringPool.ReadString(1159) Then
                        rootSessionMgr.Nodes.Add(pageNode)
                    ElseIf strGroup = StringPool.ReadString(1172) Then
                        rootSmartScreen.Nodes.Add(pageNode)
                    ElseIf strGroup = StringPool.ReadString(1185) Then
                        rootCredentialsDelegation.Nodes.Add(pageNode)
                    ElseIf strGroup = StringPool.ReadString(1196) Then
                        rootLocationProviderAdm.Nodes.Add(pageNode)
                    ElseIf strGroup = StringPool.ReadString(1211) Then
                        rootCredentialProviders.Nodes.Add(pageNode)
                    ElseIf strGroup = StringPool.ReadString(1242) Then
                        rootEAP.Nodes.Add(pageNode)
                    ElseIf strGroup = StringPool.ReadString(1251) Then
                        rootCertProp.Nodes.Add(pageNode)
                    ElseIf strGroup = StringPool.ReadString(1266) Then
                        rootAttachmentManager.Nodes.Add(pageNode)
                    ElseIf strGroup = StringPool.ReadString(1275) Then
                        rootIntlRegionalAndLanguageOptions.Nodes.Add(pageNode)
                    ElseIf strGroup = StringPool.ReadString(1284) Then
                        rootASR.Nodes.Add(pageNode)
                    ElseIf strGroup = StringPool.ReadString(1309) Then
                        rootInternetExplorer.Nodes.Add(pageNode)
                    ElseIf strGroup = StringPool.ReadString(1322) Then
                        rootCredUI.Nodes.Add(pageNode)
                    ElseIf strGroup = StringPool.ReadString(1337) Then
                        rootDOT3SVC.Nodes.Add(pageNode)
                    End If
                End If
            End If
        Next

        ' Only top-level roots are visited; their check state must be computed before it is
        ' tested, and a root with mixed children ends up indeterminate and gets no style.
        For Each nodeItem As Node In atSettingItems.Nodes  ' Set Nodes status
            SetParentNodeCheckedState(nodeItem)  ' Check child nodes check status and set parent nodes check status
            If nodeItem.CheckState = CheckState.Checked Then
                If rbHide.Checked Then
                    SetAdvTree.SetNodeAsDisabledElementStyle(nodeItem)
                End If
            ElseIf nodeItem.CheckState = CheckState.Unchecked Then
                If rbShowOnly.Checked Then
                    SetAdvTree.SetNodeAsDisabledElementStyle(nodeItem)
                End If
            End If
        Next
        atSettingItems.EndUpdate()
        SetButtonStatus()
    End Sub
    ''' <summary>
    ''' Each root is added to the tree before it is returned, so callers only fill in its children.
    ''' </summary>
    Private Function AddRootNodes(MapSubtreeName As String) As Node
        Dim strDisplayName As String = GetDisplayName(MapSubtreeName)
        Dim rootNode As New Node(strDisplayName)
        ' The two empty cells line up with the path and status cells that every page node carries,
        ' keeping the columns aligned.
        rootNode.Cells.Add(New Cell(""))  ' add cell text
        rootNode.Cells.Add(New Cell(""))  ' add cell text
        rootNode.Tag = StringPool.ReadString(1350)
        rootNode.CheckBoxVisible = True
        FormSetting.SetAdvTreeNodeHeight(rootNode)
        atSettingItems.Nodes.Add(rootNode)
        Return rootNode
    End Function

    ''' <summary>
    ''' Returns the InnerText of the first node selected by the XPath built around MapSubtreeName,
    ''' or an empty string when nothing matches.
    ''' </summary>
    Private Function GetDisplayName(MapSubtreeName As String) As String
        Dim l10nNodes As XmlNodeList = xmlDoc.SelectNodes(StringPool.ReadString(1359) & MapSubtreeName & StringPool.ReadString(1617))
        Dim strDisplayName As String = ""
        For Each xnTemp As XmlNode In l10nNodes
            strDisplayName = xnTemp.InnerText
            Exit For
        Next
        Return strDisplayName
    End Function

    Private Function GetHideShowList() As List(Of String)
        ' The empty default means a missing value takes the Else branch and returns Nothing.
        Dim regValue As String = OperateRegistry.REG_SZ_GetValue(Registry.LocalMachine, regKey, valueName, "")
        If regValue <> "" Then
            ' A recognised prefix selects the mode radio button and is stripped; with neither
            ' prefix the radio buttons are left as they were and the whole value is split.
            If regValue.ToLower.StartsWith(StringPool.ReadString(1692)) Then
                rbHide.Checked = True
                regValue = regValue.ToLower.Replace(StringPool.ReadString(1692), "")
            ElseIf regValue.ToLower.StartsWith(StringPool.ReadString(1703)) Then
                rbShowOnly.Checked = True
                regValue = regValue.ToLower.Replace(StringPool.ReadString(1720), "")
            End If
            Dim listValues As New List(Of String)
            ' Splitting on ; keeps empty pieces, so "a;b;" yields "a", "b" and an empty entry.
            For Each strTemp As String In regValue.Split(";"c)
                listValues.Add(strTemp.ToLower)
            Next
            Return listValues
        Else
            Return Nothing
        End If
    End Function
#End Region

End Class
