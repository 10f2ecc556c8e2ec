' Fills the form's list views with shell information and keeps their check states and icons in
' step with the registry. On load, the form sizes its columns, shows itself, and then scans
' HKEY_CLASSES_ROOT for file extensions whose type has shell or shellex subkeys, while a progress
' form shows how far the scan has got. Each list item's ImageIndex relies on icons being appended
' to ImageList1 in the same order as the items are built, so the icon helpers must run in that
' order. Switching tabs re-reads the registry or the SendTo folder for the selected page. The
' program menu keeps ListBox2 and ListBox3 index-aligned with its menu items, and
' mnuProgram_Clicked reads them by index.
Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Formがロードされる時に発生する
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        '列の幅を設定する
        ListView1.Columns(1).Width = _
            ListView1.Width - _
            ListView1.Columns(0).Width - _
            SystemInformation.VerticalScrollBarWidth - _
            SystemInformation.Border3DSize.Width * 2

        ' The other lists with two columns copy ListView1's computed width rather than measuring
        ' themselves, so they assume they are as wide as ListView1.
        ListView3.Columns(1).Width = ListView1.Columns(1).Width
        ListView4.Columns(1).Width = ListView1.Columns(1).Width
        ListView7.Columns(1).Width = ListView1.Columns(1).Width
        ListView8.Columns(1).Width = ListView1.Columns(1).Width

        ' ListView6 has one column, so that column gets the whole client width minus the scroll
        ' bar and borders.
        ListView6.Columns(0).Width = _
            ListView6.Width - _
            SystemInformation.VerticalScrollBarWidth - _
            SystemInformation.Border3DSize.Width * 2

        ' Shell icons are requested with the small-icon flag, so the image list is sized to match
        ' them.
        ImageList1.ImageSize = SystemInformation.SmallIconSize


        ' The form is shown and painted before the slow registry scan starts; otherwise it would
        ' stay blank until AddListView returns.
        Me.Show()

        Me.Refresh()
        AddListView()
    End Sub

    ''' <summary>
    ''' Runs in two passes: the first collects qualifying extensions and their type descriptions
    ''' into two parallel 1-based Collections, and the second builds items from them once the fixed
    ''' entries and their icons are in place.
    ''' </summary>
    Private Sub AddListView()

        Dim strTypeKey As String
        Dim strTypeText As String

        Dim FolderKey As Microsoft.Win32.RegistryKey

        Dim objLvi As ListViewItem

        'キーの値を格納する
        Dim strKeyList As New Collection
        'キーの説明されている文字列を格納する
        Dim strKeyText As New Collection

        ' Only ListView1 has its redraw suspended; the other lists repaint as items are added.
        ListView1.BeginUpdate()

        Dim objForm As New Form2

        objForm.Show()

        objForm.Refresh()
        ' Focus goes back to the main form so the progress form does not take keyboard input.
        Me.Focus()

        Dim strKeyNames As String() = Microsoft.Win32.Registry.ClassesRoot.GetSubKeyNames()
        For idx As Integer = 0 To UBound(strKeyNames)

            '.で始まるならば
            If strKeyNames(idx).StartsWith(".") Then

                ' An extension key counts only if its default value names a type key, that type
                ' key has a non-empty default description, and it has a shell or shellex subkey.
                FolderKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(strKeyNames(idx), False)
                If FolderKey Is Nothing = False Then

                    ' A missing default value comes back as Nothing, which VB also treats as equal
                    ' to "", so an extension without a type name is skipped too.
                    strTypeKey = CType(FolderKey.GetValue(""), String)

                    'デフォルトの設定ならば
                    If strTypeKey = "" Then Continue For

                    FolderKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(strTypeKey, False)
                    If FolderKey Is Nothing = False Then

                        ' 説明の値を読み込む
                        strTypeText = CType(FolderKey.GetValue(""), String)
                        If strTypeText = "" Then Continue For 'デフォルトの設定ならば

                        If FolderKey.OpenSubKey("shell") Is Nothing = False Or _
                            FolderKey.OpenSubKey("shellex") Is Nothing = False Then

                            strKeyList.Add(strKeyNames(idx))
                            strKeyText.Add(strTypeText)

                        End If

                    End If


                End If

            End If

        Next idx


        ' '*'キーの追加
        AddImageList1("*")
        ' The fixed entries take image indexes 0 to 3 in the same order as their icons are added:
        ' "*" via AddImageList1 is 0, the two FolderIcon calls are 1 and 2, and DriveIcon is 3.
        objLvi = New ListViewItem()
        objLvi.Text = "*"
        objLvi.SubItems.Add("すべてのファイル")
        objLvi.ImageIndex = 0
        ListView1.Items.Add(objLvi.Clone)
        ListView3.Items.Add(objLvi.Clone)

        'フォルダキーの追加
        FolderIcon()
        objLvi = New ListViewItem()
        objLvi.Text = "Directory"
        objLvi.SubItems.Add("ファイル フォルダ")
        objLvi.ImageIndex = 1
        ListView1.Items.Add(objLvi.Clone)
        ListView3.Items.Add(objLvi.Clone)

        'Folder キーの追加
        FolderIcon()
        objLvi = New ListViewItem()
        objLvi.Text = "Folder"
        objLvi.SubItems.Add("フォルダ")
        objLvi.ImageIndex = 2
        ListView1.Items.Add(objLvi.Clone)
        ListView3.Items.Add(objLvi.Clone)


        'Directory.Audio キーの追加
        objLvi = New ListViewItem()
        ' The Directory.Audio and Directory.Video items, and the audio, video, image and text
        ' items, go only to ListView7 and reuse existing icons 2 and 0, so no image is added for
        ' them.
        objLvi.Text = "Directory.Audio"
        objLvi.SubItems.Add("Audioファイルが入っているフォルダ")
        objLvi.ImageIndex = 2
        ListView7.Items.Add(objLvi.Clone)

        'Directory.Video キーの追加
        objLvi = New ListViewItem()
        objLvi.Text = "Directory.Video"
        objLvi.SubItems.Add("Videoファイルが入っているフォルダ")
        objLvi.ImageIndex = 2
        ListView7.Items.Add(objLvi.Clone)

        objLvi = New ListViewItem()
        objLvi.Text = "audio"
        objLvi.SubItems.Add("すべてのAudioファイル")
        objLvi.ImageIndex = 0
        ListView7.Items.Add(objLvi.Clone)

        objLvi = New ListViewItem()
        objLvi.Text = "video"
        objLvi.SubItems.Add("すべてのVideoファイル")
        objLvi.ImageIndex = 0
        ListView7.Items.Add(objLvi.Clone)

        objLvi = New ListViewItem()
        objLvi.Text = "image"
        objLvi.SubItems.Add("すべてのImageファイル")
        objLvi.ImageIndex = 0
        ListView7.Items.Add(objLvi.Clone)

        objLvi = New ListViewItem()
        objLvi.Text = "text"
        objLvi.SubItems.Add("すべてのTextファイル")
        objLvi.ImageIndex = 0
        ListView7.Items.Add(objLvi.Clone)


        'ドライブキーの追加
        DriveIcon()
        objLvi = New ListViewItem()
        objLvi.Text = "Drive"
        objLvi.SubItems.Add("ドライブ")
        objLvi.ImageIndex = 3
        ListView1.Items.Add(objLvi.Clone)
        ListView3.Items.Add(objLvi.Clone)


        ' With no qualifying extensions, the loop below does not run and only the fixed entries
        ' appear.
        objForm.ProgressBar1.Minimum = 1
        objForm.ProgressBar1.Maximum = strKeyList.Count

        ' Collections are 1-based, so image index idx + 3 points at the icon just added: for
        ' example, the first extension (idx 1) gets index 4, the fifth image after the four fixed
        ' ones.
        For idx As Integer = 1 To strKeyList.Count

            ' DoEvents lets the progress form and the main form repaint during the long loop.
            Application.DoEvents()

            objForm.ProgressBar1.Value = idx
            objForm.Label2.Text = CType(strKeyList(idx), String)
            objForm.Label2.Refresh()

            AddImageList1(CType(strKeyList(idx), String))

            objLvi = New ListViewItem()
            objLvi.Text = CType(strKeyList(idx), String)
            objLvi.SubItems.Add(Convert.ToString(strKeyText.Item(idx)))
            objLvi.ImageIndex = idx + 3

            ListView1.Items.Add(objLvi.Clone)
            ListView3.Items.Add(objLvi.Clone)
            ListView4.Items.Add(objLvi.Clone)

            ' An extension appears in ListView7 when it has a SystemFileAssociations key, either
            ' under its own name or with the "-Contexter" suffix.
            If Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("SystemFileAssociations\" + strKeyList(idx)) Is Nothing = False Then
                ListView7.Items.Add(objLvi.Clone)
            ElseIf Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("SystemFileAssociations\" + strKeyList(idx) + "-Contexter") Is Nothing = False Then
                ListView7.Items.Add(objLvi.Clone)
            End If

            ' The extension key is opened again here to read its type name, and ListView8 gets the
            ' item when that type has ContextMenuHandlers under shellex or under
            ' shellex-Contexter.
            strTypeKey = CType(Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(CType(strKeyList(idx), String)).GetValue(""), String)
            If Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(strTypeKey & "\shellex\ContextMenuHandlers") Is Nothing = False Then
                ListView8.Items.Add(objLvi.Clone)
            ElseIf Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(strTypeKey & "\shellex-Contexter\ContextMenuHandlers") Is Nothing = False Then
                ListView8.Items.Add(objLvi.Clone)
            End If

        Next idx

        objForm.Close()

        ListView1.EndUpdate()


        strKeyList = Nothing
        strKeyText = Nothing

        ' Button19 closes the form, and it is enabled only after loading has finished.
        Button19.Enabled = True

    End Sub

    ''' <summary>
    ''' SHGFI_USEFILEATTRIBUTES makes the shell pick the icon from the name alone, so fName can be a
    ''' bare extension such as ".txt" or "*" that does not exist on disk.
    ''' </summary>
    Private Sub AddImageList1(ByVal fName As String)

        Dim shfi As SHFILEINFO

        shfi = New SHFILEINFO
        ' The two buffers are sized to the MAX_PATH and 80-character fields of the SHFILEINFO
        ' structure.
        shfi.szDisplayName = New String(CType(vbNullChar, Char), 260)
        shfi.szTypeName = New String(CType(vbNullChar, Char), 80)

        SHGetFileInfo(fName, 0, shfi, Marshal.SizeOf(shfi), SHGFI_ICON Or SHGFI_USEFILEATTRIBUTES Or SHGFI_SMALLICON)

        ' The clone is added so that the image list holds its own icon instead of the one wrapping
        ' the shell's handle, which is then destroyed.
        ImageList1.Images.Add(System.Drawing.Icon.FromHandle(shfi.hIcon).Clone)
        DestroyIcon(shfi.hIcon)

    End Sub
    ''' <summary>
    ''' Uses the real System folder to get the standard folder icon, without
    ''' SHGFI_USEFILEATTRIBUTES, so the path must exist.
    ''' </summary>
    Private Sub FolderIcon()

        Dim shfi As SHFILEINFO

        shfi = New SHFILEINFO
        shfi.szDisplayName = New String(CType(vbNullChar, Char), 260)
        shfi.szTypeName = New String(CType(vbNullChar, Char), 80)

        SHGetFileInfo(System.Environment.GetFolderPath(System.Environment.SpecialFolder.System), 0, shfi, Marshal.SizeOf(shfi), SHGFI_ICON Or SHGFI_SMALLICON)

        ImageList1.Images.Add(System.Drawing.Icon.FromHandle(shfi.hIcon).Clone)
        DestroyIcon(shfi.hIcon)

    End Sub
    ''' <summary>
    ''' Takes the drive icon from the root of the drive the executable runs from.
    ''' </summary>
    Private Sub DriveIcon()

        Dim shfi As SHFILEINFO

        shfi = New SHFILEINFO
        shfi.szDisplayName = New String(CType(vbNullChar, Char), 260)
        shfi.szTypeName = New String(CType(vbNullChar, Char), 80)

        SHGetFileInfo(System.IO.Path.GetPathRoot(System.Reflection.Assembly.GetExecutingAssembly.Location), 0, shfi, Marshal.SizeOf(shfi), SHGFI_ICON Or SHGFI_SMALLICON)

        ImageList1.Images.Add(System.Drawing.Icon.FromHandle(shfi.hIcon).Clone)
        DestroyIcon(shfi.hIcon)

    End Sub
    ''' <summary>
    ''' Puts icons into ImageList2 for the SendTo list, and reads them from the actual file at
    ''' fName, not from its extension alone.
    ''' </summary>
    Private Sub AddImageList2(ByVal fName As String)

        Dim shfi As SHFILEINFO

        shfi = New SHFILEINFO
        shfi.szDisplayName = New String(CType(vbNullChar, Char), 260)
        shfi.szTypeName = New String(CType(vbNullChar, Char), 80)

        SHGetFileInfo(fName, 0, shfi, Marshal.SizeOf(shfi), SHGFI_ICON Or SHGFI_SMALLICON)

        ImageList2.Images.Add(System.Drawing.Icon.FromHandle(shfi.hIcon).Clone)
        DestroyIcon(shfi.hIcon)

    End Sub

    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        Me.Close()
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged


        Me.Refresh()

        ' Tabs are recognised by their caption text, so renaming a tab breaks the matching branch.
        If TabControl1.SelectedTab.Text = "メニューに追加" Then

            'コンテキストメニューにあるファイル形式の一覧
            ListView1.Focus()

        ElseIf TabControl1.SelectedTab.Text = "メニューの編集" Then

            'メニュー項目の編集タブ
            'ListView3の無効表示を考慮してフォーカスを返す
            ListView3.Focus()
            ListView3.SelectedItems.Clear()
            ' Item 0 always exists in ListView3 because AddListView adds the fixed "*" entry
            ' first.
            ListView3.Items.Item(0).Focused = True
            ListView3.Items.Item(0).Selected = True

        ElseIf TabControl1.SelectedTab.Text = "新規作成" Then

            ShellNewRefresh()

            If ListView5.Items.Count > 0 Then
                ListView5.Items.Item(0).Focused = True
                ListView5.Items.Item(0).Selected = True
            End If

        ElseIf TabControl1.SelectedTab.Text = "送る" Then

            SendToRefresh()
            If ListView6.Items.Count > 0 Then
                ListView6.Items.Item(0).Selected = True
            End If
            ListView6.Focus()

        ElseIf TabControl1.SelectedTab.Text = "その他" Then

            ListView7Refresh()
            ListView8Refresh()

            ListView7.Focus()

            ' The restore button reflects BackUp\BackUp.reg beside the executable, showing its
            ' last write time and staying disabled when the file is absent.
            Dim strBackPath As String = System.IO.Path.GetDirectoryName( _
                System.Reflection.Assembly.GetExecutingAssembly.Location) & "\BackUp\BackUp.reg"

            If System.IO.File.Exists(strBackPath) Then
                Button18.Text = CType(System.IO.File.GetLastWriteTime(strBackPath), String) & vbCrLf & "に戻す"
                Button18.Enabled = True
            Else
                Button18.Text = "バックアップされていません"
                Button18.Enabled = False
            End If

        End If


    End Sub

    ''' <summary>
    ''' Sets the check marks from the registry: unchecked when the plain SystemFileAssociations key
    ''' exists, checked when only the "-Contexter" key exists, and unchanged when neither exists.
    ''' </summary>
    Private Sub ListView7Refresh()

        ' Tag holds "Refresh" while Checked is being set from code, and it is reset to an empty
        ' string once every item is done.
        ListView7.Tag = "Refresh"

        For i As Integer = 0 To ListView7.Items.Count - 1

            If Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("SystemFileAssociations\" & ListView7.Items.Item(i).Text) Is Nothing = False Then

                ListView7.Items.Item(i).Checked = False

            ElseIf Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("SystemFileAssociations\" & ListView7.Items.Item(i).Text & "-Contexter") Is Nothing = False Then

                ListView7.Items.Item(i).Checked = True

            End If

        Next i

        ListView7.Tag = ""

    End Sub

    ''' <summary>
    ''' An item is checked when its type key has no shellex subkey, and unchecked when it has one.
    ''' </summary>
    Private Sub ListView8Refresh()

        ListView8.Tag = "Refresh"

        For i As Integer = 0 To ListView8.Items.Count - 1

            ' The item text is an extension, and its default value gives the type key name that
            ' \shellex is appended to.
            Dim ShellexKey As Microsoft.Win32.RegistryKey = _
                Microsoft.Win32.Registry.ClassesRoot.OpenSubKey( _
                    Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(ListView8.Items.Item(i).Text).GetValue("") + "\shellex")

            If ShellexKey Is Nothing = True Then
                ListView8.Items.Item(i).Checked = True
            Else
                ListView8.Items.Item(i).Checked = False
            End If

        Next i

        ListView8.Tag = ""

    End Sub

    ''' <summary>
    ''' The list and ImageList2 are cleared together, so each new item's ImageIndex (Count - 1)
    ''' points at the icon added just before it.
    ''' </summary>
    Private Sub SendToRefresh()
        ListView6.BeginUpdate()
        ListView6.Items.Clear()


        'シェルのアイコンを取得する
        ImageList2.Images.Clear()

        '送るファイルが入っているパスを取得する
        Dim SendToPath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.SendTo)

        ' Only files directly in the SendTo folder are listed, and subfolders are not read.
        Dim strFiles() As String = System.IO.Directory.GetFiles(SendToPath)
        For i As Integer = 0 To strFiles.Length - 1

            '隠しファイル以外
            If (GetAttr(strFiles(i)) And FileAttribute.Hidden) = 0 Then

                AddImageList2(strFiles(i))

                Dim objLvi As New ListViewItem
                objLvi.Text = System.IO.Path.GetFileNameWithoutExtension(strFiles(i))
                objLvi.ImageIndex = ImageList2.Images.Count - 1
                ' The full path is kept in Tag, because the item text drops both the folder and
                ' the extension.
                objLvi.Tag = strFiles(i)
                ListView6.Items.Add(objLvi.Clone)
            End If
        Next
        ListView6.EndUpdate()
    End Sub

    ''' <summary>
    ''' Shared by Button1 and Button3. ListBox2 holds the menu captions and ListBox3 holds the
    ''' matching program at the same index, so menu item N corresponds to ListBox3 item N.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, Button3.Click

        Me.Cursor = Cursors.WaitCursor


        'ContextMenuを使用して実行ファイルを選択する
        ContextMenu1.MenuItems.Clear()

        ListBox2.Items.Clear()
        ListBox3.Items.Clear()

        ListBox2.Items.Add("メモ帳")
        ListBox3.Items.Add("NOTEPAD.EXE")

        ListBox2.Items.Add("ペイント")
        ListBox3.Items.Add("mspaint.exe")

        ListBox2.Items.Add("エクスプローラ")
        ListBox3.Items.Add("explorer.exe")

        ListBox2.Items.Add("Internet Explorer")
        ListBox3.Items.Add("iexplore.exe")

        '区切り
        ListBox2.Items.Add("-")
        ' A caption of "-" makes a menu separator, and "-" is also stored in ListBox3 to keep both
        ' lists aligned.
        ListBox3.Items.Add("-")

        ListBox2.Items.Add("実行ファイルを選択...")
        ' The last entry opens a file dialog, so ListBox3 gets only a placeholder here to keep the
        ' indexes in step.
        ListBox3.Items.Add("-")

        For idx As Integer = 0 To ListBox2.Items.Count - 1
            ContextMenu1.MenuItems.Add(New MenuItem(CType(ListBox2.Items.Item(idx), String), AddressOf mnuProgram_Clicked))
        Next idx

        Me.Cursor = Cursors.Default

        Me.ContextMenu1.Show(Me, Me.PointToClient(System.Windows.Forms.Cursor.Position))

    End Sub
    ''' <summary>
    ''' Walks Folder recursively and adds every .lnk shortcut whose target ends in .exe, putting the
    ''' shortcut name in ListBox2 and the target in ListBox3.
    ''' </summary>
    Private Sub EnumDirectory(ByVal Folder As String)

        Dim WSh = CreateObject("WScript.Shell")
        Dim colFiles() As String = System.IO.Directory.GetFiles(Folder)

        Dim objShortcut As Object
        Dim objShortCutPath As String

        For idx As Integer = 0 To colFiles.Length - 1

            If System.IO.Path.GetExtension(colFiles(idx)).ToLower = ".lnk" Then

                objShortcut = WSh.CreateShortcut(colFiles(idx))
                objShortCutPath = objShortcut.TargetPath

                If System.IO.Path.GetExtension(objShortCutPath).ToLower = ".exe" Then

                    ListBox2.Items.Add(System.IO.Path.GetFileNameWithoutExtension(colFiles(idx)))
                    ListBox3.Items.Add(objShortCutPath)

                End If

                objShortcut = Nothing

            End If

        Next idx

        WSh = Nothing

        Dim colFolders() As String = System.IO.Directory.GetDirectories(Folder)
        For idx As Integer = 0 To colFolders.Length - 1

            ' Subfolders are skipped only when their full path exactly matches one of these three
            ' folders under the Programs folder.
            If colFolders(idx) <> System.Environment.GetFolderPath(System.Environment.SpecialFolder.Programs) & "\アクセサリ" And _
                colFolders(idx) <> System.Environment.GetFolderPath(System.Environment.SpecialFolder.Programs) & "\ゲーム" And _
                colFolders(idx) <> System.Environment.GetFolderPath(System.Environment.SpecialFolder.Programs) & "\スタートアップ" Then

                EnumDirectory(colFolders(idx))

            End If

        Next idx

    End Sub


    ''' <summary>
    ''' The active tab decides the target: tab 0 fills TextBox2 and TextBox3, and any other tab
    ''' fills TextBox5 and TextBox6.
    ''' </summary>
    Private Sub mnuProgram_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim sItem As MenuItem = CType(sender, MenuItem)

        Dim objTextBox2 As TextBox
        Dim objTextBox3 As TextBox

        If TabControl1.SelectedIndex = 0 Then
            objTextBox2 = TextBox2
            objTextBox3 = TextBox3
        Else
            objTextBox2 = TextBox5
            objTextBox3 = TextBox6

        End If

        ' The last menu item is the file-dialog entry, and it is found by its position, not by its
        ' caption.
        If sItem.Index = sItem.Parent.MenuItems.Count - 1 Then

            'ファイルを選択する

            With New OpenFileDialog

                .AddExtension = True
                .CheckFileExists = True
                .CheckPathExists = True
                .Multiselect = False
                .ReadOnlyChecked = False
                .ShowReadOnly = False
                .RestoreDirectory = True
                .ValidateNames = True
                ' With DereferenceLinks off, choosing a shortcut returns the .lnk path itself, not
                ' its target.
                .DereferenceLinks = False
                .DefaultExt = ".exe"
                .InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles)
                .Filter = "実行ファイル(*.exe)|*.exe"
                .FilterIndex = 1
                .FileName = ""

                If .ShowDialog() = DialogResult.OK Then
                    objTextBox2.Text = .FileName
                End If

            End With

        Else

            ' The menu index doubles as the ListBox3 index, which works because Button1_Click adds
            ' both in the same order.
            objTextBox2.Text = CType(ListBox3.Items(sItem.Index), String)

        End If

        'プログラム名を選択する
        objTextBox2.SelectionStart = objTextBox2.Text.Length

        ' The argument text is set even when the file dialog is cancelled, in which case the
        ' program text stays as it was.
        objTextBox3.Text = """%1"""

    End Sub


End Class
