' One test a job of ../shared/JOBS.md, through the form as DP.Main builds it. Run under an X display,
' with stubs/libkernel32.so on LD_LIBRARY_PATH for Convert.
Public Class DPTests

    ' Clicks the button, and once the modal dialog it opens is up, hands that dialog to answer.
    Private Shared Sub ClickAndAnswer(button As Button, answer As Action(Of Form))
        ' The list of forms open before the click lets the timer tell the new dialog apart from
        ' the forms already open.
        Dim openBefore = Application.OpenForms.Cast(Of Form).ToList(), dialog As Form = Nothing
        Using timer As New Timer With {.Interval = 200}
            ' These ticks run on the message loop of the modal dialog, because PerformClick does
            ' not return while that dialog is open.
            AddHandler timer.Tick, Sub()
                                       dialog = Application.OpenForms.Cast(Of Form).Except(openBefore).FirstOrDefault()
                                       If dialog IsNot Nothing Then
                                           ' The timer stops before answer runs, so answer gets
                                           ' the dialog only once, even if answer is slow.
                                           timer.Stop()
                                           answer(dialog)
                                       End If
                                   End Sub
            timer.Start()
            button.PerformClick()
        End Using
        ' If the click opened no form, PerformClick returns right away, the timer is disposed
        ' before its first tick, and dialog stays Nothing.
        Assert.NotNull(dialog)
    End Sub

    <Fact>
    Public Sub StartShowsTheDosPathWindow()
        Using dp As New DP
            dp.Show()
            Assert.Equal("Dos Path", dp.Text)
            Assert.NotNull(dp.Icon)
            Assert.True(dp.TopMost)
            Assert.Equal({"Win路径：", "Dos路径："}, {dp.Label1.Text, dp.Label2.Text})
        End Using
    End Sub

    ' The second short form is longer than the path typed, so GetDosPath must ask again with a bigger
    ' buffer; and that path takes more bytes than characters under the ANSI call.
    <Theory>
    <InlineData("dp x/Long Folder Name/another long file.txt", "/DPX~1/LONGFO~1/ANOTHE~1.TXT")>
    <InlineData("中文", "/__~1")>
    Public Sub ConvertPutsTheShortPathInDosPathAndOnTheClipboard(longName As String, shortName As String)
        ' The random name keeps runs apart, and Path.GetRandomFileName gives an eight-dot-three
        ' name, so root is expected back unchanged ahead of shortName.
        Dim root = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Try
            Dim longFile = Path.Combine(root, longName)
            ' This makes the folders that longName holds, such as "dp x/Long Folder Name", before
            ' the file goes in.
            Directory.CreateDirectory(Path.GetDirectoryName(longFile))
            File.WriteAllText(longFile, "")
            Using dp As New DP
                dp.Show()
                dp.tWinPath.Text = longFile
                dp.bConvert.PerformClick()
                Assert.Equal(root & shortName, dp.tDosPath.Text)
                ' Convert must also put the same text on the clipboard.
                Assert.Equal(dp.tDosPath.Text, Clipboard.GetText())
            End Using
        Finally
            Directory.Delete(root, True)
        End Try
    End Sub

    <Theory>
    <InlineData("")>
    <InlineData("/no such folder/no such file.txt")>
    Public Sub ConvertLeavesDosPathEmptyForAnEmptyOrMissingPath(winPath As String)
        Using dp As New DP
            dp.Show()
            ' Setting text first shows that Convert clears the box, not just that it was never
            ' filled.
            dp.tDosPath.Text = "left over"
            dp.tWinPath.Text = winPath
            dp.bConvert.PerformClick()
            Assert.Equal("", dp.tDosPath.Text)
        End Using
    End Sub

    <Fact>
    Public Sub BrowsePutsTheFolderChosenOnTheDesktopInWinPath()
        Dim desktop = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        ' This records whether the desktop folder was missing, so cleanup removes the whole
        ' desktop only when the test made it.
        Dim madeDesktop = Not Directory.Exists(desktop)
        ' The random suffix keeps this folder's node unique among the desktop's entries.
        Dim folder = Directory.CreateDirectory(Path.Combine(desktop, "DOS Path test " & Path.GetRandomFileName())).FullName
        Try
            Using dp As New DP
                dp.Show()
                ClickAndAnswer(dp.bDir, Sub(dialog)
                                            Dim tree = dialog.Controls.OfType(Of TreeView).Single()
                                            ' The folder must be exactly one child of the first
                                            ' root node; Single fails on none or on duplicates.
                                            tree.SelectedNode = tree.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = Path.GetFileName(folder))
                                            dialog.AcceptButton.PerformClick()
                                        End Sub)
                Assert.Equal(folder, dp.tWinPath.Text)
            End Using
        Finally
            Directory.Delete(If(madeDesktop, desktop, folder), True)
        End Try
    End Sub

    <Fact>
    Public Sub AboutShowsTheVersionInAMessageBoxTitledDosPath()
        Using dp As New DP
            dp.Show()
            Dim title As String = Nothing, message As String = Nothing
            ClickAndAnswer(dp.bAbout, Sub(box)
                                          title = box.Text
                                          ' The message text is read through reflection from the
                                          ' non-public field msgbox_text of the message box form.
                                          message = box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box)
                                          box.Close()
                                      End Sub)
            Assert.Equal("DOS Path", title)
            ' The vbCrLf check makes the version line end right after "v1.0.0".
            Assert.StartsWith("DOS Path v1.0.0" & vbCrLf, message)
        End Using
    End Sub
End Class
