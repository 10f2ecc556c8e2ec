' Manages three Explorer-related settings from one form: the "new file" (ShellNew) entry for a
' file extension, the contents of the user's SendTo folder, and on/off switches that move registry
' subkeys out of place and back. Selections and checks drive reads and writes under
' HKEY_CLASSES_ROOT. A switch moves a subkey to a suffixed sibling through RegistryKeyCopy,
' deleting the source only after the copy succeeds. SendTo actions change files on disk, call
' SendToRefresh to rebuild ListView6, and then reselect the changed item by comparing item Tags
' with the new path. An export and import of all of HKEY_CLASSES_ROOT through regedit.exe gives a
' restore point stored beside the executable.
Imports Microsoft.Win32
Imports System.IO
Imports System.Reflection

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナによって生成されたコード "

    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach handlers; RadioButton1 to RadioButton4
    ''' stand for the ShellNew kinds NullFile, FileName, Command, and any other content this form
    ''' does not edit.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents ListView6 As System.Windows.Forms.ListView
    Friend WithEvents ListView7 As System.Windows.Forms.ListView
    Friend WithEvents ListView8 As System.Windows.Forms.ListView
    Friend WithEvents Button18 As System.Windows.Forms.Button

#End Region

    ''' <summary>
    ''' Reads the ShellNew entry for the selected extension into the radio buttons and TextBox7. The
    ''' extension key's default value names a ProgID. When the extension key has a subkey of that
    ''' name, ShellNew is read from extension\ProgID\ShellNew; otherwise it is read from
    ''' extension\ShellNew. Example: Tag ".abc" with default "abcfile" and an existing
    ''' ".abc\abcfile" subkey reads ".abc\abcfile\ShellNew".
    ''' </summary>
    Private Sub ListView5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView5.SelectedIndexChanged
        Dim RegBase As RegistryKey
        Dim ProgID As String

        If ListView5.SelectedItems.Count = 0 Then Exit Sub

        RegBase = Registry.ClassesRoot.OpenSubKey(CType(ListView5.SelectedItems(0).Tag, String))
        ProgID = CType(RegBase.GetValue("", ""), String)

        ' This only tests whether a ProgID subkey exists under the extension key; the key actually
        ' read is reopened from the root on the next lines.
        RegBase = RegBase.OpenSubKey(ProgID)

        If RegBase Is Nothing Then
            RegBase = Registry.ClassesRoot.OpenSubKey(CType(ListView5.SelectedItems(0).Tag, String) & "\ShellNew")
        Else
            RegBase = Registry.ClassesRoot.OpenSubKey(CType(ListView5.SelectedItems(0).Tag, String) & "\" & ProgID & "\ShellNew")
        End If

        ' Cleared first so the previous extension's file name does not linger; when no ShellNew
        ' key exists, the radio buttons keep their previous state.
        TextBox7.Text = ""

        ' Value names are tested in a fixed order, so a key holding both FileName and NullFile
        ' shows as FileName. A Command counts as RadioButton3 only when it equals the exact string
        ' Button8 writes. Any other command, a Data value or unknown content falls to
        ' RadioButton4.
        If Not RegBase Is Nothing Then
            If Not RegBase.GetValue("FileName") Is Nothing Then
                RadioButton2.Checked = True
                TextBox7.Text = CType(RegBase.GetValue("FileName", ""), String)
            ElseIf Not RegBase.GetValue("Command") Is Nothing Then
                If RegBase.GetValue("Command", "") = (ControlChars.Quote & Path.GetDirectoryName([Assembly].GetExecutingAssembly.Location) & "\OpenShellNew" & ControlChars.Quote & " " & ControlChars.Quote & "%2" & ControlChars.Quote) Then
                    RadioButton3.Checked = True
                Else
                    RadioButton4.Checked = True
                End If
            ElseIf Not RegBase.GetValue("Data") Is Nothing Then
                RadioButton4.Checked = True
            ElseIf Not RegBase.GetValue("NullFile") Is Nothing Then
                RadioButton1.Checked = True
            Else
                RadioButton4.Checked = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds a popup menu of the files in the user's Templates folder whose extension matches the
    ''' selected extension; choosing one fills TextBox7 through mnuTemplates_Clicked.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim cMenu As ContextMenu
        Dim Files() As String
        Dim I As Integer

        If ListView5.SelectedItems.Count = 0 Then Exit Sub

        cMenu = New ContextMenu

        Files = Directory.GetFiles(Environment.GetFolderPath(Environment.SpecialFolder.Templates))

        For I = 0 To Files.Length - 1
            ' Only the file's extension is lowered, so a match needs the Tag to be stored in
            ' lowercase, e.g. "Report.DOCX" matches the Tag ".docx".
            If LCase(Path.GetExtension(Files(I))) = ListView5.SelectedItems(0).Tag Then
                cMenu.MenuItems.Add(New MenuItem(Path.GetFileName(Files(I)), AddressOf mnuTemplates_Clicked))
            End If
        Next

        ' An empty menu means no matching template, so the user is told to add one to the
        ' Templates folder instead of being shown an empty popup.
        If cMenu.MenuItems.Count = 0 Then
            MsgBox("『Templates』フォルダに、テンプレートを入れてください！", MsgBoxStyle.Exclamation)
        Else
            ' Cursor.Position is in screen coordinates; PointToClient converts it so the menu
            ' opens under the pointer relative to this form.
            cMenu.Show(Me, PointToClient(System.Windows.Forms.Cursor.Position))
        End If
    End Sub

    ''' <summary>
    ''' Only the bare file name goes into TextBox7, and Button8 stores that name as the FileName
    ''' value.
    ''' </summary>
    Private Sub mnuTemplates_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mnu As MenuItem

        mnu = CType(sender, MenuItem)
        TextBox7.Text = mnu.Text
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Shell("explorer.exe " & Environment.GetFolderPath(Environment.SpecialFolder.Templates), AppWinStyle.NormalFocus, False)
    End Sub

    ''' <summary>
    ''' Shared by all four radio buttons. TextBox7 and the template button are enabled only for
    ''' RadioButton2, and Button8 is disabled for RadioButton4. The sender is tested by identity,
    ''' not by its Checked value.
    ''' </summary>
    Private Sub RadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged, RadioButton4.CheckedChanged
        Dim RB As RadioButton

        RB = CType(sender, RadioButton)

        If RB Is RadioButton2 Then
            TextBox7.Enabled = True
            Button6.Enabled = True
        Else
            TextBox7.Enabled = False
            Button6.Enabled = False
        End If

        If RB Is RadioButton4 Then
            Button8.Enabled = False
        Else
            Button8.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Writes the chosen ShellNew kind for the selected extension after confirmation. The key
    ''' follows the same ProgID rule as ListView5_SelectedIndexChanged, but CreateSubKey opens it
    ''' writable and creates it if absent.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim RegBase As RegistryKey
        Dim ProgID As String
        Dim VName() As String
        Dim C As Integer

        If ListView5.SelectedItems.Count = 0 Then Exit Sub
        If MsgBox("これで設定してよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub

        RegBase = Registry.ClassesRoot.OpenSubKey(CType(ListView5.SelectedItems(0).Tag, String))
        ProgID = CType(RegBase.GetValue("", ""), String)

        RegBase = RegBase.OpenSubKey(ProgID)

        If RegBase Is Nothing Then
            RegBase = Registry.ClassesRoot.CreateSubKey(CType(ListView5.SelectedItems(0).Tag, String) & "\ShellNew")
        Else
            RegBase = Registry.ClassesRoot.CreateSubKey(CType(ListView5.SelectedItems(0).Tag, String) & "\" & ProgID & "\ShellNew")
        End If

        ' Every existing value is removed first so that only one of NullFile, FileName or Command
        ' remains; passing False makes DeleteValue ignore a name that is already gone.
        VName = RegBase.GetValueNames
        For C = 0 To VName.Length - 1
            RegBase.DeleteValue(VName(C), False)
        Next

        ' With RadioButton4 checked, nothing is written after the clearing above;
        ' RadioButton_CheckedChanged disables Button8 in that state.
        If RadioButton1.Checked = True Then
            RegBase.SetValue("NullFile", "")
        ElseIf RadioButton2.Checked = True Then
            RegBase.SetValue("FileName", TextBox7.Text)
        ElseIf RadioButton3.Checked = True Then
            ' This string must match the comparison made when loading character for character,
            ' quotes included. Otherwise the entry reloads as RadioButton4.
            RegBase.SetValue("Command", ControlChars.Quote & Path.GetDirectoryName([Assembly].GetExecutingAssembly.Location) & "\OpenShellNew" & ControlChars.Quote & " " & ControlChars.Quote & "%2" & ControlChars.Quote)
        End If

        RegBase.Close()
    End Sub

    ''' <summary>
    ''' Renames the selected SendTo item in place: only the base name changes, and the folder and
    ''' extension are kept from the Tag path. Example: Tag "...\SendTo\Notepad.lnk" with input
    ''' "Editor" becomes "...\SendTo\Editor.lnk". An empty input, which InputBox also returns on
    ''' Cancel, does nothing.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Dim NewName As String

        If ListView6.SelectedItems.Count = 0 Then Exit Sub

        NewName = InputBox("変更後の名前を入力してください", , ListView6.SelectedItems(0).Text)

        If NewName <> "" Then
            ' Repaints the form so the closed input box is not left drawn while the file operation
            ' runs.
            Me.Refresh()

            NewName = Path.GetDirectoryName(CType(ListView6.SelectedItems(0).Tag, String)) & "\" & NewName & Path.GetExtension(CType(ListView6.SelectedItems(0).Tag, String))

            ' From here on, errors from the runtime file calls are recorded in Err instead of
            ' being raised, and Err.Number is checked right after the call.
            On Error Resume Next

            Rename(CType(ListView6.SelectedItems(0).Tag, String), NewName)

            If Err.Number <> 0 Then
                MsgBox("名前の変更に失敗しました！", MsgBoxStyle.Critical, "Contexter")
            Else
                ' The item is updated directly rather than rebuilt, so the selection stays on the
                ' renamed entry and its Tag matches the new path.
                ListView6.SelectedItems(0).Text = Path.GetFileNameWithoutExtension(NewName)
                ListView6.SelectedItems(0).Tag = NewName
            End If
        End If

        ListView6.Focus()

    End Sub

    ''' <summary>
    ''' Deletes the selected SendTo file after confirmation, then rebuilds ListView6 and selects its
    ''' first item if any items remain.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        If ListView6.SelectedItems.Count = 0 Then Exit Sub

        If MsgBox("『" & ListView6.SelectedItems(0).Text & "』を削除してよろしいでしょうか？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            On Error Resume Next

            Kill(ListView6.SelectedItems(0).Tag)

            If Err.Number <> 0 Then
                MsgBox("削除に失敗しました！", MsgBoxStyle.Critical)
            Else
                SendToRefresh()
            End If
        End If

        If ListView6.Items.Count > 0 Then
            ListView6.Items(0).Selected = True
        End If

        ListView6.Focus()
    End Sub

    ''' <summary>
    ''' Copies the selected SendTo file to a location the user picks, as a backup. The filter and
    ''' default extension come from the source file's extension, so saving as "Notepad" for a ".lnk"
    ''' item gives "Notepad.lnk".
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        Dim sDialog As New SaveFileDialog

        If ListView6.SelectedItems.Count = 0 Then Exit Sub

        With sDialog
            .AddExtension = True
            .CheckFileExists = False
            .CheckPathExists = False
            .CreatePrompt = False
            ' With DereferenceLinks off, choosing an existing shortcut as the target returns the
            ' .lnk path itself.
            .DereferenceLinks = False
            .OverwritePrompt = True
            .RestoreDirectory = True
            .ValidateNames = True

            .FileName = ListView6.SelectedItems(0).Text

            .Filter = "*" & Path.GetExtension(CType(ListView6.SelectedItems(0).Tag, String)) & "|*" & Path.GetExtension(CType(ListView6.SelectedItems(0).Tag, String))
            .FilterIndex = 1

            .DefaultExt = Path.GetExtension(CType(ListView6.SelectedItems(0).Tag, String))
            .Title = "バックアップ"
        End With

        If sDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.Refresh()

            ' When the chosen path is the source file itself, no copy is made and no message is
            ' shown.
            If sDialog.FileName <> CType(ListView6.SelectedItems(0).Tag, String) Then
                On Error Resume Next

                FileCopy(CType(ListView6.SelectedItems(0).Tag, String), sDialog.FileName)

                If Err.Number <> 0 Then
                    MsgBox("バックアップに失敗しました！", MsgBoxStyle.Critical, "Contexter")
                Else
                    MsgBox("バックアップしました♪", MsgBoxStyle.Information, "Contexter")
                End If
            End If
        End If

        sDialog.Dispose()

        ListView6.Focus()
    End Sub

    ''' <summary>
    ''' Adds a SendTo shortcut to a chosen executable through the WScript.Shell COM object, using
    ''' late binding. The shortcut is named after the executable, so "C:\Tools\app.exe" gives
    ''' "SendTo\app.lnk". After SendToRefresh, the new item is found by comparing each Tag with that
    ''' same path.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        Dim oDialog As New OpenFileDialog
        Dim WsShell As Object
        Dim lnkFile As Object
        Dim C As Integer

        With oDialog
            .AddExtension = True
            .CheckFileExists = True
            .CheckPathExists = True
            .Multiselect = False
            .ReadOnlyChecked = False
            .ShowReadOnly = False
            .RestoreDirectory = True
            .ValidateNames = True
            ' DereferenceLinks on means that picking a shortcut to an .exe yields the executable's
            ' path, which becomes the new shortcut's target.
            .DereferenceLinks = True

            .DefaultExt = ".exe"
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
            .Filter = "実行ファイル(*.exe)|*.exe"
            .FilterIndex = 1
            .FileName = ""
        End With

        If oDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.Refresh()

            WsShell = CreateObject("WScript.Shell")
            lnkFile = WsShell.CreateShortcut(Environment.GetFolderPath(Environment.SpecialFolder.SendTo) & "\" & Path.GetFileNameWithoutExtension(oDialog.FileName) & ".lnk")

            lnkFile.TargetPath = oDialog.FileName
            lnkFile.Save()

            lnkFile = Nothing
            WsShell = Nothing

            SendToRefresh()

            For C = 0 To ListView6.Items.Count - 1
                If ListView6.Items(C).Tag = (Environment.GetFolderPath(Environment.SpecialFolder.SendTo) & "\" & Path.GetFileNameWithoutExtension(oDialog.FileName) & ".lnk") Then
                    ListView6.Items(C).Selected = True
                    ListView6.Items(C).Focused = True
                    Exit For
                End If
            Next
        End If

        oDialog.Dispose()

        ListView6.Focus()
    End Sub

    ''' <summary>
    ''' Works like Button13 but for a folder: the shortcut is named after the last path segment, so
    ''' "D:\Work" gives "SendTo\Work.lnk".
    ''' </summary>
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        Dim oDialog As New FolderBrowserDialog
        Dim WsShell As Object
        Dim lnkFile As Object
        Dim C As Integer

        With oDialog
            .Description = "送るに登録するフォルダを選択してください"
            .ShowNewFolderButton = True
            .RootFolder = Environment.SpecialFolder.Desktop
            .SelectedPath = ""
        End With

        If oDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.Refresh()

            WsShell = CreateObject("WScript.Shell")
            lnkFile = WsShell.CreateShortcut(Environment.GetFolderPath(Environment.SpecialFolder.SendTo) & "\" & Path.GetFileName(oDialog.SelectedPath) & ".lnk")

            lnkFile.TargetPath = oDialog.SelectedPath
            lnkFile.Save()

            lnkFile = Nothing
            WsShell = Nothing

            SendToRefresh()

            For C = 0 To ListView6.Items.Count - 1
                If ListView6.Items(C).Tag = (Environment.GetFolderPath(Environment.SpecialFolder.SendTo) & "\" & Path.GetFileName(oDialog.SelectedPath) & ".lnk") Then
                    ListView6.Items(C).Selected = True
                    ListView6.Items(C).Focused = True
                    Exit For
                End If
            Next
        End If

        oDialog.Dispose()

        ListView6.Focus()
    End Sub

    ''' <summary>
    ''' Moves a chosen file into the SendTo folder under the same name, starting the browse in the
    ''' Start Menu folder. Rename to a different directory moves the file, and it raises an error if
    ''' SendTo already holds that name, which shows the failure message.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        Dim oDialog As New OpenFileDialog
        Dim C As Integer

        With oDialog
            .AddExtension = True
            .CheckFileExists = True
            .CheckPathExists = True
            .Multiselect = False
            .ReadOnlyChecked = False
            .ShowReadOnly = False
            .RestoreDirectory = True
            .ValidateNames = True
            ' With DereferenceLinks off, picking a .lnk returns the shortcut file itself, so the
            ' shortcut is moved rather than its target.
            .DereferenceLinks = False

            .DefaultExt = ""
            .Title = "元に戻す"
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.StartMenu)
            .Filter = "すべてのファイル(*.*)|*.*"
            .FilterIndex = 1
            .FileName = ""
        End With

        If oDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.Refresh()

            On Error Resume Next

            Rename(oDialog.FileName, Environment.GetFolderPath(Environment.SpecialFolder.SendTo) & "\" & Path.GetFileName(oDialog.FileName))

            If Err.Number <> 0 Then
                MsgBox("元に戻せません！", MsgBoxStyle.Critical, "Contexter")
            Else
                SendToRefresh()

                For C = 0 To ListView6.Items.Count - 1
                    If ListView6.Items(C).Tag = (Environment.GetFolderPath(Environment.SpecialFolder.SendTo) & "\" & Path.GetFileName(oDialog.FileName)) Then
                        ListView6.Items(C).Selected = True
                        ListView6.Items(C).Focused = True
                        Exit For
                    End If
                Next
            End If
        End If

        oDialog.Dispose()

        ListView6.Focus()
    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        Shell("explorer.exe " & Environment.GetFolderPath(Environment.SpecialFolder.SendTo), AppWinStyle.NormalFocus, False)
    End Sub

    ''' <summary>
    ''' Checking an item moves the key SystemFileAssociations\&lt;item text&gt; to a sibling named
    ''' with a fixed suffix. Unchecking copies the suffixed key back and deletes it. When
    ''' RegistryKeyCopy returns False because a key is missing, e.NewValue is reversed, so the check
    ''' mark stays as it was.
    ''' </summary>
    Private Sub ListView7_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ListView7.ItemCheck
        Dim SFAPrntKey As RegistryKey, TMPBckKey As RegistryKey, CpBaseKey As RegistryKey

        ' When the list's Tag is "Refresh", the handler returns at once, so check states set while
        ' the list is filled do not move any registry keys.
        If ListView7.Tag = "Refresh" Then Exit Sub

        SFAPrntKey = Registry.ClassesRoot.OpenSubKey("SystemFileAssociations", True)

        If e.NewValue = CheckState.Checked Then
            'チェックを入れた時

            CpBaseKey = SFAPrntKey.OpenSubKey(ListView7.Items(e.Index).Text)
            TMPBckKey = SFAPrntKey.CreateSubKey(ListView7.Items(e.Index).Text & "-Contexter")

            ' The source branch is deleted only after RegistryKeyCopy returns True, so a failed
            ' copy leaves the original in place.
            If RegistryKeyCopy(CpBaseKey, TMPBckKey) = True Then
                SFAPrntKey.DeleteSubKeyTree(ListView7.Items(e.Index).Text)
            Else
                e.NewValue = CheckState.Unchecked
            End If

            TMPBckKey.Close()
            If Not CpBaseKey Is Nothing Then CpBaseKey.Close()
        Else
            'チェックを外した時

            CpBaseKey = SFAPrntKey.CreateSubKey(ListView7.Items(e.Index).Text)
            TMPBckKey = SFAPrntKey.OpenSubKey(ListView7.Items(e.Index).Text & "-Contexter")

            If RegistryKeyCopy(TMPBckKey, CpBaseKey) = True Then
                SFAPrntKey.DeleteSubKeyTree(ListView7.Items(e.Index).Text & "-Contexter")
            Else
                e.NewValue = CheckState.Checked
            End If

            CpBaseKey.Close()
            If Not TMPBckKey Is Nothing Then TMPBckKey.Close()
        End If

        SFAPrntKey.Close()

        ' Rebuilds the list so its check marks reflect where the keys now are.
        ListView7Refresh()
    End Sub

    ''' <summary>
    ''' Applies the same switch to a ProgID's shellex subkey. The item text is an extension whose
    ''' default value names the ProgID, e.g. ".abc" with default "abcfile". Checking moves
    ''' abcfile\shellex to a suffixed sibling, and unchecking moves it back.
    ''' </summary>
    Private Sub ListView8_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ListView8.ItemCheck
        Dim ProgIDKey As RegistryKey, TMPBckKey As RegistryKey, CpBaseKey As RegistryKey

        If ListView8.Tag = "Refresh" Then Exit Sub

        ProgIDKey = Registry.ClassesRoot.OpenSubKey(CType(Registry.ClassesRoot.OpenSubKey(ListView8.Items(e.Index).Text).GetValue(""), String), True)


        ' Without a ProgID key there is nothing to move, so the requested state is inverted back
        ' and the check mark is unchanged.
        If ProgIDKey Is Nothing Then
            If e.NewValue = CheckState.Checked Then
                e.NewValue = CheckState.Unchecked
            Else
                e.NewValue = CheckState.Checked
            End If
        Else

            If e.NewValue = CheckState.Checked Then
                'チェックを入れた時

                CpBaseKey = ProgIDKey.OpenSubKey("shellex")
                TMPBckKey = ProgIDKey.CreateSubKey("shellex-Contexter")

                If RegistryKeyCopy(CpBaseKey, TMPBckKey) = True Then
                    ProgIDKey.DeleteSubKeyTree("shellex")
                Else
                    e.NewValue = CheckState.Unchecked
                End If

                TMPBckKey.Close()
                If Not CpBaseKey Is Nothing Then CpBaseKey.Close()
            Else
                'チェックを外した時

                CpBaseKey = ProgIDKey.CreateSubKey("shellex")
                TMPBckKey = ProgIDKey.OpenSubKey("shellex-Contexter")

                If RegistryKeyCopy(TMPBckKey, CpBaseKey) = True Then
                    ProgIDKey.DeleteSubKeyTree("shellex-Contexter")
                Else
                    e.NewValue = CheckState.Checked
                End If

                CpBaseKey.Close()
                If Not TMPBckKey Is Nothing Then TMPBckKey.Close()
            End If

        End If

        ProgIDKey.Close()

        ListView8Refresh()
    End Sub

    ''' <summary>
    ''' Exports all of HKEY_CLASSES_ROOT with regedit /e to BackUp\BackUp.reg in the executable's
    ''' folder. Shell is called with Wait set to True, so the handler blocks until regedit exits,
    ''' while Form2 serves only as a status window.
    ''' </summary>
    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        Dim BackUpPath As String
        Dim Form2W As Form2

        If MsgBox("現在のレジストリの、必要な部分をバックアップしてよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub

        Me.Refresh()

        BackUpPath = Path.GetDirectoryName([Assembly].GetExecutingAssembly.Location)
        BackUpPath &= "\BackUp\BackUp.reg"

        ' The old file is deleted first so the last-write time shown afterwards belongs to this
        ' export.
        If File.Exists(BackUpPath) Then Kill(BackUpPath)

        ' CreateDirectory does nothing when the folder already exists, so this is only needed the
        ' first time.
        Directory.CreateDirectory(Path.GetDirectoryName(BackUpPath))

        Form2W = New Form2
        Form2W.Show()
        Form2W.Label2.Text = ""
        Form2W.Text = "バックアップしています"
        Form2W.Label1.Text = "エクスポート中...."
        Form2W.ProgressBar1.Visible = False
        Form2W.Cursor = Cursors.WaitCursor
        Form2W.Refresh()

        Me.Cursor = Cursors.WaitCursor
        Me.Focus()

        Shell("regedit.exe /e " & ControlChars.Quote & BackUpPath & ControlChars.Quote & " HKEY_CLASSES_ROOT", AppWinStyle.NormalNoFocus, True)

        Form2W.Close()
        Me.Cursor = Cursors.Default

        MsgBox(File.GetLastWriteTime(BackUpPath) & vbCrLf & "バックアップしました。", MsgBoxStyle.Information)

        ' Button18's caption carries the backup time so the user sees which state a restore
        ' returns to.
        Button18.Text = File.GetLastWriteTime(BackUpPath) & vbCrLf & "に戻す"
        Button18.Enabled = True

    End Sub

    ''' <summary>
    ''' Imports the saved .reg file with regedit /s, which runs without regedit's own confirmation.
    ''' A .reg import writes the saved keys and values back but does not remove keys added since the
    ''' export. When the file is missing, the button is disabled instead.
    ''' </summary>
    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        Dim BackUpPath As String
        Dim Form2W As Form2

        BackUpPath = Path.GetDirectoryName([Assembly].GetExecutingAssembly.Location)
        BackUpPath &= "\BackUp\BackUp.reg"

        If File.Exists(BackUpPath) = False Then
            MsgBox("バックアップされていません！", MsgBoxStyle.Critical)
            Button18.Text = "バックアップされていません"
            Button18.Enabled = False
            Exit Sub
        End If

        If MsgBox(File.GetLastWriteTime(BackUpPath) & vbCrLf & "に戻してよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            Me.Refresh()

            Form2W = New Form2
            Form2W.Show()
            Form2W.Label2.Text = ""
            Form2W.Text = "元に戻しています"
            Form2W.Label1.Text = "インポート中...."
            Form2W.ProgressBar1.Visible = False
            Form2W.Cursor = Cursors.WaitCursor
            Form2W.Refresh()

            Me.Cursor = Cursors.WaitCursor
            Me.Focus()

            Shell("regedit.exe /s " & ControlChars.Quote & BackUpPath & ControlChars.Quote, AppWinStyle.NormalNoFocus, True)

            Form2W.Close()
            Me.Cursor = Cursors.Default

            MsgBox(File.GetLastWriteTime(BackUpPath) & vbCrLf & "に戻ました♪", MsgBoxStyle.Information)
        End If
    End Sub

    '----------------------------------------------------------------------
    'レジストリキーのコピー(重要)

    Private Function RegistryKeyCopy(ByVal kKey As RegistryKey, ByVal cKey As RegistryKey) As Boolean
        Dim kItem() As String, C As Integer, kBase As RegistryKey, cBase As RegistryKey

        ' Recursively copies every value and subkey of kKey into cKey, which must be writable. It
        ' returns False only when either key passed in is Nothing, and the ItemCheck handlers rely
        ' on that to reverse a check.
        RegistryKeyCopy = False

        'RegistryKeyがNothingの時
        If (kKey Is Nothing) Or (cKey Is Nothing) Then
            Exit Function
        End If

        '値を全てコピー
        kItem = kKey.GetValueNames

        For C = 0 To kItem.Length - 1
            ' The value kind is kept through GetValueKind, and DoNotExpandEnvironmentNames keeps
            ' ExpandString data such as "%SystemRoot%\x.dll" unexpanded, so the target stores the
            ' same text. The unnamed default value appears here with an empty name when it is set.
            cKey.SetValue(kItem(C), kKey.GetValue(kItem(C), "", RegistryValueOptions.DoNotExpandEnvironmentNames), kKey.GetValueKind(kItem(C)))
        Next

        'サブキーを全てコピー
        kItem = kKey.GetSubKeyNames

        ' Copies depth-first: for a source subkey "a\b", "a" is created under cKey and the
        ' recursive call then creates "b" under it.
        For C = 0 To kItem.Length - 1
            kBase = kKey.OpenSubKey(kItem(C))
            cBase = cKey.CreateSubKey(kItem(C))
            ' Source subkeys are opened read-only, which is enough because the copy only reads
            ' them. Each source and created target subkey is closed once its branch has been copied.
            RegistryKeyCopy(kBase, cBase)
            kBase.Close()
            cBase.Close()
        Next
        ' Values and subkeys already in cKey under other names are kept; the copy only adds or
        ' overwrites.
        RegistryKeyCopy = True
    End Function
End Class
