Imports DevComponents.AdvTree
Imports SettingsSecurity

''' <summary>The Settings tab's jobs, behind the registration check.</summary>
Public Class SettingsTabTests
    Implements IDisposable

    ''' <summary>
    ''' This is the machine key whose value "W" the Hide, Show-only and Restore tests watch. Dispose
    ''' deletes the value, so each test starts without it.
    ''' </summary>
    Private Const PolicyPath As String = "SYSTEM\MAIN\MENU\SHOW"
    ''' <summary>
    ''' xUnit makes a new instance for each test, so every test gets its own form through StartForm.
    ''' The registration check stays in force, which is why the policy actions end with the M_Unauth
    ''' toast.
    ''' </summary>
    Private ReadOnly form As frmMain = StartForm()

    Public Sub Dispose() Implements IDisposable.Dispose
        Finish(form)
        ' The False argument lets this deletion pass when the test never wrote W.
        Registry.LocalMachine.CreateSubKey(PolicyPath).DeleteValue("W", False)
    End Sub

    Private Function PolicyValue() As Object
        ' CreateSubKey opens the key, or creates it when it is missing, so this read never fails.
        ' A result of Nothing means W is absent.
        Return Registry.LocalMachine.CreateSubKey(PolicyPath).GetValue("W")
    End Function

    ''' <summary>Adds a page under a group as GetAllSettingsPages builds one (the hidden pool names none here).</summary>
    Private Function AddPage(group As Node, name As String, uri As String) As Node
        ' The URI goes in the second cell and an empty third cell follows, the layout Launch and
        ' Create Shortcut read from the selected page. The check box lets the page be checked like
        ' one built by InitSettings.
        Dim page As New Node(name)
        page.Cells.Add(New Cell(uri))
        page.Cells.Add(New Cell(""))
        page.CheckBoxVisible = True
        group.Nodes.Add(page)
        Return page
    End Function

    <Fact>
    Public Sub InitSettingsRunsMakepriAndBuildsThe13Groups()
        ' InitSettings must have placed makepri.exe in the startup folder, loaded an XML document
        ' rooted at PriInfo, filled listURI, and built 13 group nodes.
        Assert.True(IO.File.Exists(IO.Path.Combine(Application.StartupPath, "makepri.exe")))
        Assert.Equal("PriInfo", DirectCast(Field(form, "xmlDoc"), Xml.XmlDocument).DocumentElement.Name)
        Assert.Contains("ms-settings:display", DirectCast(Field(form, "listURI"), List(Of String)))
        Assert.Equal(13, form.atSettingItems.Nodes.Count)
    End Sub

    <Fact>
    Public Sub HideWithNoPageCheckedDeletesThePolicyValue()
        ' W starts as "old", so its deletion can be seen. With only a group checked and no page
        ' under it, Hide must delete W and still leave all 13 groups in the tree.
        Registry.LocalMachine.CreateSubKey(PolicyPath).SetValue("W", "old")
        form.atSettingItems.Nodes(0).Checked = True
        Assert.True(form.btnXHide.Enabled)
        form.btnXHide.PerformClick()
        Assert.Null(PolicyValue())
        Assert.Equal(W10MPCL.MultiLanguage.M_Unauth, ToastText(form))
        Assert.Equal(13, form.atSettingItems.Nodes.Count)
    End Sub

    <Fact>
    Public Sub ShowOnlyWithNoPageCheckedDeletesThePolicyValue()
        Registry.LocalMachine.CreateSubKey(PolicyPath).SetValue("W", "old")
        ' Show-only mode is chosen first, because only the chosen mode's button can be enabled.
        form.rbShowOnly.Checked = True
        form.atSettingItems.Nodes(1).Checked = True
        form.btnXShowOnly.PerformClick()
        Assert.Null(PolicyValue())
        Assert.Equal(W10MPCL.MultiLanguage.M_Unauth, ToastText(form))
    End Sub

    <Fact>
    Public Sub RestoreAsksAndOnYesDeletesTheValueAndReturnsToHide()
        Registry.LocalMachine.CreateSubKey(PolicyPath).SetValue("W", "old")
        form.rbShowOnly.Checked = True
        ' Answering No must leave both W and the mode unchanged. The Yes run returns the question
        ' text, which must be M_Changes, and then W is gone and the mode is back to Hide.
        AnswerMessageBox("No", Sub() form.btnXRestore.PerformClick())
        Assert.Equal("old", PolicyValue())
        Assert.True(form.rbShowOnly.Checked)
        Dim question As String = AnswerMessageBox("Yes", Sub() form.btnXRestore.PerformClick())
        Assert.Equal(W10MPCL.MultiLanguage.M_Changes, question)
        Assert.Null(PolicyValue())
        Assert.True(form.rbHide.Checked)
        Assert.Equal(W10MPCL.MultiLanguage.M_Unauth, ToastText(form))
    End Sub

    <Fact>
    Public Sub LaunchOpensTheSelectedPage()
        Dim page As Node = AddPage(form.atSettingItems.Nodes(0), "Display", "ms-settings:display")
        ' Launch needs a selected page. The launched command records the URI in the log that
        ' LogHas polls.
        form.atSettingItems.SelectedNode = page
        Assert.True(form.btnxExecute.Enabled)
        form.btnxExecute.PerformClick()
        Assert.True(LogHas("ms-settings:display"))
    End Sub

    <Fact>
    Public Sub CreateShortcutWritesAUrlFileOnTheDesktop()
        form.atSettingItems.SelectedNode = AddPage(form.atSettingItems.Nodes(0), "About", "ms-settings:about")
        form.btnxCreateShortcut.PerformClick()
        ' The shortcut file is named after the page's text plus ".url" and must hold a "URL=" line
        ' with the page's URI.
        Dim file As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), "About.url")
        Assert.Contains("URL=ms-settings:about", IO.File.ReadAllLines(file))
        Assert.Equal(W10MPCL.MultiLanguage.US_Exit, ToastText(form))
    End Sub

    <Fact>
    Public Sub CheckingAGroupChecksItsPagesAndAPageSetsItsGroup()
        ' Every group is unchecked first, because Hide stays enabled while anything is checked.
        For Each group0 As Node In form.atSettingItems.Nodes
            group0.Checked = False
        Next
        Assert.False(form.btnXHide.Enabled)
        Dim group As Node = form.atSettingItems.Nodes(2)
        Dim first As Node = AddPage(group, "Display", "ms-settings:display")
        Dim second As Node = AddPage(group, "About", "ms-settings:about")
        ' Checking the group checks each page under it. Unchecking one of the two pages makes the
        ' group Indeterminate, and unchecking both makes it Unchecked and disables Hide again.
        group.Checked = True
        Assert.True(first.Checked AndAlso second.Checked)
        Assert.True(form.btnXHide.Enabled)
        first.Checked = False
        Assert.Equal(CheckState.Indeterminate, group.CheckState)
        second.Checked = False
        Assert.Equal(CheckState.Unchecked, group.CheckState)
        Assert.False(form.btnXHide.Enabled)
    End Sub

    <Fact>
    Public Sub FindHidesThePagesThatDoNotMatchAndShowsTheCount()
        AddPage(form.atSettingItems.Nodes(0), "Display", "ms-settings:display")
        Dim about As Node = AddPage(form.atSettingItems.Nodes(0), "About", "ms-settings:about")
        ' The find box is a private field, so it is read by reflection. Pump lets queued events
        ' run before the checks: "disp" must hide "About", and the box's custom button must show
        ' the count of matches, "1".
        Dim find As DevComponents.DotNetBar.Controls.TextBoxX = DirectCast(Field(form, "_tbxFind"), DevComponents.DotNetBar.Controls.TextBoxX)
        find.Text = "disp"
        Pump(500)
        Assert.False(about.Visible)
        Assert.Equal("1", find.ButtonCustom.Text)
    End Sub

    <Fact>
    Public Sub ToggleExpandsAllThenCollapsesAll()
        Dim group As Node = form.atSettingItems.Nodes(0)
        AddPage(group, "Display", "ms-settings:display")
        ' OnClick is protected, so it is invoked by reflection. The first call must expand the
        ' group and the second must collapse it.
        Call0(form.sbToggle, "OnClick", EventArgs.Empty)
        Assert.True(group.Expanded)
        Call0(form.sbToggle, "OnClick", EventArgs.Empty)
        Assert.False(group.Expanded)
    End Sub

    <Fact>
    Public Sub OpenSettingsOpensTheSettingsHomeOrShowsTheFailure()
        form.btnXOpenSettings.PerformClick()
        Assert.True(LogHas("ms-settings:"))
        Dim path As String = Environment.GetEnvironmentVariable("PATH")
        ' With PATH narrowed, the launch must fail with a message box that has text. PATH is
        ' restored in Finally so later tests can still launch.
        Environment.SetEnvironmentVariable("PATH", "/usr/bin:/bin")
        Try
            Assert.NotEmpty(AnswerMessageBox("OK", Sub() form.btnXOpenSettings.PerformClick()))
        Finally
            Environment.SetEnvironmentVariable("PATH", path)
        End Try
    End Sub

    <Fact>
    Public Sub OnlyTheButtonOfTheChosenModeCanBeEnabled()
        ' A checked group makes a button eligible, and switching the mode moves enablement from
        ' one button to the other.
        form.atSettingItems.Nodes(0).Checked = True
        form.rbShowOnly.Checked = True
        Assert.False(form.btnXHide.Enabled)
        Assert.True(form.btnXShowOnly.Enabled)
        form.rbHide.Checked = True
        Assert.True(form.btnXHide.Enabled)
        Assert.False(form.btnXShowOnly.Enabled)
    End Sub

    <Fact>
    Public Sub HoveringTheHelpIconShowsTheHelpBalloon()
        ' OnMouseHover is protected, so it is invoked by reflection. After the hover, the balloon
        ' text must be msgSiteOptions and the caption must not be empty.
        Call0(form.sbHelp, "OnMouseHover", EventArgs.Empty)
        Assert.Equal(W10MPCL.MultiLanguage.msgSiteOptions, form.BalloonTip1.GetBalloonText(form.sbHelp))
        Assert.NotEqual("", form.BalloonTip1.CaptionText)
    End Sub

    <Fact>
    Public Sub TheWindowPlaceIsSavedAndRestoredAtTheNextStart()
        ' StartForm detached the first form's FormClosed handler, so the new place must be saved
        ' while the first form is still open and then read back by the second form's start.
        form.Location = New Point(40, 50)
        Dim again As frmMain = StartForm()
        Try
            Assert.Equal(New Point(40, 50), again.Location)
        Finally
            Finish(again)
        End Try
    End Sub
End Class
