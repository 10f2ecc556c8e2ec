' The その他 tab: SystemFileAssociations and shellex per type, and the registry backup.
Imports System.IO

Public Class OtherTests

    <Fact>
    Public Sub SystemFileAssociationsAreListedAndMovedAsideWhenChecked()
        ResetRegistry()
        ' A -Contexter suffix marks a key set aside; these make .txt appear in the list and image
        ' appear checked.
        SetValue("SystemFileAssociations\.txt-Contexter\shell\x", "", "x")
        SetValue("SystemFileAssociations\image-Contexter\shell\print", "", "印刷")
        Using form As Contexter.Form1 = OpenForm(4)
            ' The six fixed entries come first in this order, then the extensions, which are
            ' sorted here because their order is not fixed.
            Assert.Equal({"Directory.Audio", "Directory.Video", "audio", "video", "image", "text"}, Texts(form.ListView7).Take(6))
            Assert.Equal({".jpg", ".txt"}, Texts(form.ListView7).Skip(6).OrderBy(Function(t) t))
            Assert.Equal({"image", ".txt"}, form.ListView7.CheckedItems.Cast(Of ListViewItem).Select(Function(i) i.Text))

            ' Checking renames the key aside with its values intact, and unchecking renames it
            ' back.
            Item(form.ListView7, ".jpg").Checked = True
            Assert.False(KeyExists("SystemFileAssociations\.jpg"))
            Assert.Equal("壁紙", GetValue("SystemFileAssociations\.jpg-Contexter\shell\setwallpaper", ""))
            Assert.Equal("wallpaper.exe", GetValue("SystemFileAssociations\.jpg-Contexter\shell\setwallpaper\command", ""))

            Item(form.ListView7, "image").Checked = False
            Assert.False(KeyExists("SystemFileAssociations\image-Contexter"))
            Assert.Equal("印刷", GetValue("SystemFileAssociations\image\shell\print", ""))
        End Using
    End Sub

    <Fact>
    Public Sub ShellexIsListedAndMovedAsideWhenChecked()
        ResetRegistry()
        Using form As Contexter.Form1 = OpenForm(4)
            ' Only .jpg has a shellex key, and it starts unchecked because the key is in place.
            Assert.Equal({".jpg"}, Texts(form.ListView8))
            Assert.False(form.ListView8.Items(0).Checked)

            form.ListView8.Items(0).Checked = True
            Assert.False(KeyExists("jpegfile\shellex"))
            Assert.True(KeyExists("jpegfile\shellex-Contexter\ContextMenuHandlers\ImagePreview"))

            form.ListView8.Items(0).Checked = False
            Assert.False(KeyExists("jpegfile\shellex-Contexter"))
            ' The handler's value survives the move aside and back.
            Assert.Equal("{00000000-0000-0000-0000-000000000001}", GetValue("jpegfile\shellex\ContextMenuHandlers\ImagePreview", ""))
        End Using
    End Sub

    <Fact>
    Public Sub BackUpAndRestoreTheClassesRoot()
        ResetRegistry()
        ' The backup lives beside the assembly and is removed first, so the restore button starts
        ' disabled with its not-backed-up caption.
        Dim folder As String = Path.Combine(Path.GetDirectoryName(GetType(Contexter.Form1).Assembly.Location), "BackUp")
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Using form As Contexter.Form1 = OpenForm(4)
            Assert.Equal("バックアップされていません", form.Button18.Text)
            Assert.False(form.Button18.Enabled)

            Using answers As New Answers("Yes", "OK")
                form.Button17.PerformClick()
            End Using
            Dim backUp As String = Path.Combine(folder, "BackUp.reg")
            ' After a backup, the caption is the backup file's last write time, a line break and
            ' に戻す.
            Assert.Equal(File.GetLastWriteTime(backUp) & vbCrLf & "に戻す", form.Button18.Text)
            Assert.True(form.Button18.Enabled)

            ' The value changed after the backup is put back to NOTEPAD.EXE %1 by the restore.
            SetValue("txtfile\shell\open\command", "", "changed.exe")
            Using answers As New Answers("Yes", "OK")
                form.Button18.PerformClick()
            End Using
            Assert.Equal("NOTEPAD.EXE %1", GetValue("txtfile\shell\open\command", ""))
        End Using
    End Sub

End Class
