' Helpers for the tests: the test registry, Form1 opened as the program opens it, and
' answers to its MsgBox prompts and pop-up menus, given the way a user would give them.
Imports System.Reflection

Friend Module Driver

    Friend Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    ' Empties the registry that "run.sh test" sets aside for the tests and writes the types they
    ' share: *, Directory, Folder and Drive with a verb each, .txt (txtfile: open and print), .jpg (jpegfile: default edit, a shellex handler and
    ' SystemFileAssociations\.jpg) and .ini (inifile, with no shell key).
    Friend Sub ResetRegistry()
        If Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH") Is Nothing Then
            Throw New InvalidOperationException("Run the tests with 'run.sh test': they need a registry of their own.")
        End If
        For Each name As String In Registry.ClassesRoot.GetSubKeyNames
            Registry.ClassesRoot.DeleteSubKeyTree(name)
        Next
        Registry.CurrentUser.DeleteSubKeyTree("Software", False)
        For Each fixedType As String In {"*", "Directory", "Folder", "Drive"}
            SetValue(fixedType & "\shell\find\command", "", "find.exe")
        Next
        SetValue(".txt", "", "txtfile")
        SetValue("txtfile", "", "テキスト ドキュメント")
        SetValue("txtfile\shell\open\command", "", "NOTEPAD.EXE %1")
        SetValue("txtfile\shell\print\command", "", """NOTEPAD.EXE"" /p ""%1""")
        SetValue(".jpg", "", "jpegfile")
        SetValue("jpegfile", "", "JPEG イメージ")
        SetValue("jpegfile\shell", "", "edit")
        SetValue("jpegfile\shell\open\command", "", """iexplore.exe"" ""%1""")
        SetValue("jpegfile\shell\edit\command", "", """mspaint.exe"" ""%1""")
        SetValue("jpegfile\shellex\ContextMenuHandlers\ImagePreview", "", "{00000000-0000-0000-0000-000000000001}")
        SetValue("SystemFileAssociations\.jpg\shell\setwallpaper", "", "壁紙")
        SetValue("SystemFileAssociations\.jpg\shell\setwallpaper\command", "", "wallpaper.exe")
        SetValue(".ini", "", "inifile")
        SetValue("inifile", "", "構成設定")
    End Sub

    ' Writes a string value under HKEY_CLASSES_ROOT, or HKEY_CURRENT_USER for a path that starts
    ' with "HKCU\", and flushes it so that another process sees it.
    Friend Sub SetValue(ByVal path As String, ByVal name As String, ByVal value As String)
        Using key As RegistryKey = RootOf(path).CreateSubKey(path)
            key.SetValue(name, value)
            key.Flush()
        End Using
    End Sub

    ' The value, or Nothing where the key or the value is missing.
    Friend Function GetValue(ByVal path As String, ByVal name As String) As Object
        Using key As RegistryKey = RootOf(path).OpenSubKey(path)
            If key Is Nothing Then Return Nothing
            Return key.GetValue(name)
        End Using
    End Function

    Friend Function KeyExists(ByVal path As String) As Boolean
        Using key As RegistryKey = RootOf(path).OpenSubKey(path)
            Return key IsNot Nothing
        End Using
    End Function

    Private Function RootOf(ByRef path As String) As RegistryKey
        If Not path.StartsWith("HKCU\") Then Return Registry.ClassesRoot
        path = path.Substring(5)
        Return Registry.CurrentUser
    End Function

    ' Form1 as the program starts it (shown, loaded and drawn), on the tab with this index.
    Friend Function OpenForm(Optional ByVal tab As Integer = 0) As Contexter.Form1
        Dim form As New Contexter.Form1
        form.Show()
        Application.DoEvents()
        form.TabControl1.SelectedIndex = tab
        Return form
    End Function

    Friend Function Item(ByVal list As ListView, ByVal text As String) As ListViewItem
        Return list.Items.Cast(Of ListViewItem).First(Function(i) i.Text = text)
    End Function

    Friend Function Texts(ByVal list As ListView) As String()
        Return list.Items.Cast(Of ListViewItem).Select(Function(item) item.Text).ToArray
    End Function

    ' Chooses the item with this caption (in a submenu too) in the pop-up menu that the form is
    ' about to show, as a click on it would: the item's Click, then the menu closes. For Nothing
    ' it only closes the menu.
    Friend Sub ChooseFromMenu(ByVal form As Form, ByVal caption As String)
        form.BeginInvoke(New MethodInvoker(
            Sub()
                Dim tracker As Object = GetType(Control).GetProperty("ActiveTracker", Hidden).GetValue(form, Nothing)
                Dim menu As Menu = CType(tracker.GetType.GetField("TopMenu", Hidden).GetValue(tracker), Menu)
                If caption IsNot Nothing Then FindItem(menu, caption).PerformClick()
                tracker.GetType.GetMethod("Deactivate", Hidden).Invoke(tracker, Nothing)
            End Sub))
    End Sub

    Private Function FindItem(ByVal menu As Menu, ByVal caption As String) As MenuItem
        For Each item As MenuItem In menu.MenuItems
            If item.Text = caption Then Return item
            Dim inner As MenuItem = FindItem(item, caption)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

End Module

' Answers the MsgBox prompts shown while it lives with the given buttons ("Yes", "No", "OK"),
' in order, and keeps their texts. A prompt beyond them gets its first button.
Friend Class Answers
    Implements IDisposable

    Public ReadOnly Shown As New List(Of String)
    Private ReadOnly replies As Queue(Of String)
    Private ReadOnly answered As New HashSet(Of Form)
    Private WithEvents Clock As New Timer With {.Interval = 20}

    Public Sub New(ByVal ParamArray replies() As String)
        Me.replies = New Queue(Of String)(replies)
        Clock.Start()
    End Sub

    Private Sub Clock_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Clock.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form).ToArray
            If box.GetType.Name = "MessageBoxForm" AndAlso box.Visible AndAlso answered.Add(box) Then
                Shown.Add(CStr(box.GetType.GetField("msgbox_text", Hidden).GetValue(box)))
                Dim reply As String = If(replies.Count > 0, replies.Dequeue, Nothing)
                Dim buttons As Button() = box.Controls.OfType(Of Button).ToArray
                Dim chosen As Button = buttons.FirstOrDefault(Function(b) b.Text = reply)
                If chosen Is Nothing Then chosen = buttons(0)
                chosen.PerformClick()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Clock.Stop()
        Clock.Dispose()
    End Sub

End Class
