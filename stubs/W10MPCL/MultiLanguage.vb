' Stand-in for W10MPCL.MultiLanguage (the maker's language helpers): the user's language,
' the English texts that src/ names, and the helpers that put a text on a control, a column,
' a tab or a menu item, a watermark or a string.
Namespace W10MPCL
    Public NotInheritable Class MultiLanguage
        Private Sub New()
        End Sub

        Public Enum LanguageType
            日本語
            한국어
            简体中文
            繁體中文
            English
        End Enum

        ''' <summary>The name of the LanguageType member for the user's UI culture; English for any other culture, including the invariant one.</summary>
        Public Shared ReadOnly Property CurrentLanguage As String
            Get
                Dim c As Globalization.CultureInfo = Globalization.CultureInfo.CurrentUICulture
                Dim name As String = c.Name.ToLowerInvariant()
                Select Case c.TwoLetterISOLanguageName
                    Case "ja" : Return LanguageType.日本語.ToString
                    Case "ko" : Return LanguageType.한국어.ToString
                    Case "zh"
                        If name.Contains("hant") OrElse name.EndsWith("-tw") OrElse name.EndsWith("-hk") OrElse name.EndsWith("-mo") OrElse name = "zh-cht" Then
                            Return LanguageType.繁體中文.ToString
                        End If
                        Return LanguageType.简体中文.ToString
                End Select
                Return LanguageType.English.ToString
            End Get
        End Property

        ''' <summary>Sets the Text of a Control, an AdvTree column or a DotNetBar item (tab, button item). An empty text leaves it as it is.</summary>
        Public Shared Sub ComponentUpdateLangText(Component As Object, Text As String)
            If String.IsNullOrEmpty(Text) Then Return
            If TypeOf Component Is Control Then
                DirectCast(Component, Control).Text = Text
            ElseIf TypeOf Component Is DevComponents.AdvTree.ColumnHeader Then
                DirectCast(Component, DevComponents.AdvTree.ColumnHeader).Text = Text
            ElseIf TypeOf Component Is DevComponents.DotNetBar.BaseItem Then
                DirectCast(Component, DevComponents.DotNetBar.BaseItem).Text = Text
            End If
        End Sub

        Public Shared Sub TextBoxXWatermarkUpdateLangText(TextBox As DevComponents.DotNetBar.Controls.TextBoxX, Text As String)
            If Not String.IsNullOrEmpty(Text) Then TextBox.WatermarkText = Text
        End Sub

        Public Shared Sub StringUpdateLangText(ByRef Target As String, Text As String)
            If Not String.IsNullOrEmpty(Text) Then Target = Text
        End Sub

        ''' <summary>Returns the program's title in the current language (the text given).</summary>
        Public Shared Function AssemblyTitleUpdateLangText(Title As String) As String
            Return If(String.IsNullOrEmpty(Title), SoftwareInfo.ProgramTitle, Title)
        End Function

        ' The English texts. MN_Tip_Advice holds '' where the caller puts the item's name.
        Public Shared ReadOnly AL_Title As String = "Settings Security"
        Public Shared ReadOnly AL_Hide As String = "Hide"
        Public Shared ReadOnly AL_ShowOnly As String = "Show only"
        Public Shared ReadOnly AL_AllItemsIn As String = "All items in"
        Public Shared ReadOnly AL_Cancel As String = "Cancel"
        Public Shared ReadOnly US_Settings As String = "Settings"
        Public Shared ReadOnly US_ControlPanel As String = "Control Panel"
        Public Shared ReadOnly US_Name As String = "Name"
        Public Shared ReadOnly US_Status As String = "Status"
        Public Shared ReadOnly US_Execute As String = "Execute"
        Public Shared ReadOnly US_CreateShortcut As String = "Create Shortcut"
        Public Shared ReadOnly US_Restore As String = "Restore"
        Public Shared ReadOnly US_Find As String = "Find"
        Public Shared ReadOnly US_Refresh As String = "Refresh"
        Public Shared ReadOnly US_Add As String = "Add"
        Public Shared ReadOnly US_Delete As String = "Delete"
        Public Shared ReadOnly US_Exit As String = "Exit"
        Public Shared ReadOnly MH_OpenSetting As String = "Open Settings"
        Public Shared ReadOnly MH_OpenCtrlPnl As String = "Open Control Panel"
        Public Shared ReadOnly CP_NoControlPanel As String = "Turn off access to Control Panel and PC settings"
        Public Shared ReadOnly CP_RedTip As String = "Items in red are hidden by policy."
        Public Shared ReadOnly CP_AdvUA As String = "Advanced User Accounts"
        Public Shared ReadOnly CP_SysConfig As String = "System Configuration"
        Public Shared ReadOnly CP_Services As String = "Services"
        Public Shared ReadOnly S_LGPE As String = "Local Group Policy Editor"
        Public Shared ReadOnly SP_Regedit As String = "Registry Editor"
        Public Shared ReadOnly W8_AllTasks As String = "All Tasks"
        Public Shared ReadOnly S_WiFi As String = "Wi-Fi"
        Public Shared ReadOnly S_AutoDownloads As String = "Automatic file downloads"
        Public Shared ReadOnly M_Unauth As String = "Unauthorized changes have been undone."
        Public Shared ReadOnly M_Changes As String = "Undo all changes and restore the defaults?"
        Public Shared ReadOnly M_Blocked As String = "This program has been blocked by the system administrator."
        Public Shared ReadOnly MN_Tip_Advice As String = "Delete '' from the Control Panel?"
        Public Shared ReadOnly msgSiteOptions As String =
            "Check the Settings pages to hide (or to show only) and apply: the choice is written as the SettingsPageVisibility policy, which hides those pages from every user." & vbCrLf & vbCrLf &
            "On the Control Panel tab, items in red are hidden by the DisallowCPL policy; Hide adds an item to it and Cancel removes it. Turning off Control Panel and PC settings sets the NoControlPanel policy for the current user."
    End Class
End Namespace
