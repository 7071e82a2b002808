Imports SettingsSecurity

''' <summary>The Control Panel tab's jobs, behind the registration check.</summary>
Public Class ControlPanelTabTests
    Implements IDisposable

    Private Const Mouse As String = "{0d1e2f30-0000-4000-8000-000000000001}"
    Private Const Tasks As String = "{0d1e2f30-0000-4000-8000-000000000002}"
    Private ReadOnly form As frmMain

    ''' <summary>
    ''' Each fixture writes its registry data before starting the form: it puts Test.Tasks in the
    ''' DisallowCPL list and adds two items. This is why the Tasks row can be expected to be red on
    ''' the first look. The final argument of the Tasks item, "control tasks", is the command line
    ''' the Run test expects.
    ''' </summary>
    Public Sub New()
        SetDisallowCPL(1, "Test.Tasks")
        AddItem(Mouse, "Mouse", "Test.Mouse", "3,8")
        AddItem(Tasks, "Tasks", "Test.Tasks", "", "", "control tasks")
        form = StartForm()
        form.SuperTabControl1.SelectedTabIndex = 1
        Pump(50)
    End Sub

    ''' <summary>
    ''' xUnit builds a new instance for each test and disposes it afterwards. Each test therefore
    ''' gets fresh items and policy, and the form is finished before its registry entries are
    ''' removed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Finish(form)
        RemoveItem(Mouse)
        RemoveItem(Tasks)
        ClearPolicy()
    End Sub

    ''' <summary>
    ''' The selected row is returned so a test can read its colour after a change, as the Hide test
    ''' does.
    ''' </summary>
    Private Function SelectItem(guid As String) As ListViewItem
        Dim item As ListViewItem = FindItem(form.livControlPanel, guid)
        item.Selected = True
        Pump(50)
        Return item
    End Function

    <Fact>
    Public Sub ListsEachItemWithItsColumnsGroupAndPolicyColour()
        Dim mouseItem As ListViewItem = FindItem(form.livControlPanel, Mouse)
        ' Sub-items 4 and 5 hold the name and the "3,8" value given to AddItem. The group comes
        ' from that value: "3,8" groups under "3", and the empty value of Tasks groups under "0".
        Assert.Equal({"Mouse", "Test.Mouse", "3,8"}, {mouseItem.Text, mouseItem.SubItems(4).Text, mouseItem.SubItems(5).Text})
        Assert.Equal("3", mouseItem.Group.Name)
        Assert.NotEqual(Color.Red, mouseItem.BackColor)
        Dim tasksItem As ListViewItem = FindItem(form.livControlPanel, Tasks)
        Assert.Equal(Color.Red, tasksItem.BackColor)
        Assert.Equal(Color.White, tasksItem.ForeColor)
        Assert.Equal("0", tasksItem.Group.Name)
    End Sub

    <Fact>
    Public Sub RunStartsAnItemByNameAndAHiddenOneByItsCommandLine()
        SelectItem(Mouse)
        form.btnXExecuteCP.PerformClick()
        ' A listed item is expected to run as "control.exe /name" with its name. The Tasks row,
        ' hidden by policy, is expected to run with its own command line instead.
        Assert.True(LogHas("control.exe /name Test.Mouse"))
        SelectItem(Tasks)
        form.btnXExecuteCP.PerformClick()
        Assert.True(LogHas("control tasks"))
    End Sub

    <Fact>
    Public Sub HideListsTheItemInDisallowCPLAndAddTakesItOut()
        SelectItem(Mouse)
        ' The Hide button's Tag is "Block" for a visible row and "Add" for a row in the list. The
        ' first click must put Test.Mouse among the DisallowCPL values, which are compared by
        ' data, not by name.
        Assert.Equal("Block", form.btnXHideCP.Tag)
        form.btnXHideCP.PerformClick()
        Dim list As RegistryKey = Registry.CurrentUser.OpenSubKey(PolicyKey & "DisallowCPL")
        Assert.Contains("Test.Mouse", list.GetValueNames().Select(Function(n) CStr(list.GetValue(n))))
        Assert.Equal(Color.Red, SelectItem(Mouse).BackColor)
        Assert.Equal("Add", form.btnXHideCP.Tag)
        form.btnXHideCP.PerformClick()
        Assert.NotEqual(Color.Red, FindItem(form.livControlPanel, Mouse).BackColor)
        ' Taking the item out of the list is expected to restart Explorer.
        Assert.True(LogHas("explorer.exe"))
    End Sub

    <Fact>
    Public Sub DeleteAsksWithTheItemsNameAndOnYesRemovesItsLink()
        SelectItem(Mouse)
        ' Answering No must leave the item's namespace key in place. The question fills the quotes
        ' of MN_Tip_Advice with the name, giving "Delete 'Mouse' from the Control Panel?".
        AnswerMessageBox("No", Sub() form.btnXDeleteCP.PerformClick())
        Assert.NotNull(Registry.LocalMachine.OpenSubKey(NameSpaceKey & Mouse))
        SelectItem(Mouse)
        Dim question As String = AnswerMessageBox("Yes", Sub() form.btnXDeleteCP.PerformClick())
        Assert.Equal("Delete 'Mouse' from the Control Panel?", question)
        Assert.Null(Registry.LocalMachine.OpenSubKey(NameSpaceKey & Mouse))
        Assert.Null(FindItem(form.livControlPanel, Mouse))
    End Sub

    <Fact>
    Public Sub EachAddMenuEntryAddsItsItem()
        ' The Finally block removes these items even when an assertion fails. The ?. operator
        ' turns a missing row into a failed Equal instead of a NullReferenceException.
        Dim added As New Dictionary(Of String, String) From {
            {"{7A9D77BD-5403-11d2-8785-2E0420524153}", "Advanced User Accounts"}, {"{35DE0A78-93EA-42F6-A1C7-FB36014B1F9F}", "Local Group Policy Editor"},
            {"{A63BDC91-98D5-4175-AA4A-0AB5D568045F}", "Registry Editor"}, {"{48AA7631-185C-4211-B4FE-0180E340604E}", "System Configuration"},
            {"{7B81BE6A-CE2B-4676-A29E-EB907A5126C5}", "Services"}, {"{ED7BA470-8E54-465E-825C-99712043E01C}", "All Tasks"}}
        Try
            form.btnXAddCP.PerformClick()
            For Each entry As ToolStripItem In form.btnXAddCP.DropDownMenu.Items
                entry.PerformClick()
            Next
            For Each pair As KeyValuePair(Of String, String) In added
                Assert.Equal(pair.Value, FindItem(form.livControlPanel, pair.Key)?.Text)
            Next
        Finally
            For Each guid As String In added.Keys
                RemoveItem(guid)
            Next
        End Try
    End Sub

    <Fact>
    Public Sub TurningControlPanelOffWritesThePolicyAndDisablesTheTabs()
        ' Checking the box must write NoControlPanel = 1 for the current user, disable the tab and
        ' show M_Blocked. A second form must start with the box checked.
        form.cbNoControlPanel.Checked = True
        Assert.Equal(1, Registry.CurrentUser.OpenSubKey(PolicyKey).GetValue("NoControlPanel"))
        Assert.False(form.btnXRefreshCP.Enabled OrElse form.livControlPanel.Enabled OrElse form.SuperTabControlPanel1.Enabled)
        Assert.Equal(W10MPCL.MultiLanguage.M_Blocked, ToastText(form))
        Dim again As frmMain = StartForm()
        Assert.True(again.cbNoControlPanel.Checked)
        Finish(again)
        form.cbNoControlPanel.Checked = False
        ' The default of 0 lets both a removed value and a value of 0 pass.
        Assert.False(Registry.CurrentUser.OpenSubKey(PolicyKey).GetValue("NoControlPanel", 0) = 1)
        Assert.True(form.btnXRefreshCP.Enabled AndAlso form.SuperTabControlPanel1.Enabled)
    End Sub

    <Fact>
    Public Sub OpenControlPanelRunsControl()
        form.btnXOpenCP.PerformClick()
        Assert.True(LogHas("control"))
    End Sub
End Class
