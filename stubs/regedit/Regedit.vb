' Stand-in for Windows' regedit.exe, for running Contexter under Mono on Linux, where
' Microsoft.Win32.Registry is Mono's own registry. It does the two things that Contexter
' (Button17, Button18) and the README's sample load ask of it:
'   regedit.exe /e FILE HKEY_CLASSES_ROOT   writes that whole hive to FILE as .reg text
'   regedit.exe /s FILE                     reads such a file and writes its keys and values
' Keys may lie under HKEY_CLASSES_ROOT or HKEY_CURRENT_USER; values are strings or dwords.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports Microsoft.Win32

Module Regedit

    Function Main(ByVal args() As String) As Integer
        If args.Length = 3 AndAlso args(0).ToLower = "/e" Then
            Dim text As New StringBuilder("Windows Registry Editor Version 5.00" & vbCrLf)
            Export(RootKey(args(2)), args(2), text)
            File.WriteAllText(args(1), text.ToString)
        ElseIf args.Length = 2 AndAlso args(0).ToLower = "/s" Then
            Import(args(1))
        Else
            Console.Error.WriteLine("usage: regedit.exe /e FILE HKEY_CLASSES_ROOT | regedit.exe /s FILE")
            Return 1
        End If
        Return 0
    End Function

    Private Function RootKey(ByVal name As String) As RegistryKey
        Select Case name.ToUpper
            Case "HKEY_CLASSES_ROOT" : Return Registry.ClassesRoot
            Case "HKEY_CURRENT_USER" : Return Registry.CurrentUser
        End Select
        Throw New ArgumentException("unknown root key: " & name)
    End Function

    Private Sub Export(ByVal key As RegistryKey, ByVal path As String, ByVal text As StringBuilder)
        text.Append(vbCrLf & "[" & path & "]" & vbCrLf)
        For Each name As String In key.GetValueNames
            Dim value As Object = key.GetValue(name)
            If TypeOf value Is Integer Then
                text.Append(If(name = "", "@", Quote(name)) & "=dword:" & CInt(value).ToString("x8") & vbCrLf)
            ElseIf TypeOf value Is String Then
                text.Append(If(name = "", "@", Quote(name)) & "=" & Quote(CStr(value)) & vbCrLf)
            End If
        Next
        For Each name As String In key.GetSubKeyNames
            Using subKey As RegistryKey = key.OpenSubKey(name)
                Export(subKey, path & "\" & name, text)
            End Using
        Next
    End Sub

    Private Function Quote(ByVal text As String) As String
        Return """" & text.Replace("\", "\\").Replace("""", "\""") & """"
    End Function

    Private Sub Import(ByVal fileName As String)
        Dim key As RegistryKey = Nothing
        For Each line As String In File.ReadAllLines(fileName)
            line = line.Trim
            If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                Close(key)
                Dim path As String = line.Substring(1, line.Length - 2)
                Dim split As Integer = path.IndexOf("\")
                If split < 0 Then
                    key = RootKey(path)
                Else
                    key = RootKey(path.Substring(0, split)).CreateSubKey(path.Substring(split + 1))
                End If
            ElseIf key IsNot Nothing AndAlso (line.StartsWith("@=") OrElse line.StartsWith("""")) Then
                Dim position As Integer = 0
                Dim name As String = ""
                If line.StartsWith("@") Then position = 1 Else name = Unquote(line, position)
                Dim value As String = line.Substring(position + 1)
                If value.StartsWith("dword:") Then
                    key.SetValue(name, Integer.Parse(value.Substring(6), NumberStyles.HexNumber))
                Else
                    position = 0
                    key.SetValue(name, Unquote(value, position))
                End If
            End If
        Next
        Close(key)
    End Sub

    ' Mono keeps registry writes in memory for a while, and this process ends at once, so each
    ' key is written out as it is closed.
    Private Sub Close(ByVal key As RegistryKey)
        If key Is Nothing Then Exit Sub
        key.Flush()
        key.Close()
    End Sub

    ' Reads the quoted string that starts at position and leaves position just past its
    ' closing quote.
    Private Function Unquote(ByVal text As String, ByRef position As Integer) As String
        Dim result As New StringBuilder
        position += 1
        Do While text(position) <> """"c
            If text(position) = "\"c Then position += 1
            result.Append(text(position))
            position += 1
        Loop
        position += 1
        Return result.ToString
    End Function

End Module
