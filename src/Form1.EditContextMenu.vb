' Lets the user change how Explorer treats the file extension selected in ListView3, through
' ContextMenu2. Each time the menu opens, it rebuilds its state from the registry. MenuItem1 and
' MenuItem2 show whether the SystemFileAssociations key or the class's shellex key is live or has
' been moved aside to a "-Contexter" backup. MenuItem3 gets a submenu of "open with" programs,
' gathered from the machine-wide and per-user lists. Clicking MenuItem1 or MenuItem2 moves the key
' between its live and backup names, and clicking a program removes it from both lists.
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem

#End Region

    ''' <summary>
    ''' Nothing is carried over between openings. With no selection, every item is disabled and the
    ''' submenu is emptied so programs from an earlier selection are not shown.
    ''' </summary>
    Private Sub ContextMenu2_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu2.Popup
        If ListView3.SelectedItems.Count = 0 Then
            MenuItem1.Enabled = False
            MenuItem2.Enabled = False
            MenuItem4.Enabled = False
            MenuItem3.Enabled = False
            MenuItem3.MenuItems.Clear()
            MenuItem1.Checked = False
            MenuItem2.Checked = False
            Exit Sub
        End If

        MenuItem1.Enabled = True
        ' There are three states. A live key gives unchecked, so a click hides it. Only a
        ' "-Contexter" backup gives checked, so a click restores it. Neither gives disabled. If
        ' both exist, the live key wins.
        If Not (Registry.ClassesRoot.OpenSubKey("SystemFileAssociations\" + ListView3.SelectedItems(0).Text) Is Nothing) Then
            MenuItem1.Checked = False
        ElseIf Not Registry.ClassesRoot.OpenSubKey("SystemFileAssociations\" + ListView3.SelectedItems(0).Text + "-Contexter") Is Nothing Then
            MenuItem1.Checked = True
        Else
            MenuItem1.Enabled = False
            MenuItem1.Checked = False
        End If

        MenuItem2.Enabled = True
        ' The extension key's default value names the class key to inspect. For example, ".txt"
        ' with default "txtfile" checks "txtfile\shellex" and then "txtfile\shellex-Contexter".
        If Not Registry.ClassesRoot.OpenSubKey(Registry.ClassesRoot.OpenSubKey(ListView3.SelectedItems(0).Text).GetValue("") + "\shellex") Is Nothing Then
            MenuItem2.Checked = False
        ElseIf Not Registry.ClassesRoot.OpenSubKey(Registry.ClassesRoot.OpenSubKey(ListView3.SelectedItems(0).Text).GetValue("") + "\shellex-Contexter") Is Nothing Then
            MenuItem2.Checked = True
        Else
            MenuItem2.Enabled = False
            MenuItem2.Checked = False
        End If

        MenuItem4.Enabled = True
        MenuItem3.Enabled = True
        ' ListBox2 acts as a de-duplicating staging list for both sources. It is cleared so names
        ' from the previous selection do not leak in.
        ListBox2.Items.Clear()
        MenuItem3.MenuItems.Clear()
        Dim key As RegistryKey
        Dim ary() As String
        Dim Item As String
        ' In this machine-wide list, each subkey name is a program.
        key = Registry.ClassesRoot.OpenSubKey(ListView3.SelectedItems(0).Text + "\OpenWithList", False)
        If Not key Is Nothing Then
            ary = key.GetSubKeyNames
            For Each Item In ary
                If ListBox2.Items.IndexOf(Item) = -1 Then
                    ListBox2.Items.Add(Item)
                End If
            Next
            key.Close()
        End If


        ' The per-user list stores programs as value data rather than as subkey names.
        key = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\FileExts\" + ListView3.SelectedItems(0).Text + "\OpenWithList", False)
        If Not key Is Nothing Then
            Dim name As String
            Dim ary2() As String
            Dim name2 As String
            ary2 = key.GetValueNames
            For Each name In ary2
                ' Only single-character value names are read, and their data is taken as a program
                ' name. Longer names are skipped.
                If name <> "" And name.Length = 1 Then
                    name2 = key.GetValue(name)
                    If ListBox2.Items.IndexOf(name2) = -1 Then
                        ListBox2.Items.Add(name2)
                    End If
                End If
            Next
            key.Close()
        End If


        ' All entries share ProgramClicked, which identifies the program only by the entry's text.
        For Each Item In ListBox2.Items
            MenuItem3.MenuItems.Add(New MenuItem(Item, New EventHandler(AddressOf ProgramClicked)))
        Next

        ' Stays disabled when neither source produced a program.
        If MenuItem3.MenuItems.Count = 0 Then
            MenuItem3.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Uses the current ListView3 selection when clicked. Passing False lets a missing subkey or
    ''' value be skipped without error.
    ''' </summary>
    Private Sub ProgramClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mi As MenuItem = sender
        Dim s As String = mi.Text
        Dim key As RegistryKey

        key = Registry.ClassesRoot.OpenSubKey(ListView3.SelectedItems(0).Text + "\OpenWithList", True)
        If Not key Is Nothing Then
            key.DeleteSubKey(s, False)
            key.Close()
        End If


        key = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\FileExts\" + ListView3.SelectedItems(0).Text + "\OpenWithList", True)
        If Not key Is Nothing Then
            Dim name As String
            Dim ary() As String
            ary = key.GetValueNames
            ' Every value whose data equals the text is deleted, so a program listed under several
            ' letters is removed from all of them.
            For Each name In ary
                If key.GetValue(name) = s Then
                    key.DeleteValue(name, False)
                End If
            Next
            key.Close()
        End If

        ' The message appears even when neither list held the program.
        MsgBox(s + " を削除しました。", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Moves "&lt;ext&gt;" and "&lt;ext&gt;-Contexter" under SystemFileAssociations in either
    ''' direction. The source tree is deleted only when RegistryKeyCopy returns True, so a failed
    ''' copy leaves it in place.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Dim parentKey As RegistryKey = Registry.ClassesRoot.OpenSubKey("SystemFileAssociations", True)
        Dim originalKey, backupKey As RegistryKey

        ' Checked was set by the popup only when the backup alone existed, so this branch restores
        ' it. For example, ".txt-Contexter" goes back to ".txt".
        If MenuItem1.Checked Then
            originalKey = parentKey.CreateSubKey(ListView3.SelectedItems(0).Text)
            backupKey = parentKey.OpenSubKey(ListView3.SelectedItems(0).Text + "-Contexter")

            If RegistryKeyCopy(backupKey, originalKey) Then
                parentKey.DeleteSubKeyTree(ListView3.SelectedItems(0).Text + "-Contexter")
            End If
            originalKey.Close()
            If Not backupKey Is Nothing Then backupKey.Close()
        Else
            originalKey = parentKey.OpenSubKey(ListView3.SelectedItems(0).Text)
            backupKey = parentKey.CreateSubKey(ListView3.SelectedItems(0).Text + "-Contexter")

            If RegistryKeyCopy(originalKey, backupKey) Then
                parentKey.DeleteSubKeyTree(ListView3.SelectedItems(0).Text)
            End If
            backupKey.Close()
            If Not originalKey Is Nothing Then originalKey.Close()
        End If
        parentKey.Close()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' Opens the class key named by the extension's default value, writable. Both branches
        ' rename subkeys beneath it.
        Dim parentKey As RegistryKey = Registry.ClassesRoot.OpenSubKey(Registry.ClassesRoot.OpenSubKey(ListView3.SelectedItems(0).Text).GetValue(""), True)
        Dim originalKey, backupKey As RegistryKey

        ' Unchecked means shellex is live, so it is moved to "shellex-Contexter".
        If Not MenuItem2.Checked Then
            originalKey = parentKey.OpenSubKey("shellex")
            backupKey = parentKey.CreateSubKey("shellex-Contexter")

            If RegistryKeyCopy(originalKey, backupKey) Then
                parentKey.DeleteSubKeyTree("shellex")
            End If
            backupKey.Close()
            If Not originalKey Is Nothing Then originalKey.Close()
        Else
            originalKey = parentKey.CreateSubKey("shellex")
            backupKey = parentKey.OpenSubKey("shellex-Contexter")

            If RegistryKeyCopy(backupKey, originalKey) Then
                parentKey.DeleteSubKeyTree("shellex-Contexter")
            End If
            originalKey.Close()
            If Not backupKey Is Nothing Then backupKey.Close()
        End If
        parentKey.Close()
    End Sub

    ''' <summary>
    ''' The flag constants below are combined into uFlags. An icon handle that SHGetFileInfo returns
    ''' in hIcon must be freed with DestroyIcon.
    ''' </summary>
    Private Declare Function SHGetFileInfo Lib "shell32.dll" (ByVal pszPath As String, ByVal dwFileAttributes As Integer, ByRef psfi As SHFILEINFO, ByVal cbFileInfo As Integer, ByVal uFlags As Integer) As IntPtr
    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean
    Private Const SHGFI_ICON As Integer = &H100
    Private Const SHGFI_SMALLICON As Integer = &H1
    Private Const SHGFI_USEFILEATTRIBUTES As Integer = &H10

    ''' <summary>
    ''' Mirrors the shell's SHFILEINFO layout. The fixed 260- and 80-character buffers give the
    ''' structure a fixed marshaled size to pass as cbFileInfo.
    ''' </summary>
    Private Structure SHFILEINFO
        Dim hIcon As IntPtr ' : アイコンへのハンドル
        Dim iIcon As Int32 ' : アイコンのインデックス
        Dim dwAttributes As Int32 ' : ファイル属性
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> _
        Public szDisplayName As String ' : ファイル名
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> _
        Public szTypeName As String ' : ファイルの種類
    End Structure

End Class
