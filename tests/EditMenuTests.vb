' The メニューの編集 tab: a type's verbs, 変更, 削除 and the list's right-click menu.
Public Class EditMenuTests

    ''' <summary>
    ''' Rows are found by their text, and selecting one is what fills ListView9 and the edit fields
    ''' with that type's verbs, as the asserts after each call show.
    ''' </summary>
    Private Sub SelectType(ByVal form As Contexter.Form1, ByVal text As String)
        Item(form.ListView3, text).Selected = True
    End Sub

    ''' <summary>
    ''' ChooseFromMenu is called before ContextMenu2 is shown at ListView3's top-left corner, so the
    ''' caption is in place by the time the menu opens; passing Nothing opens the menu without
    ''' choosing an item.
    ''' </summary>
    Private Sub RightClickMenu(ByVal form As Contexter.Form1, ByVal caption As String)
        ChooseFromMenu(form, caption)
        form.ContextMenu2.Show(form.ListView3, Drawing.Point.Empty)
    End Sub

    <Fact>
    Public Sub ATypesVerbsAreListedWithTheDefaultFirstAndBold()
        ResetRegistry()
        Using form As Contexter.Form1 = OpenForm(1)
            SelectType(form, ".jpg")
            ' The default verb of .jpg is edit (the Change test reads jpegfile\shell back as
            ' edit), so 編集 heads the list in bold and 開く follows in normal weight.
            Assert.Equal({"編集(&E)", "開く(&O)"}, Texts(form.ListView9))
            Assert.True(form.ListView9.Items(0).Font.Bold)
            Assert.False(form.ListView9.Items(1).Font.Bold)

            ' With no default set on shell, "open" counts as the default.
            SelectType(form, ".txt")
            Assert.Equal({"開く(&O)", "印刷(&P)"}, Texts(form.ListView9))
            Assert.True(form.ListView9.Items(0).Font.Bold)
        End Using
    End Sub

    <Fact>
    Public Sub SelectingAVerbShowsItsTextCommandAndState()
        ResetRegistry()
        ' An empty LegacyDisable value is enough: its presence, not its content, is what turns
        ' CheckBox1 off for print.
        SetValue("txtfile\shell\print", "LegacyDisable", "")
        Using form As Contexter.Form1 = OpenForm(1)
            SelectType(form, ".jpg")
            ' The fields are verb text, program, arguments, CheckBox1 (unchecked means
            ' LegacyDisable) and CheckBox2 (default verb); a quoted program such as "mspaint.exe"
            ' "%1" loses its quotes and the rest goes to TextBox6.
            Assert.Equal({"編集(&E)", "mspaint.exe", """%1""", "True", "True"},
                         {form.TextBox4.Text, form.TextBox5.Text, form.TextBox6.Text, form.CheckBox1.Checked.ToString, form.CheckBox2.Checked.ToString})

            ' A command without quotes splits at its first space; LegacyDisable hides the verb.
            SelectType(form, ".txt")
            ' For example, NOTEPAD.EXE %1 becomes program NOTEPAD.EXE and arguments %1.
            Assert.Equal({"NOTEPAD.EXE", "%1"}, {form.TextBox5.Text, form.TextBox6.Text})
            form.ListView9.Items(1).Selected = True
            ' Only the first space splits, so NOTEPAD.EXE /p "%1" keeps /p "%1" whole; CheckBox2
            ' is False because print is not the default.
            Assert.Equal({"印刷(&P)", "NOTEPAD.EXE", "/p ""%1""", "False", "False"},
                         {form.TextBox4.Text, form.TextBox5.Text, form.TextBox6.Text, form.CheckBox1.Checked.ToString, form.CheckBox2.Checked.ToString})
        End Using
    End Sub

    <Fact>
    Public Sub ChangeWritesTheVerbAndTheDefault()
        ResetRegistry()
        Using form As Contexter.Form1 = OpenForm(1)
            SelectType(form, ".jpg")
            ' Items(1) is open, because edit is listed first as the default.
            form.ListView9.Items(1).Selected = True
            form.TextBox4.Text = "表示"
            ' The empty program makes the first click stop at the missing-field warning, so the
            ' command stays as it was.
            form.TextBox5.Text = ""
            ' The five replies line up with the five messages asserted at the end: the warning,
            ' then a confirmation and a done notice for each of the two writes.
            Using answers As New Answers("OK", "Yes", "OK", "Yes", "OK")
                form.Button4.PerformClick()
                Assert.Equal("""iexplore.exe"" ""%1""", GetValue("jpegfile\shell\open\command", ""))

                ' The program is written wrapped in quotes and the arguments follow as typed,
                ' giving "viewer.exe" -v %1.
                form.TextBox5.Text = "viewer.exe"
                form.TextBox6.Text = "-v %1"
                ' Unchecking CheckBox1 writes an empty LegacyDisable on the verb, checked after
                ' the Using block.
                form.CheckBox1.Checked = False
                form.Button4.PerformClick()
                ' A verb that is not the default leaves the default alone.
                Assert.Equal("edit", GetValue("jpegfile\shell", ""))

                ' Checking CheckBox2 makes this click write open as the shell default.
                form.CheckBox2.Checked = True
                form.Button4.PerformClick()
                Assert.Equal({"必要な項目が入力されていません！", "変更してよろしいですか？", "変更しました♪", "変更してよろしいですか？", "変更しました♪"}, answers.Shown)
            End Using
            Assert.Equal("表示", GetValue("jpegfile\shell\open", ""))
            Assert.Equal("""viewer.exe"" -v %1", GetValue("jpegfile\shell\open\command", ""))
            Assert.Equal("", GetValue("jpegfile\shell\open", "LegacyDisable"))
            Assert.Equal("open", GetValue("jpegfile\shell", ""))
            ' The list is read again after the writes, so 表示 now comes first as the new default.
            Assert.Equal({"表示", "編集(&E)"}, Texts(form.ListView9))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheVerb()
        ResetRegistry()
        Using form As Contexter.Form1 = OpenForm(1)
            SelectType(form, ".txt")
            form.ListView9.Items(1).Selected = True
            Using answers As New Answers("Yes", "OK")
                ' After Yes and OK, only the print key is removed and open remains.
                form.Button5.PerformClick()
            End Using
            Assert.False(KeyExists("txtfile\shell\print"))
            Assert.Equal({"開く(&O)"}, Texts(form.ListView9))
        End Using
    End Sub

    <Fact>
    Public Sub TheRightClickMenuTurnsSystemFileAssociationsOffAndOn()
        ResetRegistry()
        Using form As Contexter.Form1 = OpenForm(1)
            SelectType(form, ".jpg")
            ' Disabling renames SystemFileAssociations\.jpg to a -Contexter key with its subkeys
            ' intact; choosing the same caption again moves it back.
            RightClickMenu(form, "SystemFileAssociationsを無効にする")
            Assert.False(KeyExists("SystemFileAssociations\.jpg"))
            Assert.Equal("wallpaper.exe", GetValue("SystemFileAssociations\.jpg-Contexter\shell\setwallpaper\command", ""))

            RightClickMenu(form, "SystemFileAssociationsを無効にする")
            Assert.True(form.MenuItem1.Checked)
            Assert.False(KeyExists("SystemFileAssociations\.jpg-Contexter"))
            Assert.Equal("wallpaper.exe", GetValue("SystemFileAssociations\.jpg\shell\setwallpaper\command", ""))
        End Using
    End Sub

    <Fact>
    Public Sub TheRightClickMenuTurnsShellexOffAndOn()
        ResetRegistry()
        Using form As Contexter.Form1 = OpenForm(1)
            SelectType(form, ".jpg")
            RightClickMenu(form, "shellexを無効にする")
            ' The same renaming applies to jpegfile\shellex, keeping ContextMenuHandlers beneath
            ' it.
            Assert.False(KeyExists("jpegfile\shellex"))
            Assert.True(KeyExists("jpegfile\shellex-Contexter\ContextMenuHandlers\ImagePreview"))

            RightClickMenu(form, "shellexを無効にする")
            Assert.False(KeyExists("jpegfile\shellex-Contexter"))
            Assert.True(KeyExists("jpegfile\shellex\ContextMenuHandlers\ImagePreview"))
        End Using
    End Sub

    <Fact>
    Public Sub TheRightClickMenuDisablesWhatATypeLacks()
        ResetRegistry()
        ' Directory gets only a name here and has neither key that MenuItem1 and MenuItem2 act on.
        SetValue("Directory", "", "File Folder")
        Using form As Contexter.Form1 = OpenForm(1)
            SelectType(form, "Directory")
            RightClickMenu(form, Nothing)
            Assert.Equal({False, False}, {form.MenuItem1.Enabled, form.MenuItem2.Enabled})
        End Using
    End Sub

    <Fact>
    Public Sub TheRightClickMenuRemovesAProgramFromOpenWith()
        ResetRegistry()
        ' The per-user list names programs in single-letter values, with MRUList giving their
        ' order.
        Const UserList As String = "HKCU\Software\Microsoft\Windows\CurrentVersion\Explorer\FileExts\.txt\OpenWithList"
        SetValue(".txt\OpenWithList\notepad.exe", "", "")
        SetValue(".txt\OpenWithList\wordpad.exe", "", "")
        SetValue(UserList, "a", "notepad.exe")
        SetValue(UserList, "b", "write.exe")
        SetValue(UserList, "MRUList", "ab")
        Using form As Contexter.Form1 = OpenForm(1)
            SelectType(form, ".txt")
            Using answers As New Answers("OK")
                ' The removal clears notepad.exe from both the class's OpenWithList subkey and the
                ' user list value a, leaving wordpad.exe and write.exe.
                RightClickMenu(form, "notepad.exe")
                Assert.Equal({"notepad.exe を削除しました。"}, answers.Shown)
            End Using
            ' MenuItem3's submenu draws on both lists: wordpad.exe from the class and write.exe
            ' from the user list; the test sorts the texts, so it does not depend on menu order.
            Assert.Equal({"notepad.exe", "wordpad.exe", "write.exe"}, form.MenuItem3.MenuItems.Cast(Of MenuItem).Select(Function(item) item.Text).OrderBy(Function(text) text))
            Assert.False(KeyExists(".txt\OpenWithList\notepad.exe"))
            Assert.True(KeyExists(".txt\OpenWithList\wordpad.exe"))
            Assert.Null(GetValue(UserList, "a"))
            Assert.Equal("write.exe", GetValue(UserList, "b"))
        End Using
    End Sub

End Class
