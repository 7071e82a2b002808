' Sets up the main window of a tool that lists Windows Settings pages. The load handler shows a
' splash form, applies language texts, and ends the process unless the Windows version check
' passes, no other instance is running and registration and password are accepted. It then sets
' control properties and calls InitSettings and InitControlPanel. InitSettings writes makepri.exe
' beside the program, dumps the Settings app .pri resource into Settings.xml, loads it into
' xmlDoc, and scans Settings.Data for ms-settings: URIs. Closing deletes both files again, and
' initFinished controls when window size and position start being saved.
Imports System.Text
Imports System.IO
Imports System.Environment
Imports Microsoft.Win32
Imports W10MPCL.MultiLanguage
Imports W10MPCL.FormSetting

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' Stays False until frmMain_Load has finished, so size and location events raised while the
    ''' form is still being set up are not written as window status.
    ''' </summary>
    Private initFinished As Boolean

    ''' <summary>
    ''' These defaults stay in use unless the English branch of MultiLanguage passes them to
    ''' StringUpdateLangText.
    ''' </summary>
    Private HideText As String = "ControlFind"
    Private ShowOnlyText As String = "Hide unwanted items"
    Private ApplyText As String = "Unauthorized"
    Private HideAppliedMessage As String = "ms-settings:network-wifisettings"
    Private ShowOnlyAppliedMessage As String = "ms-settings:privacy-automaticfiledownloads"
    Private RestoreConfirmMessage As String = "This change has been made by the system administrator."
    Private RestoredMessage As String = "Unauthorized"
    Private NoControlPanelMessage As String = "This program has been blocked by the system administrator. For more information, contact your system administrator."
    Private HideCPButtonText As String = "Hide"
    Private UnhideCPButtonText As String = "Slow down Website - Microsoft Community"
    Private DeleteConfirmMessage As String = "Settings"
    Private HelpTipText As String = "You have tried to hide certain Settings pages from Standard Users. These unwanted pages will only be hidden in the tree view of Settings. To completely disable a certain Settings page for all users, please use Local Group Policy Editor or Registry Editor. If you are using Windows 10 Home, you can only use Registry Editor." + vbCrLf + vbCrLf +
                                       "Also, you can hide or show the Access to the Control Panel and PC Settings. To do this, the Control Panel and the Settings have to be disabled for all users by policy. You should use Local Group Policy Editor or Registry Editor instead - google it."
    Private ShortcutCreatedMessage As String = "Exit"

    ''' <summary>
    ''' Both files are created in the program folder during InitSettings and deleted in
    ''' frmMain_FormClosed.
    ''' </summary>
    Private makePriFile As String = Application.StartupPath + "\makepri.exe"
    Private tempXML As String = Application.StartupPath + "\Settings.xml"
    Private regKey As String = "SYSTEM\MAIN\MENU\SHOW"
    Private valueName As String = "W"
    ''' <summary>
    ''' Filled by ProcessXML from the makepri dump in tempXML.
    ''' </summary>
    Private xmlDoc As New Xml.XmlDocument
    ''' <summary>
    ''' Assigned once in InitSettings from SearchSettingsURI. It may hold the same URI more than
    ''' once, because the scan does not remove duplicates.
    ''' </summary>
    Private listURI As List(Of String)
    Private objCPM As New ControlPanelManager

    Private components As System.ComponentModel.IContainer

    Friend WithEvents sbHelp As DevComponents.DotNetBar.Controls.SymbolBox
    Friend WithEvents btnxCreateShortcut As DevComponents.DotNetBar.ButtonX

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The splash form is owned by this form. DoEvents lets it paint before the long
        ' synchronous setup below runs.
        Dim frmInitializing As New W10MPCL.frmInitializing
        frmInitializing.Show(Me)
        Application.DoEvents()

        '若作者尚没有提供其對應語系,从这里开始创建好对应语系的控件Name或Text 
        MultiLanguage()

        ' This must run after MultiLanguage, because the English branch replaces appTitle. For
        ' example, version 3.2 gives appTitle followed by " 3.2".
        Me.Text = appTitle & " " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor

        '检查是否可允许本软件导致系统变化（确保作者已检查Windows版本和只允许系统管理员使用本软件）
        '检查只允许启动本软件一次
        '检查是否已被管理员注册
        If Not W10MPCL.DetectWindowsVersion.WindowsVersionOK _
            OrElse W10MPCL.InstanceRunning.InstanceRunning _
            OrElse Not W10MPCL.RegisterPWDOK.RegisteredAndPasswordOK(Me) Then
            End
        End If

        '設定視窗的最大最小值，檢查設定檔，檢查視窗大小和位置是否在螢幕范围内
        SetControlProperty()

        '设置帮助图标的提示窗内容
        BalloonTip1.SetBalloonText(sbHelp, HelpTipText)

        '使提示窗在鼠标悬停时弹出
        AddHandler BalloonTip1.BalloonDisplaying,
        AddressOf W10MPCL.ShowHelpTip.BalloonTip_BalloonDisplaying

        ' InitSettings runs before InitControlPanel, while the splash is still open.
        InitSettings()
        InitControlPanel()

        frmInitializing.Close()

        '设置窗体完全显示
        Me.Opacity = 100

        ' This is set last, so frmMain_SizeChanged saves window status only for changes the user
        ' makes after loading.
        initFinished = True
    End Sub

    ''' <summary>
    ''' Only the English branch changes anything; the other language branches are empty, so those
    ''' languages keep the designer texts and field defaults.
    ''' </summary>
    Private Sub MultiLanguage()
        '若作者尚没有提供其對應語系,从这里开始创建好对应语系的控件Name或Text 
        If CurrentLanguage = LanguageType.日本語.ToString Then
            '从这里开始创建好对应语系的控件Name或Text 

        ElseIf CurrentLanguage = LanguageType.한국어.ToString Then
            '从这里开始创建好对应语系的控件Name或Text 

        ElseIf CurrentLanguage = LanguageType.简体中文.ToString Then
            '从这里开始创建好对应语系的控件Name或Text 

        ElseIf CurrentLanguage = LanguageType.繁體中文.ToString Then
            '從這裏開始創建好對應語系的控件Name或Text 

        ElseIf CurrentLanguage = LanguageType.English.ToString Then
            '已在AssemblyInfo.vb中更新AssemblyTitle和AssemblyDescription為對應語系  
            appTitle = AssemblyTitleUpdateLangText(AL_Title)

            ComponentUpdateLangText(stiSettings, US_Settings)
            ComponentUpdateLangText(stiControlPanel, US_ControlPanel)

            '將會更新 frmMain.Designer.vb 中的元件
            ComponentUpdateLangText(chName, US_Name)
            ComponentUpdateLangText(chStatus, US_Status)
            ComponentUpdateLangText(rbHide, AL_Hide)
            ComponentUpdateLangText(rbShowOnly, AL_ShowOnly)
            ComponentUpdateLangText(btnxExecute, US_Execute)
            ComponentUpdateLangText(btnxCreateShortcut, US_CreateShortcut)
            ComponentUpdateLangText(btnXRestore, US_Restore)
            ComponentUpdateLangText(btnXHide, AL_Hide)
            ComponentUpdateLangText(btnXShowOnly, AL_ShowOnly)
            ComponentUpdateLangText(btnXOpenSettings, MH_OpenSetting)
            TextBoxXWatermarkUpdateLangText(tbxFind, US_Find)
            ComponentUpdateLangText(cbNoControlPanel, CP_NoControlPanel)
            ComponentUpdateLangText(lblRedTip, CP_RedTip)
            ComponentUpdateLangText(btnXRefreshCP, US_Refresh)
            ComponentUpdateLangText(btnXAddCP, US_Add)
            ComponentUpdateLangText(biAdvancedUserAccounts, CP_AdvUA)
            ComponentUpdateLangText(biLocalGroupPolicyEditor, S_LGPE)
            ComponentUpdateLangText(biRegEditor, SP_Regedit)
            ComponentUpdateLangText(biSystemConfiguration, CP_SysConfig)
            ComponentUpdateLangText(biServices, CP_Services)
            ComponentUpdateLangText(biAllTasks, W8_AllTasks)
            ComponentUpdateLangText(btnXExecuteCP, US_Execute)
            ComponentUpdateLangText(btnXHideCP, AL_Hide)
            ComponentUpdateLangText(btnXDeleteCP, US_Delete)
            ComponentUpdateLangText(btnXOpenCP, MH_OpenCtrlPnl)

            '在 frmMain.vb 中要使用的字串
            StringUpdateLangText(HideText, US_Find)
            ' Each string field is updated by name here. Using the wrong field or resource only
            ' shows up as wrong text at run time.
            StringUpdateLangText(ShowOnlyText, AL_AllItemsIn)
            StringUpdateLangText(ApplyText, M_Unauth)
            StringUpdateLangText(HideAppliedMessage, S_WiFi)
            StringUpdateLangText(ShowOnlyAppliedMessage, S_AutoDownloads)
            StringUpdateLangText(RestoreConfirmMessage, M_Changes)
            StringUpdateLangText(RestoredMessage, M_Unauth)
            StringUpdateLangText(NoControlPanelMessage, M_Blocked)
            StringUpdateLangText(HideCPButtonText, AL_Hide)
            StringUpdateLangText(UnhideCPButtonText, AL_Cancel)
            StringUpdateLangText(DeleteConfirmMessage, MN_Tip_Advice)
            StringUpdateLangText(HelpTipText, msgSiteOptions)
            StringUpdateLangText(ShortcutCreatedMessage, US_Exit)
        End If
    End Sub

    Private Sub SetControlProperty()

        '设置窗体控件的字体大小
        SetFormAllControlsFontSize(Me)

        '获取或设置当前窗体的状态
        SetWindowStatus(Me, configKeyName)

        '设置ListView单项的高度为一致
        Dim sf As Single = GetScalingFactor()
        ' Keeps list items the same height under DPI scaling by making the image size square. For
        ' example, a width of 16 with factor 1.25 becomes 20, giving 20x20.
        Dim newWidth As Integer = CInt(ilCP.ImageSize.Width * sf)
        ilCP.ImageSize = New Drawing.Size(newWidth, newWidth)

        btnXOpenCP.Image = W10MPCL.MyClsIcon.GetSystemShell32DLLImageByDPI(21, 16)

        '设置AdvTree控件的列宽
        SetAdvTreeColumnWidth(atSettingItems)
        '设置AdvanceTree控件的行间距为自动
        SetAdvTreeNodeSpacing(atSettingItems)
        '设置AdvTree控件打开和闭合节点的图标为此软件专用图标
        SetAdvTreeExpandButtonImages(atSettingItems)
        '设置AdvTree控件节点选择框图标
        SetAdvTreeCheckboxImages(atSettingItems)

        '设置DotNetBar控件的ColorTable
        W10MPCL.SetDotNetBar.SetSymbolIconColor(Me)

        '设置控件的位置跟随其前面的控件
        ControlLocationFollowFront(rbHide, rbShowOnly, 20)

        ' This is attached after the AdvTree settings above, so clicking a node uses the shared
        ' handler from W10MPCL.SetAdvTree.
        AddHandler atSettingItems.NodeClick, AddressOf W10MPCL.SetAdvTree.Event_Advtree_NodeClick_ExpandChildNodes
    End Sub

    Private Sub frmMain_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged, Me.LocationChanged
        ' One handler covers both resizing and moving, so either change is saved once loading has
        ' finished.
        If initFinished Then WriteWindowStatus(Me, configKeyName)
    End Sub

    Private Sub frmMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Errors are ignored so that a locked file does not stop the rest of the close sequence.
        Try
            File.Delete(makePriFile)
        Catch ex As Exception
        End Try

        Try
            File.Delete(tempXML)
        Catch ex As Exception
        End Try

        ' Application.Exit is followed by End, so the process stops here even if other forms or
        ' threads are still open.
        Application.Exit()
        Application.DoEvents()
        End
    End Sub

    Private Sub InitSettings()
        chURI.Visible = False
        ' The Tag stores a symbol glyph for the toggle symbol box.
        sbToggle.Tag = ChrW(&HE70E)

        ' The order matters. makepri.exe must exist before ProcessXML runs it, and
        ' GetAllSettingsPages runs last, after xmlDoc and listURI are filled.
        ReleaseMakePriEXE()
        ProcessXML()
        listURI = SearchSettingsURI()
        GetAllSettingsPages()
    End Sub

    Private Sub ReleaseMakePriEXE()
        ' WriteAllBytes replaces any existing copy. The loop then waits, pumping messages, until
        ' the file is visible.
        IO.File.WriteAllBytes(makePriFile, My.Resources.makepri)

        Do Until File.Exists(makePriFile)
            Application.DoEvents()
        Loop
    End Sub

    Private Sub ProcessXML()
        ConvertPriToXML()

        ' Load reads whatever makepri wrote. If no dump was produced and no Settings.xml exists,
        ' Load raises an exception.
        xmlDoc.Load(tempXML)
    End Sub

    Private Sub ConvertPriToXML()
        ' The .pri name for the installed OS culture is tried first, for example
        ' Windows.UI.SettingsAppThreshold.en-US.pri. If it is missing, the first .pri file in the
        ' folder starting with that prefix is used.
        Dim winPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Windows) + "\SystemResources\Windows.UI.SettingsAppThreshold"
        Dim resourceFile As String = winPath + "\Windows.UI.SettingsAppThreshold." + W10MPCL.DetectWindowsVersion.GetInstalledOSCulture + ".pri"
        If Not File.Exists(resourceFile) Then
            For Each pri As String In Directory.GetFiles(winPath, "*.pri")
                If Path.GetFileName(pri).StartsWith("Windows.UI.SettingsAppThreshold") Then
                    resourceFile = pri
                    Exit For
                End If
            Next
        End If

        If resourceFile <> "" Then
            Using pProcess As New Process()
            pProcess.StartInfo.UseShellExecute = False
            pProcess.StartInfo.RedirectStandardOutput = True
            pProcess.StartInfo.CreateNoWindow = True
            pProcess.StartInfo.FileName = makePriFile
            ' makepri dump reads /if, writes a detailed dump to /of, and /o lets it overwrite an
            ' existing output. Chr(34) quotes both paths so spaces in them are kept.
            pProcess.StartInfo.Arguments = "dump /if " + Chr(34) + resourceFile + Chr(34) + " /of " + Chr(34) + tempXML + Chr(34) + " /dt detailed /o"
            pProcess.Start()
            ' WaitForExit blocks until makepri finishes, so the XML is complete before xmlDoc.Load
            ' reads it.
            pProcess.WaitForExit()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' 解析Settings.Data檔案以搜索Settings所有項目目錄路徑
    ''' </summary>
    ''' <returns>List(Of String)</returns>
    Private Function SearchSettingsURI() As List(Of String)
        '讀取檔案到二進位資料
        Dim allData As Byte() = IO.File.ReadAllBytes(Environment.GetFolderPath(Environment.SpecialFolder.Windows) + "\ImmersiveControlPanel\Settings.Data")

        'search 關鍵字，"ms-settings:"
        Dim charm As Byte = Asc("m"c)
        Dim chars As Byte = Asc("s"c)
        Dim null As Byte = 0
        Dim findSearchText As Boolean = False

        'List(Of String) object to store the URI results
        Dim listFoundStrings = New List(Of String)()
        Dim currentString = New StringBuilder()

        ' The scan reads Settings.Data byte by byte and treats text as two bytes per character
        ' with a zero high byte. That is why 'm' and 's' are compared two bytes apart and zero
        ' bytes are dropped when building a string.
        For i = 0 To allData.Length - 1
            ' Check if current byte matches 'm'
            If allData(i) = charm AndAlso i + 2 < allData.Length AndAlso allData(i + 2) = chars Then
                ' This starts, or keeps, capturing at any 'm' with 's' two bytes later. Another
                ' such match inside a capture has no extra effect.
                findSearchText = True
            End If

            ' 檢查是否有空位元組If the current byte is a null byte and the next is also a null byte, reset the findSearchText flag
            If allData(i) = null AndAlso i + 1 < allData.Length AndAlso allData(i + 1) = null Then
                ' Two zero bytes in a row end the capture. This is checked after the start test,
                ' so a pair of zeros always wins for that byte.
                findSearchText = False
            End If

            ' 先檢查是否有查找到搜索字串就開始串連每一個New char literal
            If findSearchText Then
                ' Add the byte to current string, except for null bytes
                If allData(i) <> null Then
                    ' Each non-zero byte becomes one character. For example, the bytes 6D 00 73 00
                    ' 2D 00 build "ms-", and the single zero bytes are skipped.
                    currentString.Append(ChrW(allData(i)))
                End If
            Else
                ' 檢查是否已串連好第一階段結果，繼續串連下一個First phase of connection is completed, storing strings in list
                If currentString.Length > 0 Then
                    ' If string contains 'ms-settings:', add it to the list
                    If currentString.ToString().Contains("ms-settings:") Then
                        ' Only captures containing "ms-settings:" are kept. Other text that began
                        ' with an 'm'…'s' match is dropped when the builder is reset.
                        listFoundStrings.Add(currentString.ToString())
                    End If
                    ' Reset the current string
                    currentString = New StringBuilder()
                End If
            End If
        Next

        ' URIs come back in file order with duplicates kept. A capture still open when the data
        ' ends is not added, because it is only stored when a double zero ends it.
        Return listFoundStrings
    End Function

End Class
