' Edits Windows Explorer shell registrations under HKEY_CLASSES_ROOT from the form: it adds
' context-menu verbs to chosen targets, shows, edits and deletes existing verbs, and switches
' ShellNew entries for the New menu on or off. The verb handlers resolve a target the same way: *,
' Directory, Folder and Drive are used as key names directly, and any other row is an extension
' whose default value names the class key. A ListView3 selection fills ListView9 with that class's
' verbs, and a ListView9 selection fills TextBox4 to TextBox6 and both check boxes. Button4 and
' Button5 write to the registry, then deselect and reselect the ListView3 row so both lists are
' rebuilt from the registry. ShellNewRefresh rebuilds ListView5 from ListView4 while ListView4.Tag
' holds "Refresh", and ListView4_ItemCheck reads that flag to ignore the check changes the refresh
' makes.
Imports System.IO
Imports Microsoft.Win32
Partial Public Class Form1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Checking a row here copies it into ListView2, and Button2_Click adds the new verb to each
    ''' row of ListView2.
    ''' </summary>
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Rows hold an extension in Text and a display name in SubItems(1); the list's Tag also serves
    ''' as the "Refresh" flag.
    ''' </summary>
    Friend WithEvents ListView4 As System.Windows.Forms.ListView
    ''' <summary>
    ''' Shows the display names of extensions that have a ShellNew entry; each row's Tag holds the
    ''' extension.
    ''' </summary>
    Friend WithEvents ListView5 As System.Windows.Forms.ListView
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Picks the class whose verbs appear in ListView9; rows at index 0 to 3 are never given a
    ''' shell default value by the buttons.
    ''' </summary>
    Friend WithEvents ListView3 As System.Windows.Forms.ListView
    ''' <summary>
    ''' Rows show verb labels; each Tag holds the verb's subkey name under shell.
    ''' </summary>
    Friend WithEvents ListView9 As System.Windows.Forms.ListView

#Region " 独自コード "

    '/*******************************************************************************
    ' * ListView1 ｱｲﾃﾑﾁｪｯｸ
    ' *     説明：ListView内のアイテムがチェックされた場合に呼び出され、ListView2
    ' *         にチェック中の拡張子のリストを一覧表示します。
    ' *     日付：08/08/08
    ' ******************************************************************************/
    Private Sub ListView1_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ListView1.ItemCheck
        ' ItemCheck fires before the state changes, so e.NewValue is the state being applied, not
        ' the item's current Checked value.
        If e.NewValue = CheckState.Checked Then
            ListView2.Items.Add(ListView1.Items(e.Index).Clone)
        Else
            ' Removes only the first row whose Text matches, and Text is also all that
            ' Button2_Click reads from a row.
            For i As Integer = 0 To ListView2.Items.Count - 1
                If ListView2.Items(i).Text = ListView1.Items(e.Index).Text Then
                    ListView2.Items.RemoveAt(i)
                    Exit For
                End If
            Next i
        End If

        ' From seven rows on, a vertical scroll bar is expected, so the column is narrowed by its
        ' width as well as both 3D borders.
        If ListView2.Items.Count >= 7 Then
            ListView2.Columns(0).Width = ListView2.Width - SystemInformation.VerticalScrollBarWidth - SystemInformation.Border3DSize.Width * 2
        Else
            ListView2.Columns(0).Width = ListView2.Width - SystemInformation.Border3DSize.Width * 2
        End If

        ListView2.Refresh()
    End Sub


    '/*******************************************************************************
    ' * Button2 クリック
    ' *     説明：[ 追加 ]ボタンがクリックされた場合に呼び出され、入力値のチェック
    ' *     後に拡張子に対して新規にコマンドを登録します。
    ' *     日付：08/08/08
    ' ******************************************************************************/
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' TextBox1 is the menu label and TextBox2 the program path; TextBox3, the arguments, may
        ' be empty.
        If TextBox1.Text = "" Or TextBox2.Text = "" Then
            MsgBox("必要な項目が入力されていません！", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If ListView2.Items.Count = 0 Then
            MsgBox("拡張子を選択してください！", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Dim key As String
        Dim keyValue As RegistryKey
        For i As Integer = 0 To ListView2.Items.Count - 1
            ' The verb subkey name is "Contexter" plus the current time in the current culture's
            ' format, so rows handled within the same second get the same name, and two extensions
            ' sharing one class write to the same subkey, the later one overwriting.
            key = "Contexter" & Now.ToString
            If ListView2.Items(i).Text = "*" Then
                keyValue = Registry.ClassesRoot.OpenSubKey("*", True)
            ElseIf ListView2.Items(i).Text = "Directory" Then
                keyValue = Registry.ClassesRoot.OpenSubKey("Directory", True)
            ElseIf ListView2.Items(i).Text = "Folder" Then
                keyValue = Registry.ClassesRoot.OpenSubKey("Folder", True)
            ElseIf ListView2.Items(i).Text = "Drive" Then
                keyValue = Registry.ClassesRoot.OpenSubKey("Drive", True)
            Else
                ' For an extension, the verb goes under the class its default value names, not
                ' under the extension itself; for example, an extension ".x" whose default is "y"
                ' leads to HKCR\y.
                keyValue = Registry.ClassesRoot.OpenSubKey(Registry.ClassesRoot.OpenSubKey(ListView2.Items(i).Text, True).GetValue(""), True)
            End If
            ' CreateSubKey creates shell and the verb subkey if they are missing and returns the
            ' verb key open for writing.
            keyValue = keyValue.CreateSubKey("shell\" & key)
            keyValue.SetValue("", TextBox1.Text)
            keyValue = keyValue.CreateSubKey("command")
            ' The stored form is the quoted path, a space, then the arguments; for example,
            ' C:\a.exe with "%1" gives "C:\a.exe" "%1", and an empty TextBox3 leaves a trailing
            ' space.
            keyValue.SetValue("", """" & TextBox2.Text & """" & " " & TextBox3.Text)
            ' Only the last key opened in this pass is closed here.
            keyValue.Close()
        Next i
        MsgBox("追加しました♪", MsgBoxStyle.Information)

    End Sub

    '/*******************************************************************************
    ' * ListView3 選択項目変更
    ' *     説明：ListView内の選択項目が変更された場合に呼び出され、レジストリか
    ' *     らディレクトリ名を取得した後、所属するサブキーの一覧をListView9に一
    ' *     覧表示します。
    ' *     日付：08/06/06
    ' *******************************************************************************/
    Private Sub ListView3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView3.SelectedIndexChanged
        'ノードが存在しない場合、処理を終了する
        If ListView3.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        '選択されたノードを取得する
        Dim item As ListViewItem
        item = ListView3.SelectedItems(0)

        'デフォルト項目かどうか
        If item.Index < 4 Then
            ' The default-verb check box is disabled for the first four rows, the same rows for
            ' which Button4_Click and Button5_Click never write the shell default value.
            CheckBox2.Enabled = False
        Else
            CheckBox2.Enabled = True
        End If

        'ディレクトリ名の取得
        Dim keySubKey As RegistryKey
        Dim strSubKeys() As String
        Dim strKeyName As String
        If item.Text = "*" Then
            strKeyName = "*"
        ElseIf item.Text = "Directory" Then
            strKeyName = "Directory"
        ElseIf item.Text = "Folder" Then
            strKeyName = "Folder"
        ElseIf item.Text = "Drive" Then
            strKeyName = "Drive"
        Else
            ' An extension resolves to the class named by its default value; this key is opened
            ' read-only.
            strKeyName = Registry.ClassesRoot.OpenSubKey(item.Text).GetValue("")
        End If

        'サブキーの取得
        keySubKey = Registry.ClassesRoot.OpenSubKey(strKeyName & "\shell")
        ' Cleared before the null check, so a class without a shell key shows an empty list.
        ListView9.Items.Clear()
        Dim strData As String
        Dim lvItem As ListViewItem
        If Not keySubKey Is Nothing Then
            strSubKeys = keySubKey.GetSubKeyNames()

            For i As Integer = 0 To strSubKeys.Length - 1
                'サブキーから既定の値を取得する
                strData = keySubKey.OpenSubKey(strSubKeys(i)).GetValue("", "")
                If strData = "" Then
                    '既定の値が存在しない場合は追加コマンドから値を取得する

                    If strSubKeys(i).ToLower = "open" Then
                        strData = "開く(&O)"
                        'プレビュー用の設定を調べる
                        If keySubKey.OpenSubKey(strSubKeys(i)).GetValue("MuiVerb", "") = "@shimgvw.dll,-550" Then
                            strData = "プレビュー(&V)"
                        End If
                    ElseIf strSubKeys(i).ToLower = "edit" Then
                        strData = "編集(&E)"
                    ElseIf strSubKeys(i).ToLower = "print" Then
                        strData = "印刷(&P)"
                    ElseIf strSubKeys(i).ToLower = "explore" Then
                        strData = "エクスプローラ(&X)"
                    ElseIf strSubKeys(i).ToLower = "find" Then
                        strData = "検索(&E)"
                    Else
                        ' Any other verb without a label shows its subkey name, so strData is not
                        ' empty after this block.
                        strData = strSubKeys(i)
                    End If
                End If

                If strData <> "" Then
                    'リストビューに表示（Tagにキー名を保存）
                    lvItem = New ListViewItem(strData)
                    ' Tag keeps the subkey name so that later handlers can build shell\<verb>
                    ' paths whatever label is shown.
                    lvItem.Tag = strSubKeys(i)
                    ListView9.Items.Add(lvItem)
                End If
            Next i
        End If

        'もし項目が1つだけだったら既定の値としてみなす
        If ListView9.Items.Count = 1 Then
            ' A lone verb is shown as the default without reading the shell default value.
            ListView9.Items(0).Font = New Font(ListView9.Items(0).Font, FontStyle.Bold)
        ElseIf ListView9.Items.Count > 1 Then
            '既定の項目の取得
            Dim key As String = keySubKey.GetValue("", "")
            If key = "" Then
                'キーが既定として設定されていない場合（例：ドライブ）、"open"が既定と見なされる
                key = "open"
            End If

            '既定の値を太文字に変更する
            Dim keyNameTag As String
            For i As Integer = 0 To ListView9.Items.Count - 1
                '大文字小文字を無視して検索
                keyNameTag = ListView9.Items(i).Tag
                ' The match ignores case; the matching row is bolded and a "_" is put in front of
                ' its Tag.
                If keyNameTag.ToLower = key.ToLower Then
                    ListView9.Items(i).Font = New Font(ListView9.Items(i).Font, FontStyle.Bold)
                    ListView9.Items(i).Tag = "_" & keyNameTag
                End If

                'ソートが誤動作を起こさないように"_"をつける
                keyNameTag = ListView9.Items(i).Tag
                ' Putting the Tag in front of Text makes the sort compare verb names; for example,
                ' verbs open and edit with default edit become "open開く(&O)" and "_edit編集(&E)", the
                ' "_" being meant to bring the default row first.
                ListView9.Items(i).Text = keyNameTag & ListView9.Items(i).Text
            Next i

            '既定の値が先頭になるようにソートする
            ListView9.Sorting = SortOrder.Ascending
            ' Switching to Ascending sorts the rows once, and switching back to None keeps that
            ' order without sorting again.
            ListView9.Sorting = SortOrder.None

            '"_"を削除する
            For i As Integer = 0 To ListView9.Items.Count - 1
                keyNameTag = ListView9.Items(i).Tag
                ' Removes exactly Tag.Length leading characters, so "_edit編集(&E)" with Tag "_edit"
                ' becomes "編集(&E)" again.
                ListView9.Items(i).Text = ListView9.Items(i).Text.Substring(keyNameTag.Length, ListView9.Items(i).Text.Length - keyNameTag.Length)
            Next i

            '既存の値をすでに登録しているかどうか
            If ListView9.Items(0).Font.Bold = False Then
                'してない場合は一番上の項目を太文字にする
                ListView9.Items(0).Font = New Font(ListView9.Items(0).Font, FontStyle.Bold)
            Else
                '既存の値の場合はtagをもとに戻す
                keyNameTag = ListView9.Items(0).Tag
                ' A bold top row is the default verb found above, so its Tag drops the "_" and
                ' again holds the real subkey name; otherwise the top row is bolded as the assumed
                ' default.
                ListView9.Items(0).Tag = keyNameTag.Substring(1, keyNameTag.Length - 1)
            End If
        End If

        'リストビューの幅をColumns(0)に設定する
        If ListView9.Items.Count >= 7 Then
            ' Uses the same seven-row scroll-bar rule as ListView2.
            ListView9.Columns(0).Width = ListView9.Width - SystemInformation.Border3DSize.Width * 2 - SystemInformation.VerticalScrollBarWidth
        Else
            ListView9.Columns(0).Width = ListView9.Width - SystemInformation.Border3DSize.Width * 2
        End If

        '最初にフォーカスを当てる
        If ListView9.Items.Count > 0 Then
            ' Selecting the first row runs ListView9_SelectedIndexChanged, which fills the edit
            ' controls.
            ListView9.Items(0).Selected = True
            ' For Drive and *, the top row goes back to regular weight, whichever step above
            ' bolded it.
            If item.Text = "Drive" Or item.Text = "*" Then
                '既定して登録されているのはopenコマンド
                ListView9.Items(0).Font = New Font(ListView9.Items(0).Font, FontStyle.Regular)
            End If
        Else
            '項目がない場合は各コントロールの初期化
            TextBox4.Text = ""
            ' With no rows, no selection event fires to reset these controls, so they are cleared
            ' here.
            TextBox5.Text = ""
            TextBox6.Text = ""
            CheckBox1.Checked = False
            CheckBox2.Checked = False
        End If
    End Sub

    '/*******************************************************************************
    ' * ListView9 選択項目変更
    ' *     説明：ListView内の選択項目が変更された場合に呼び出され、選択項目に所
    ' *     属している各種パラメータを参照表示します。
    ' *     日付：08/06/06
    ' *******************************************************************************/
    Private Sub ListView9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView9.SelectedIndexChanged
        'ノードが存在しない場合、処理を終了する
        If ListView9.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        If ListView3.SelectedItems.Count = 0 Then
            ' The lines below read ListView3.SelectedItems(0), so a lost selection is restored
            ' from the focused row; this also rebuilds ListView9 through
            ' ListView3_SelectedIndexChanged, and focus is then returned to ListView9.
            ListView3.FocusedItem.Selected = True
            ListView9.Focus()
        End If

        '選択されたノードを取得する
        Dim item As ListViewItem
        item = ListView9.SelectedItems(0)

        'タイトルの取得
        TextBox4.Text = item.Text

        Dim keyValue As RegistryKey
        Dim strKeyName As String

        '各コントロールの初期化
        TextBox5.Text = ""
        ' Reset first so that values from the previously shown verb never carry over when this
        ' verb lacks them.
        TextBox6.Text = ""
        CheckBox1.Checked = False
        CheckBox2.Checked = False

        'ディレクトリ名の取得
        If ListView3.SelectedItems(0).Text = "*" Then
            strKeyName = "*"
        ElseIf ListView3.SelectedItems(0).Text = "Directory" Then
            strKeyName = "Directory"
        ElseIf ListView3.SelectedItems(0).Text = "Folder" Then
            strKeyName = "Folder"
        ElseIf ListView3.SelectedItems(0).Text = "Drive" Then
            strKeyName = "Drive"
        Else
            ' Uses the same resolution as ListView3_SelectedIndexChanged, except that an extension
            ' without a default value gives "".
            strKeyName = Registry.ClassesRoot.OpenSubKey(ListView3.SelectedItems(0).Text).GetValue("", "")
        End If

        'command参照
        keyValue = Registry.ClassesRoot.OpenSubKey(strKeyName + "\shell\" + item.Tag + "\command")
        Dim strData As String
        If Not keyValue Is Nothing Then
            ' A missing command subkey leaves the path and argument boxes empty.
            strData = keyValue.GetValue("", "")
        Else
            '参照できなかった場合空の文字列を代入
            strData = ""
        End If

        If strData <> "" Then
            'コマンドを参照し、設定
            Dim intLen As Integer
            ' For a quoted command, the path is the text between the first quote and the next one,
            ' and the arguments are whatever follows the closing quote and one space.
            If strData.StartsWith("""") Then
                intLen = strData.Length - 1
                If intLen > 0 Then
                    TextBox5.Text = strData.Substring(1, strData.Length - 1)
                    TextBox5.Text = TextBox5.Text.Substring(0, TextBox5.Text.IndexOf(""""c))
                    ' The 3 counts the two quotes and the separating space; for example,
                    ' "C:\x\a.exe" "%1" has 17 characters and a 10-character path, so intLen is 4
                    ' and TextBox6 gets "%1" with its quotes.
                    intLen = Len(strData) - TextBox5.TextLength - 3
                    If intLen > 0 Then
                        TextBox6.Text = strData.Substring(strData.Length - intLen, intLen)
                    End If
                Else
                    TextBox5.Text = strData
                End If
            Else
                ' An unquoted command is split at its first space; for example, notepad.exe %1 (14
                ' characters, space at index 11) gives the path notepad.exe and 14-11-1 = 2
                ' characters of arguments, %1; with no space, or a space first, the whole string
                ' goes to TextBox5.
                intLen = strData.IndexOf(" ")
                If intLen > 0 Then
                    TextBox5.Text = strData.Substring(0, intLen)
                    intLen = strData.Length - TextBox5.TextLength - 1
                    If intLen > 0 Then
                        TextBox6.Text = strData.Substring(strData.Length - intLen, intLen)
                    End If
                Else
                    TextBox5.Text = strData
                End If
            End If
        End If
        'カーソルをコマンドの末尾に移動する
        TextBox5.SelectionStart = TextBox5.TextLength

        '既定の値かどうかを確認する
        If item.Index = 0 And ListView3.SelectedItems(0).Text <> "Drive" Then
            ' The top row counts as the default verb except for Drive, mirroring how
            ' ListView3_SelectedIndexChanged orders and bolds the rows.
            CheckBox2.Checked = True
        End If

        '追加コマンドの値を参照する
        keyValue = Registry.ClassesRoot.OpenSubKey(strKeyName + "\shell\" + item.Tag)
        ' A checked CheckBox1 means the verb has no LegacyDisable value at all; Button4_Click
        ' writes this back the other way round.
        If keyValue.GetValue("LegacyDisable") Is Nothing Then
            '非表示かどうか
            CheckBox1.Checked = True
        End If
    End Sub

    '/*******************************************************************************
    ' * Button4 クリック
    ' *     説明：[　拡張子を選択して下さい　]の処理結果を反映します。
    ' * 
    ' *     日付：08/06/06
    ' *******************************************************************************/
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Without both a class and a verb selected, the click does nothing and shows no message.
        If ListView3.SelectedItems.Count = 0 Or ListView9.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        ' The label and path are required; TextBox6 may stay empty.
        If TextBox4.Text = "" Or TextBox5.Text = "" Then
            MsgBox("必要な項目が入力されていません！", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If MsgBox("変更してよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then
            Exit Sub
        End If

        Dim strKey As String
        If ListView3.SelectedItems(0).Text = "*" Then
            strKey = "*\shell"
        ElseIf ListView3.SelectedItems(0).Text = "Directory" Then
            strKey = "Directory\shell"
        ElseIf ListView3.SelectedItems(0).Text = "Folder" Then
            strKey = "Folder\shell"
        ElseIf ListView3.SelectedItems(0).Text = "Drive" Then
            strKey = "Drive\shell"
        Else
            ' Opened writable only to read the class name from the extension's default value.
            strKey = Registry.ClassesRoot.OpenSubKey(ListView3.SelectedItems(0).Text, True).GetValue("") + "\shell"
        End If

        'レジストリの作成(Contexter)
        Dim keyValue As RegistryKey
        keyValue = Registry.ClassesRoot.OpenSubKey(strKey, True)

        ' The shell default value is written only for entries after the four fixed classes.
        ' Unchecking the box on the default verb, the top item, clears it.
        If ListView3.SelectedItems(0).Index > 3 Then
            If CheckBox2.Checked = True Then
                ' The verb's subkey name from Tag becomes the shell default value.
                keyValue.SetValue("", ListView9.SelectedItems(0).Tag)
            ElseIf ListView9.SelectedItems(0).Index = 0 Then
                keyValue.SetValue("", "")
            End If
        End If

        ' The verb key is found through Tag, and TextBox4 becomes its label, the default value.
        keyValue = keyValue.OpenSubKey(ListView9.SelectedItems(0).Tag, True)
        keyValue.SetValue("", TextBox4.Text)
        If CheckBox1.Checked = True Then
            ' Passing False makes DeleteValue silent when LegacyDisable is already absent.
            keyValue.DeleteValue("LegacyDisable", False)
        Else
            ' Any LegacyDisable value, even an empty one, is read back as unchecked by
            ' ListView9_SelectedIndexChanged.
            keyValue.SetValue("LegacyDisable", "")
        End If

        keyValue = keyValue.CreateSubKey("command")
        ' The path is always written in quotes and followed by one space, the form
        ' ListView9_SelectedIndexChanged parses, so a command that was stored unquoted becomes
        ' quoted after saving.
        keyValue.SetValue("", """" & TextBox5.Text & """" & " " & TextBox6.Text)
        keyValue.Close()

        'フォーカスを設定する
        Dim index As Integer = ListView3.SelectedItems(0).Index
        ' The clone keeps the Tag after ListView9 is rebuilt, so the edited verb can be found
        ' again.
        Dim item As ListViewItem = ListView9.SelectedItems(0).Clone()

        ' Deselecting then reselecting raises ListView3_SelectedIndexChanged, which rereads the
        ' registry into ListView9 and selects its first row.
        ListView3.Items(index).Selected = False
        ListView3.Items(index).Selected = True

        For i As Integer = 0 To ListView9.Items.Count - 1
            ' The match is by Tag, the subkey name, because the label may just have changed.
            If ListView9.Items(i).Tag = item.Tag Then
                ListView9.Items(i).Selected = True
                ListView9.Items(i).Focused = True
                Exit For
            End If
        Next i

        ListView9.Focus()

        MsgBox("変更しました♪", MsgBoxStyle.Information)
    End Sub

    '/*******************************************************************************
    ' * Button5 クリック
    ' *     説明：[　拡張子を選択して下さい　]の処理結果を削除します。
    ' * 
    ' *     日付：08/06/06
    ' *******************************************************************************/
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If ListView3.SelectedItems.Count = 0 Or ListView9.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        If MsgBox("『" & ListView9.SelectedItems(0).Text & "』を削除してよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then
            Exit Sub
        End If

        Dim strKey As String
        If ListView3.SelectedItems(0).Text = "*" Then
            strKey = "*\shell"
        ElseIf ListView3.SelectedItems(0).Text = "Directory" Then
            strKey = "Directory\shell"
        ElseIf ListView3.SelectedItems(0).Text = "Folder" Then
            strKey = "Folder\shell"
        ElseIf ListView3.SelectedItems(0).Text = "Drive" Then
            strKey = "Drive\shell"
        Else
            strKey = Registry.ClassesRoot.OpenSubKey(ListView3.SelectedItems(0).Text, True).GetValue("") + "\shell"
        End If

        Dim keyState As RegistryKey
        keyState = Registry.ClassesRoot.OpenSubKey(strKey, True)

        '既定の値のクリア
        If ListView3.SelectedItems(0).Index > 3 AndAlso CheckBox2.Checked = True Then
            keyState.SetValue("", "")
        End If

        '登録キーの削除
        keyState.DeleteSubKeyTree(ListView9.SelectedItems(0).Tag)
        keyState.Close()

        'コントロールの初期化
        TextBox4.Text = ""
        ' The rebuild below may leave no row to select, so the fields are cleared here.
        TextBox5.Text = ""
        TextBox6.Text = ""
        CheckBox1.Checked = False
        CheckBox2.Checked = False

        Dim index As Integer = ListView3.SelectedItems(0).Index
        ' Reselecting rebuilds ListView9 from the registry, without the deleted verb.
        ListView3.Items(index).Selected = False
        ListView3.Items(index).Selected = True

        MsgBox("削除しました♪", MsgBoxStyle.Information)

        If ListView9.Items.Count > 0 Then
            ' Selecting the first remaining row refills the edit controls.
            ListView9.Items(0).Selected = True
        End If
        ListView9.Focus()
    End Sub

    '/*******************************************************************************
    ' * ShellNew更新内部処理
    ' *     説明：ListView5の一覧表示を更新します
    ' *     日付：08/05/13
    ' ******************************************************************************/
    Private Sub ShellNewRefresh()
        ' While Tag is "Refresh", the Checked changes below do not trigger ListView4_ItemCheck's
        ' registry writes; Tag is reset to "" after the loop.
        ListView4.Tag = "Refresh"
        ListView5.BeginUpdate()
        ListView5.Items.Clear()

        Dim keyValue As RegistryKey
        Dim strData As String
        For i As Integer = 0 To ListView4.Items.Count - 1
            'レジストリの参照
            keyValue = Registry.ClassesRoot.OpenSubKey(ListView4.Items(i).Text)
            strData = keyValue.GetValue("", "")
            ' ShellNew is read from extension\<default value>\ShellNew when such a subkey exists,
            ' and from extension\ShellNew otherwise.
            keyValue = keyValue.OpenSubKey(strData)
            If keyValue Is Nothing Then
                keyValue = Registry.ClassesRoot.OpenSubKey(ListView4.Items(i).Text & "\ShellNew")
            Else
                keyValue = Registry.ClassesRoot.OpenSubKey(ListView4.Items(i).Text & "\" + strData + "\ShellNew")
            End If

            '値の参照
            If Not keyValue Is Nothing Then
                Dim blnNoValue As Boolean
                ' An entry counts only if ShellNew holds at least one of FileName, Command, Data
                ' or NullFile.
                blnNoValue = keyValue.GetValue("FileName") Is Nothing
                blnNoValue = blnNoValue And keyValue.GetValue("Command") Is Nothing
                blnNoValue = blnNoValue And keyValue.GetValue("Data") Is Nothing
                blnNoValue = blnNoValue And keyValue.GetValue("NullFile") Is Nothing
                If Not blnNoValue Then
                    ' Only rows whose ShellNew key exists are checked or unchecked; when the key
                    ' is missing, the row keeps its current state.
                    ListView4.Items(i).Checked = True

                    'レジスタ値が存在している場合は一覧の書き換え
                    ListView5.Items.Add(ListView4.Items(i).SubItems(1).Text, ListView4.Items(i).ImageIndex)
                    ' The ListView5 row takes the display name and image from ListView4, and its
                    ' Tag keeps the extension.
                    ListView5.Items(ListView5.Items.Count - 1).Tag = ListView4.Items(i).Text
                Else
                    ListView4.Items(i).Checked = False
                End If
            End If
        Next i

        ListView5.EndUpdate()
        ListView4.Tag = ""

        ' The scroll-bar width is subtracted from ten rows on here.
        If ListView5.Items.Count >= 10 Then
            ListView5.Columns(0).Width = ListView5.Width - SystemInformation.Border3DSize.Width * 2 - SystemInformation.VerticalScrollBarWidth
        Else
            ListView5.Columns(0).Width = ListView5.Width - SystemInformation.Border3DSize.Width * 2
        End If
    End Sub

    '/*******************************************************************************
    ' * ListView4 ｱｲﾃﾑﾁｪｯｸ
    ' *     説明：拡張子が変更された場合に呼ばれ、その拡張子に対応している
    ' *     新規作成メニューの値を変更し、対象のListView内を更新します。
    ' *     日付：08/05/24
    ' ******************************************************************************/
    Private Sub ListView4_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ListView4.ItemCheck
        'ShellNew内部処理経由での呼び出し
        If ListView4.Tag = "Refresh" Then
            ' Check changes made inside ShellNewRefresh stop here, so only user clicks write to
            ' the registry.
            Exit Sub
        End If

        'Shellnewの設定(Contexter)
        If e.NewValue = CheckState.Checked Then
            'フォルダの取得
            Dim keyValue As RegistryKey
            Dim strData As String
            ' Uses the same location rule as ShellNewRefresh, but creates the ShellNew key when it
            ' is missing.
            keyValue = Registry.ClassesRoot.OpenSubKey(ListView4.Items(e.Index).Text)
            strData = keyValue.GetValue("", "")
            keyValue = keyValue.OpenSubKey(strData)
            If keyValue Is Nothing Then
                keyValue = Registry.ClassesRoot.CreateSubKey(ListView4.Items(e.Index).Text & "\ShellNew")
            Else
                keyValue = Registry.ClassesRoot.CreateSubKey(ListView4.Items(e.Index).Text & "\" + strData + "\ShellNew")
            End If
            ' An empty NullFile value asks Explorer to create an empty file, and it makes
            ' ShellNewRefresh count the entry.
            keyValue.SetValue("NullFile", "")
            keyValue.Close()

            'ShellNew内部処理
            ShellNewRefresh()

            ' After the rebuild, selects the ListView5 row whose text equals this extension's
            ' display name.
            For i As Integer = 0 To ListView5.Items.Count - 1
                If ListView5.Items(i).Text = ListView4.Items(e.Index).SubItems(1).Text Then
                    ListView5.Items(i).Focused = True
                    ListView5.Items(i).Selected = True
                    Exit For
                End If
            Next i
        ElseIf e.NewValue = CheckState.Unchecked Then
            'キーフォルダの取得
            Dim keyValue As RegistryKey
            Dim strData As String
            keyValue = Registry.ClassesRoot.OpenSubKey(ListView4.Items(e.Index).Text)
            strData = keyValue.GetValue("", "")
            keyValue = keyValue.OpenSubKey(strData)
            If keyValue Is Nothing Then
                ' The parent is opened writable so that its ShellNew subtree can be deleted below.
                keyValue = Registry.ClassesRoot.OpenSubKey(ListView4.Items(e.Index).Text, True)
            Else
                keyValue = Registry.ClassesRoot.OpenSubKey(ListView4.Items(e.Index).Text & "\" + strData, True)
            End If

            'メニューがあるとき
            Dim keyShellNewValue As RegistryKey
            Dim blnDelete As Boolean
            ' Read-only, used only to decide whether to ask before deleting.
            keyShellNewValue = keyValue.OpenSubKey("ShellNew")
            blnDelete = True

            'レジスタ値の上書きの判別
            ' Data and foreign Command values cannot be rebuilt after deletion, so the user is
            ' asked first, with No as the default button.
            If Not keyShellNewValue.GetValue("Data") Is Nothing Then
                If MsgBox("削除すると元に戻せません。削除してよろしいですか？", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    blnDelete = False
                End If
            ElseIf Not keyShellNewValue.GetValue("Command") Is Nothing Then
                'コマンド登録がされているキーの判別
                If keyShellNewValue.GetValue("Command", "") <> """" & Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "\OpenShellNew" & """" & " " & """" & "%2" & """" Then
                    If MsgBox("削除すると元に戻せません。削除してよろしいですか？", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        blnDelete = False
                    End If
                End If
            End If

            ' Closed before its parent deletes the subtree.
            keyShellNewValue.Close()

            If (blnDelete) Then
                'レジストリメニューの削除(Contexter)
                keyValue.DeleteSubKeyTree("ShellNew")
                ' The parent key is closed after the ShellNew tree is removed.
                keyValue.Close()

                'ShellNew内部処理

                ShellNewRefresh()

                ' The rebuilt list no longer has this extension, so the first remaining row is
                ' selected.
                If ListView5.Items.Count > 0 Then
                    ListView5.Items(0).Focused = True
                    ListView5.Items(0).Selected = True
                End If
            Else
                ' Setting e.NewValue back to Checked cancels the uncheck, so the row matches the
                ' ShellNew entry that stays.
                e.NewValue = CheckState.Checked
                keyValue.Close()
            End If
        End If
    End Sub


#End Region

End Class
