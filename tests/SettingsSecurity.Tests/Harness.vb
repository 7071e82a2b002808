Imports System.Reflection
Imports SettingsSecurity

''' <summary>
''' Builds frmMain as the program does and runs frmMain_Load from the line after the registration
''' check, which stays in force; the window's Load handler, and unless asked its FormClosed handler,
''' which end the process, are taken off so that a test can show and dispose the window.
''' </summary>
Public Module Harness
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
    Public Const NameSpaceKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\ControlPanel\NameSpace\"
    ' Spelled as the program spells it: Mono keeps one cache for each spelling of a key's path.
    Public Const PolicyKey As String = "Software\Microsoft\Windows\CurrentVersion\Policies\Explorer\"

    Public Function StartForm(Optional endsOnClose As Boolean = False) As frmMain
        Dim form As New frmMain
        Detach(form, "Load", "frmMain_Load")
        If Not endsOnClose Then Detach(form, "FormClosed", "frmMain_FormClosed")
        form.Show()
        ' The lines of frmMain_Load before the check, then those after it.
        Dim splash As New W10MPCL.frmInitializing
        splash.Show(form)
        Call0(form, "MultiLanguage")
        Call0(form, "SetControlProperty")
        form.BalloonTip1.SetBalloonText(form.sbHelp, CStr(Field(form, "HelpTipText")))
        AddHandler form.BalloonTip1.BalloonDisplaying, AddressOf W10MPCL.ShowHelpTip.BalloonTip_BalloonDisplaying
        Call0(form, "InitSettings")
        Call0(form, "InitControlPanel")
        splash.Close()
        form.Opacity = 100
        SetField(form, "initFinished", True)
        Pump(50)
        Return form
    End Function

    Public Sub Finish(form As frmMain)
        form.Hide()
        form.Dispose()
    End Sub

    Public Sub Detach(target As Object, eventName As String, handlerName As String)
        Dim ev As EventInfo = target.GetType().GetEvent(eventName)
        ev.RemoveEventHandler(target, [Delegate].CreateDelegate(ev.EventHandlerType, target, handlerName))
    End Sub

    Public Function Call0(target As Object, name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, Flags).Invoke(target, args)
    End Function

    Public Function Field(target As Object, name As String) As Object
        Return target.GetType().GetField(name, Flags).GetValue(target)
    End Function

    Public Sub SetField(target As Object, name As String, value As Object)
        target.GetType().GetField(name, Flags).SetValue(target, value)
    End Sub

    Public Sub Pump(ms As Integer)
        Dim until As Date = Date.Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop While Date.Now < until
    End Sub

    ''' <summary>Runs act, answering the message box it shows with the button named answer; returns the box's text.</summary>
    Public Function AnswerMessageBox(answer As String, act As Action) As String
        Dim shown As String = Nothing
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                   Dim button As Button = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = answer)
                                   If f.GetType().Name = "MessageBoxForm" AndAlso button IsNot Nothing Then
                                       t.Stop()
                                       shown = CStr(Field(f, "msgbox_text"))
                                       button.PerformClick()
                                   End If
                               Next
                           End Sub
        t.Start()
        act()
        t.Dispose()
        Return shown
    End Function

    Public Function ToastText(form As Form) As String
        Dim toast As Control = form.Controls.Find("ToastNotification", True).FirstOrDefault()
        Return If(toast Is Nothing, Nothing, toast.Text)
    End Function

    ''' <summary>Waits up to five seconds for a line in the stand-in programs' log.</summary>
    Public Function LogHas(line As String) As Boolean
        Dim path As String = Environment.GetEnvironmentVariable("SETTINGS_SECURITY_LOG")
        For i As Integer = 1 To 50
            If IO.File.Exists(path) AndAlso IO.File.ReadAllLines(path).Contains(line) Then Return True
            Pump(100)
        Next
        Return False
    End Function

    ''' <summary>Writes a Control Panel item as Windows keeps it: its NameSpace link and its CLSID entry.</summary>
    Public Sub AddItem(guid As String, title As String, Optional appName As String = "", Optional category As String = "", Optional icon As String = "", Optional command As String = "")
        Registry.LocalMachine.CreateSubKey(NameSpaceKey & guid).SetValue("", title)
        Dim clsid As RegistryKey = Registry.ClassesRoot.CreateSubKey("CLSID\" & guid)
        clsid.SetValue("System.ApplicationName", appName)
        clsid.SetValue("System.ControlPanel.Category", category)
        If icon <> "" Then clsid.CreateSubKey("DefaultIcon").SetValue("", icon)
        If command <> "" Then clsid.CreateSubKey("CLSID").SetValue("", command)
    End Sub

    Public Sub RemoveItem(guid As String)
        Registry.LocalMachine.DeleteSubKeyTree(NameSpaceKey & guid, False)
        Registry.ClassesRoot.DeleteSubKeyTree("CLSID\" & guid, False)
    End Sub

    ''' <summary>Sets the user's DisallowCPL policy: its flag and its list of application names.</summary>
    Public Sub SetDisallowCPL(flag As Object, ParamArray names() As String)
        ClearPolicy()
        Registry.CurrentUser.CreateSubKey(PolicyKey).SetValue("DisallowCPL", flag)
        Dim list As RegistryKey = Registry.CurrentUser.CreateSubKey(PolicyKey & "DisallowCPL")
        For i As Integer = 0 To names.Length - 1
            list.SetValue((i + 1).ToString(), names(i))
        Next
    End Sub

    ''' <summary>Clears the user's policy values; the keys stay, as Mono may still write them back.</summary>
    Public Sub ClearPolicy()
        Dim policy As RegistryKey = Registry.CurrentUser.CreateSubKey(PolicyKey)
        Dim list As RegistryKey = Registry.CurrentUser.CreateSubKey(PolicyKey & "DisallowCPL")
        For Each name As String In list.GetValueNames()
            list.DeleteValue(name)
        Next
        policy.DeleteValue("DisallowCPL", False)
        policy.DeleteValue("NoControlPanel", False)
    End Sub

    Public Function FindItem(list As ListView, guid As String) As ListViewItem
        Return list.Items.Cast(Of ListViewItem).FirstOrDefault(Function(i) String.Equals(i.SubItems(1).Text, guid, StringComparison.OrdinalIgnoreCase))
    End Function
End Module
