' The 新規作成 tab: the New menu of each type (ShellNew).
Imports System.IO

Public Class NewMenuTests

    ' The command that this program writes for "テンプレートを毎回選択".
    Private ReadOnly OwnCommand As String = """" & Path.GetDirectoryName(GetType(Contexter.Form1).Assembly.Location) & "\OpenShellNew"" ""%2"""

    ''' <summary>
    ''' Clearing first means reselecting the same type makes a fresh selection, so the fields are
    ''' read again after each registry change; rows are matched by Tag because their text is the
    ''' display name.
    ''' </summary>
    Private Sub SelectNew(ByVal form As Contexter.Form1, ByVal tag As String)
        form.ListView5.SelectedItems.Clear()
        form.ListView5.Items.Cast(Of ListViewItem).First(Function(i) CStr(i.Tag) = tag).Selected = True
    End Sub

    Private Sub SetShellNew(ByVal name As String, ByVal value As String)
        ' The whole key is dropped first, and the False flag tolerates a missing one, so only the
        ' given value remains.
        Registry.ClassesRoot.DeleteSubKeyTree(".txt\ShellNew", False)
        SetValue(".txt\ShellNew", name, value)
    End Sub

    <Fact>
    Public Sub OpeningTheTabChecksAndListsTheTypesInTheNewMenu()
        ResetRegistry()
        ' A ShellNew key counts both under the extension and under its ProgID subkey, as with
        ' .jpg\jpegfile.
        SetValue(".txt\ShellNew", "NullFile", "")
        SetValue(".jpg\jpegfile\ShellNew", "Data", "x")
        Using form As Contexter.Form1 = OpenForm(2)
            Assert.True(Item(form.ListView4, ".txt").Checked)
            Assert.True(Item(form.ListView4, ".jpg").Checked)
            Assert.Equal({"JPEG イメージ", "テキスト ドキュメント"}, Texts(form.ListView5).OrderBy(Function(t) t))
        End Using
    End Sub

    <Fact>
    Public Sub CheckingWritesNullFileAndUncheckingDeletesAskingForDataItCannotRebuild()
        ResetRegistry()
        ' .jpg\jpegfile exists without ShellNew, so checking writes NullFile under that subkey
        ' rather than under .jpg.
        SetValue(".jpg\jpegfile", "", "")
        ' Data cannot be written back once deleted, so unchecking .txt asks first, and No keeps
        ' it.
        SetValue(".txt\ShellNew", "Data", "x")
        Using form As Contexter.Form1 = OpenForm(2)
            Item(form.ListView4, ".jpg").Checked = True
            Assert.Equal("", GetValue(".jpg\jpegfile\ShellNew", "NullFile"))
            Assert.Contains("JPEG イメージ", Texts(form.ListView5))

            Using answers As New Answers("No")
                Item(form.ListView4, ".txt").Checked = False
                Assert.Equal({"削除すると元に戻せません。削除してよろしいですか？"}, answers.Shown)
            End Using
            Assert.Equal("x", GetValue(".txt\ShellNew", "Data"))

            ' .jpg holds only NullFile, so unchecking deletes it without a question.
            Item(form.ListView4, ".jpg").Checked = False
            Assert.False(KeyExists(".jpg\jpegfile\ShellNew"))
            Assert.Equal({"テキスト ドキュメント"}, Texts(form.ListView5))

            ' Mono's ListView ignores the NewValue that ItemCheck sets, so the declined .txt shows
            ' as checked again when the tab is next opened.
            form.TabControl1.SelectedIndex = 0
            form.TabControl1.SelectedIndex = 2
            ' The declined .txt shows as checked again once the tab is reopened.
            Assert.True(Item(form.ListView4, ".txt").Checked)
        End Using
    End Sub

    <Fact>
    Public Sub UncheckingATypeWithThisProgramsCommandDeletesWithoutAsking()
        ResetRegistry()
        SetValue(".txt\ShellNew", "Command", OwnCommand)
        Using form As Contexter.Form1 = OpenForm(2)
            ' No replies are given, so any message box would show up in Shown.
            Using answers As New Answers()
                Item(form.ListView4, ".txt").Checked = False
                Assert.Empty(answers.Shown)
            End Using
            Assert.False(KeyExists(".txt\ShellNew"))
        End Using
    End Sub

    <Fact>
    Public Sub SelectingATypeShowsItsKindOfNewFile()
        ResetRegistry()
        SetValue(".txt\ShellNew", "NullFile", "")
        Using form As Contexter.Form1 = OpenForm(2)
            ' The registry is changed while the form is open, and each selection reads ShellNew
            ' again: FileName maps to RadioButton2, this program's Command to RadioButton3, any
            ' other Command to RadioButton4, and NullFile to RadioButton1.
            SetShellNew("FileName", "memo.txt")
            SelectNew(form, ".txt")
            Assert.True(form.RadioButton2.Checked)
            Assert.Equal("memo.txt", form.TextBox7.Text)

            SetShellNew("Command", OwnCommand)
            SelectNew(form, ".txt")
            Assert.True(form.RadioButton3.Checked)

            SetShellNew("Command", "other.exe")
            SelectNew(form, ".txt")
            Assert.True(form.RadioButton4.Checked)
            ' Set (Button8) is disabled while the Command belongs to another program.
            Assert.False(form.Button8.Enabled)

            SetShellNew("NullFile", "")
            SelectNew(form, ".txt")
            Assert.True(form.RadioButton1.Checked)
            Assert.True(form.Button8.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub TheTemplateButtonOffersTheTemplatesOfTheType()
        ResetRegistry()
        SetValue(".txt\ShellNew", "NullFile", "")
        SetValue(".jpg\ShellNew", "NullFile", "")
        ' The Templates folder may not exist on the test machine; memo.doc is there so that only
        ' files ending in the type's extension are offered.
        Dim templates As String = Environment.GetFolderPath(Environment.SpecialFolder.Templates)
        Directory.CreateDirectory(templates)
        File.WriteAllText(Path.Combine(templates, "memo.txt"), "")
        File.WriteAllText(Path.Combine(templates, "memo.doc"), "")
        Using form As Contexter.Form1 = OpenForm(2)
            SelectNew(form, ".txt")
            form.RadioButton2.Checked = True
            ' The choice is arranged before the click that shows the template menu.
            ChooseFromMenu(form, "memo.txt")
            form.Button6.PerformClick()
            Assert.Equal("memo.txt", form.TextBox7.Text)

            SelectNew(form, ".jpg")
            form.RadioButton2.Checked = True
            ' .jpg has no template, so the button shows the warning instead of a menu.
            Using answers As New Answers("OK")
                form.Button6.PerformClick()
                Assert.Equal({"『Templates』フォルダに、テンプレートを入れてください！"}, answers.Shown)

                ' With the selection cleared, the button does nothing.
                form.ListView5.SelectedItems.Clear()
                form.Button6.PerformClick()
                Assert.Equal(1, answers.Shown.Count)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SetWritesOnlyTheChosenKind()
        ResetRegistry()
        SetValue(".txt\ShellNew", "NullFile", "")
        Using form As Contexter.Form1 = OpenForm(2)
            SelectNew(form, ".txt")
            form.RadioButton2.Checked = True
            form.TextBox7.Text = "memo.txt"
            Using answers As New Answers("Yes", "Yes")
                form.Button8.PerformClick()
                ' Writing FileName removes NullFile, so exactly one value name remains.
                Assert.Equal({"FileName"}, Registry.ClassesRoot.OpenSubKey(".txt\ShellNew").GetValueNames)
                Assert.Equal("memo.txt", GetValue(".txt\ShellNew", "FileName"))

                form.RadioButton3.Checked = True
                form.Button8.PerformClick()
            End Using
            ' Choosing RadioButton3 likewise replaces FileName with Command.
            Assert.Equal({"Command"}, Registry.ClassesRoot.OpenSubKey(".txt\ShellNew").GetValueNames)
            Assert.Equal(OwnCommand, GetValue(".txt\ShellNew", "Command"))

            ' A ShellNew key deleted after the list was read is written anew.
            Registry.ClassesRoot.DeleteSubKeyTree(".txt\ShellNew")
            ' The key is removed behind the open form, and Set still recreates it.
            form.RadioButton1.Checked = True
            Using answers As New Answers("Yes")
                form.Button8.PerformClick()
            End Using
            Assert.Equal("", GetValue(".txt\ShellNew", "NullFile"))

            form.TabControl1.SelectedIndex = 0
            form.TabControl1.SelectedIndex = 2
            ' Reopening the tab lists the type once, not twice.
            Assert.Equal({"テキスト ドキュメント"}, Texts(form.ListView5))
        End Using
    End Sub

    <Fact>
    Public Sub OpenTemplatesRunsExplorerOnTheTemplatesFolder()
        ResetRegistry()
        ' A fake explorer.exe shell script is placed in a temporary folder at the front of PATH
        ' and records its first argument; the ':' separator and chmod assume a Unix host.
        Dim folder As String = Path.Combine(Path.GetTempPath, Path.GetRandomFileName)
        Directory.CreateDirectory(folder)
        Dim explorer As String = Path.Combine(folder, "explorer.exe")
        ' The script writes to opened.tmp and then renames it to opened, so the poll below never
        ' reads a half-written file.
        File.WriteAllText(explorer, "#!/bin/sh" & vbLf & "echo ""$1"" > """ & folder & "/opened.tmp""; mv """ & folder & "/opened.tmp"" """ & folder & "/opened""" & vbLf)
        Process.Start("chmod", "+x " & explorer).WaitForExit()
        Dim searchPath As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", folder & ":" & searchPath)
        Try
            Using form As Contexter.Form1 = OpenForm(2)
                form.Button9.PerformClick()
            End Using
            Dim opened As String = Path.Combine(folder, "opened")
            ' The test polls up to 100 times at 50 ms each, about 5 seconds, for the script to
            ' finish.
            For wait As Integer = 1 To 100
                If File.Exists(opened) Then Exit For
                Threading.Thread.Sleep(50)
            Next
            Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.Templates), File.ReadAllText(opened).TrimEnd)
        Finally
            ' PATH is restored even on failure, so later tests resolve programs normally.
            Environment.SetEnvironmentVariable("PATH", searchPath)
        End Try
    End Sub

End Class
