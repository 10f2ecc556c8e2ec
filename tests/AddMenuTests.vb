' The メニューに追加 tab: choosing types, the program menu, and 追加.
Public Class AddMenuTests

    ''' <summary>
    ''' Checks that ListView2 follows the check boxes of ListView1: three types are checked and one
    ''' is unchecked again, so only the other two should remain. The texts are sorted before
    ''' comparing, so their order in ListView2 is not tested.
    ''' </summary>
    <Fact>
    Public Sub CheckedTypesAreListedBesideTheList()
        ResetRegistry()
        Using form As Contexter.Form1 = OpenForm()
            Item(form.ListView1, "*").Checked = True
            Item(form.ListView1, ".txt").Checked = True
            Item(form.ListView1, "Drive").Checked = True
            Item(form.ListView1, ".txt").Checked = False
            Assert.Equal({"*", "Drive"}, Texts(form.ListView2).OrderBy(Function(t) t))
        End Using
    End Sub

    <Fact>
    Public Sub TheProgramMenuFillsTheProgramAndArgumentsOfEachTab()
        ResetRegistry()
        Using form As Contexter.Form1 = OpenForm()
            ' ChooseFromMenu queues its choice through BeginInvoke, so it must be called before
            ' the click that opens the pop-up menu.
            ChooseFromMenu(form, "メモ帳")
            form.Button1.PerformClick()
            Assert.Equal("NOTEPAD.EXE", form.TextBox2.Text)
            Assert.Equal("""%1""", form.TextBox3.Text)

            ' The second tab has its own menu button and text boxes, which the tests expect a menu
            ' choice to fill just as on the first tab.
            form.TabControl1.SelectedIndex = 1
            ChooseFromMenu(form, "ペイント")
            form.Button3.PerformClick()
            Assert.Equal("mspaint.exe", form.TextBox5.Text)
            Assert.Equal("""%1""", form.TextBox6.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AddWritesTheVerbForEveryCheckedType()
        ResetRegistry()
        Using form As Contexter.Form1 = OpenForm()
            Item(form.ListView1, "*").Checked = True
            Item(form.ListView1, ".txt").Checked = True
            form.TextBox1.Text = "メモ帳で開く"
            form.TextBox2.Text = "NOTEPAD.EXE"
            form.TextBox3.Text = """%1"""
            Using answers As New Answers("OK")
                form.Button2.PerformClick()
                Assert.Equal({"追加しました♪"}, answers.Shown)
            End Using
            ' The verb for .txt is expected under txtfile, the class that ResetRegistry sets as
            ' the default value of .txt.
            For Each shell As String In {"*\shell", "txtfile\shell"}
                Using key As RegistryKey = Registry.ClassesRoot.OpenSubKey(shell)
                    ' Only the "contexter" prefix of the verb key's name is fixed, and Single
                    ' fails if there is no such key or more than one.
                    Dim verb As String = key.GetSubKeyNames.Single(Function(name) name.StartsWith("contexter"))
                    Assert.Equal("メモ帳で開く", key.OpenSubKey(verb).GetValue(""))
                    Assert.Equal("""NOTEPAD.EXE"" ""%1""", key.OpenSubKey(verb & "\command").GetValue(""))
                End Using
            Next
        End Using
    End Sub

    <Fact>
    Public Sub AddRefusesMissingTextProgramOrType()
        ResetRegistry()
        Using form As Contexter.Form1 = OpenForm()
            form.TextBox1.Text = "開く"
            Item(form.ListView1, "*").Checked = True
            ' The first click lacks a program and the second lacks a checked type, and the test
            ' expects one prompt for each, in that order.
            Using answers As New Answers("OK", "OK")
                form.Button2.PerformClick()
                form.TextBox2.Text = "NOTEPAD.EXE"
                Item(form.ListView1, "*").Checked = False
                form.Button2.PerformClick()
                Assert.Equal({"必要な項目が入力されていません！", "拡張子を選択してください！"}, answers.Shown)
            End Using
            ' Only the find verb from ResetRegistry remains, so neither refused click wrote a
            ' verb.
            Assert.Equal({"find"}, Registry.ClassesRoot.OpenSubKey("*\shell").GetSubKeyNames)
        End Using
    End Sub

End Class
