''' <summary>
''' Checks the opening list: the fixed types *, Directory, Folder and Drive come first in that
''' order, then extensions with a shell key, each with its display name, and Button19 enabled.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub OpensWithTheFixedTypesAndTheExtensionsThatHaveAShellKey()
        ResetRegistry()
        Using form As Contexter.Form1 = OpenForm()
            Dim names As String() = Texts(form.ListView1)
            Assert.Equal({"*", "Directory", "Folder", "Drive"}, names.Take(4))
            Assert.Equal({".jpg", ".txt"}, names.Skip(4).OrderBy(Function(name) name))
            Dim txt As ListViewItem = form.ListView1.Items.Cast(Of ListViewItem).First(Function(item) item.Text = ".txt")
            Assert.Equal("テキスト ドキュメント", txt.SubItems(1).Text)
            Assert.True(form.Button19.Enabled)
        End Using
    End Sub

End Class
