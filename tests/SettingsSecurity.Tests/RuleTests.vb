Imports SettingsSecurity

''' <summary>The rules the Control Panel and Settings jobs rest on.</summary>
Public Class RuleTests
    Implements IDisposable

    ''' <summary>
    ''' One manager serves every test in the class. Its default property, indexed by an application
    ''' name, reads and writes whether that name is hidden under the user's DisallowCPL policy.
    ''' </summary>
    Private ReadOnly manager As New frmMain.ControlPanelManager

    ''' <summary>
    ''' xUnit builds a new instance for each test and disposes it afterwards, so the DisallowCPL
    ''' values one test writes don't reach the next test. The keys themselves stay.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ClearPolicy()
    End Sub

    ''' <summary>
    ''' Each call fills a fresh ListView from the registry, so it reflects items added just before.
    ''' Only the item texts and the GUID column are checked; the ImageList is not.
    ''' </summary>
    Private Function List() As ListView
        Dim view As New ListView
        manager.GetAllItems(view, New ImageList)
        Return view
    End Function

    <Fact>
    Public Sub GetAllItemsSkipsNonGuidKeysAndUntitledItemsAndFallsBackToTheTitle()
        ' The three entries cover three cases: a key name that is not a GUID, a GUID with an empty
        ' title, and a GUID whose LocalizedString names a library that isn't there, so the title
        ' that AddItem wrote must be shown instead.
        AddItem("NotAGuid", "Not a GUID")
        AddItem("{0d1e2f30-0000-4000-8000-00000000000a}", "")
        AddItem("{0d1e2f30-0000-4000-8000-00000000000b}", "Titled")
        Registry.ClassesRoot.OpenSubKey("CLSID\{0d1e2f30-0000-4000-8000-00000000000b}", True).SetValue("LocalizedString", "@%SystemRoot%\system32\none.dll,-1")
        Try
            Dim view As ListView = List()
            Assert.DoesNotContain(view.Items.Cast(Of ListViewItem), Function(i) i.Text = "Not a GUID")
            Assert.Null(FindItem(view, "{0d1e2f30-0000-4000-8000-00000000000a}"))
            Assert.Equal("Titled", FindItem(view, "{0d1e2f30-0000-4000-8000-00000000000b}").Text)
        Finally
            ' The removals run even when an assertion fails, because the keys live in the shared
            ' machine hive and would otherwise appear in other tests' lists.
            RemoveItem("NotAGuid")
            RemoveItem("{0d1e2f30-0000-4000-8000-00000000000a}")
            RemoveItem("{0d1e2f30-0000-4000-8000-00000000000b}")
        End Try
    End Sub

    <Fact>
    Public Sub GetAllItemsSkipsAnIconWithANonNumericIndexShowingTheErrorAndListsTheRest()
        Const bad As String = "{0d1e2f30-0000-4000-8000-00000000000c}"
        AddItem(bad, "Bad icon", "", "", "shell.dll,abc")
        Try
            Dim names As String() = Registry.LocalMachine.OpenSubKey(NameSpaceKey).GetSubKeyNames()
            ' The expected count is every GUID-named key now present, minus the bad one. For
            ' example, with 40 such keys including the bad one, 39 items must be listed, whatever
            ' other items the machine holds.
            Dim others As Integer = names.Count(Function(n) W10MPCL.MyClsRegex.IsGUID(n)) - 1
            Dim view As ListView = Nothing
            ' The error box is answered with OK while List runs, so the call doesn't block. The
            ' box's text must not be empty.
            Assert.NotEmpty(AnswerMessageBox("OK", Sub() view = List()))
            Assert.Equal(others, view.Items.Count)
            Assert.Null(FindItem(view, bad))
        Finally
            RemoveItem(bad)
        End Try
    End Sub

    <Fact>
    Public Sub HiddenOnlyWhenTheFlagIsOneAndTheNameMatchesInAnyCase()
        ' With flag 0, a listed name is still shown. With flag 1, matching ignores case on both
        ' sides: "TEST.MOUSE" in the list hides "test.mouse", while an unlisted name stays shown.
        SetDisallowCPL(0, "Test.Mouse")
        Assert.False(manager("Test.Mouse"))
        SetDisallowCPL(1, "TEST.MOUSE")
        Assert.True(manager("test.mouse"))
        Assert.False(manager("Test.Keyboard"))
    End Sub

    <Fact>
    Public Sub HidingTakesTheNextFreeNameAndUnhidingRemovesEveryMatch()
        ' The list starts as "1"="A" and "2"="B". It then loses "2" and gains "3"="b" and "4"="C".
        ' The gap at "2" is not reused: "New" lands at "5", and hiding also sets the flag to 1.
        SetDisallowCPL(0, "A", "B")
        ' Opened anew after each change: under Mono, closing a key empties every other open key of its path.
        Dim list As Func(Of RegistryKey) = Function() Registry.CurrentUser.OpenSubKey(PolicyKey & "DisallowCPL", True)
        list().DeleteValue("2")
        list().SetValue("3", "b")
        list().SetValue("4", "C")
        manager("New") = True
        Assert.Equal("New", list().GetValue("5"))
        Assert.Equal(1, Registry.CurrentUser.OpenSubKey(PolicyKey).GetValue("DisallowCPL"))
        ' Unhiding "C" must remove every case-insensitive match, including any entry that hiding
        ' "c" added. That leaves only "1" ("A"), "3" ("b") and "5" ("New").
        manager("c") = True
        manager("C") = False
        Assert.Equal({"1", "3", "5"}, list().GetValueNames().OrderBy(Function(n) n).ToArray())
    End Sub

    <Fact>
    Public Sub TheFirstCategoryGroupsAnItem()
        ' GetFirstCategory is private and is reached by reflection. It returns the value before
        ' the first comma, so "3,8" gives "3". Both "" and "-1,2" give "0".
        Dim first As Func(Of String, String) = Function(c) CStr(Call0(manager, "GetFirstCategory", c))
        Assert.Equal({"3", "0", "0", "5"}, {first("3,8"), first(""), first("-1,2"), first("5")})
    End Sub

    <Fact>
    Public Sub DeletingAMissingItemReportsFailure()
        ' No NameSpace key exists for this GUID, so DeleteItem must return False.
        Assert.False(manager.DeleteItem("{0d1e2f30-0000-4000-8000-00000000000d}"))
    End Sub

    <Fact>
    Public Sub SettingsDataYieldsOnlyTheSettingsUris()
        Const data As String = "/ImmersiveControlPanel/Settings.Data"
        ' The real file is read first and written back in Finally, so other tests still see the
        ' original contents.
        Dim saved As Byte() = IO.File.ReadAllBytes(data)
        ' The built data is four leading bytes, then each entry as UTF-16 text ended by a null
        ' character and followed by two more bytes. Only the entries starting with "ms-settings:"
        ' must come back, in file order, so "msconfig" is dropped.
        Dim made As New List(Of Byte)({1, 2, 3, 0})
        For Each entry As String In {"ms-settings:one", "msconfig", "ms-settings:two"}
            made.AddRange(Text.Encoding.Unicode.GetBytes(entry & ChrW(0)))
            made.AddRange({7, 0})
        Next
        IO.File.WriteAllBytes(data, made.ToArray())
        Try
            Dim form As New frmMain
            ' A bare frmMain is enough here, because SearchSettingsURI is called by reflection
            ' without running any of the Load steps.
            Assert.Equal({"ms-settings:one", "ms-settings:two"}, DirectCast(Call0(form, "SearchSettingsURI"), List(Of String)))
            form.Dispose()
        Finally
            IO.File.WriteAllBytes(data, saved)
        End Try
    End Sub
End Class
