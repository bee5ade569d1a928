''' <summary>
''' Checks SentList's list of sent rows, its open button and its close buttons on a database rebuilt
''' for each test. Sent is one uploaded row for a firm 1 party, formatted with a file path, so each
''' test picks the file that row points to. A file being opened is detected through the desktop
''' opener: its lookup folders point at an empty folder, and BROWSER is set to a copy command whose
''' result the test can check.
''' </summary>
Public Class SentListTests
    Private Const Sent As String = "Insert Into WaConSent Values ('7', '1', 'Alpha Firm', '9000000001', '{0}', 'Y', '2026-12-14 10:30', 'N');"

    <Fact>
    Public Sub ListsTheUploadedRowsOfKnownPartiesWithOrWithoutACity()
        ' The rows are an uploaded one, a queued one flagged N, an uploaded one for firm 9, which
        ' has no party rows, and an uploaded one for a party added with no city.
        NewDatabase(Parties & String.Format(Sent, "C:\Out\bill.pdf") &
                    "Insert Into WaConSent Values ('7', '1', 'Alpha Firm', '9000000001', 'C:\Out\queued.pdf', 'N', Null, Null), " &
                    "('7', '9', 'Other Firm', '9000000001', 'C:\Out\stray.pdf', 'Y', '2026-12-14 10:31', 'Y'), " &
                    "('7', '1', 'Alpha Firm', '9000000005', 'C:\Out\note.pdf', 'Y', '2026-12-14 10:32', 'Y');" &
                    "Insert Into WaConPrMaster Values ('1', 'Alpha Firm', 'P5', 'No City Co', Null, 'West', '9000000005', 'Y');")
        Using Form = Open(Of SentList)()
            Dim Row = Form.lvSentList.Items.Cast(Of ListViewItem).Select(Function(Item) String.Join("|", Item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(Part) Part.Text)))
            ' Only uploaded rows of known parties are listed. A missing city shows as empty text,
            ' and the file column shows just the file name.
            Assert.Equal({"Mehta Stores|Mumbai|9000000001|bill.pdf|2026-12-14 10:30|N", "No City Co||9000000005|note.pdf|2026-12-14 10:32|Y"}, Row)
        End Using
    End Sub

    <Fact>
    Public Sub OpenHandsTheSelectedFileToTheDesktopsOpener()
        ' With no desktop application to be found, xdg-open runs $BROWSER on the file.
        Dim Folder As String = NewFolder()
        For Each Name In {"XDG_DATA_HOME", "XDG_DATA_DIRS", "XDG_CONFIG_HOME", "XDG_CONFIG_DIRS"}
            Environment.SetEnvironmentVariable(Name, Folder)
        Next
        ' xdg-open puts the file path in place of %s, so the opened file is copied to "opened".
        Environment.SetEnvironmentVariable("BROWSER", "cp %s " & Folder & "/opened")
        File.WriteAllText(Folder & "/bill.txt", "bill")
        NewDatabase(Parties & String.Format(Sent, Folder & "\bill.txt"))
        Using Form = Open(Of SentList)()
            Form.lvSentList.Items(0).Selected = True
            Form.btnOpenFile.PerformClick()
        End Using
        ' The opener runs in another process, so the test waits up to 100 × 50 ms, or 5 seconds,
        ' for the copy to appear.
        For Wait = 1 To 100
            If File.Exists(Folder & "/opened") Then Exit For
            Threading.Thread.Sleep(50)
        Next
        Assert.Equal("bill", File.ReadAllText(Folder & "/opened"))
    End Sub

    <Fact>
    Public Sub OpenSaysFileNotFoundForAFileNoLongerThere()
        NewDatabase(Parties & String.Format(Sent, "C:\Out\gone.pdf"))
        Using Form = Open(Of SentList)()
            Form.lvSentList.Items(0).Selected = True
            ' No file exists at that path, so the button shows a message box instead of opening
            ' anything.
            Assert.Equal({"File not found"}, Messages(Sub() Form.btnOpenFile.PerformClick()))
        End Using
    End Sub

    <Fact>
    Public Sub CloseAndXCloseItAndTheHeaderButtonsChangeColourUnderTheMouse()
        NewDatabase(Parties)
        Dim Form = Open(Of SentList)()
        Raise(Form.btnEndApp, "OnMouseEnter", EventArgs.Empty)
        ' The button turns BurlyWood while the mouse is over it and goes back to Wheat when the
        ' mouse leaves.
        Assert.Equal(Color.BurlyWood, Form.btnEndApp.BackColor)
        Raise(Form.btnEndApp, "OnMouseLeave", EventArgs.Empty)
        Assert.Equal(Color.Wheat, Form.btnEndApp.BackColor)
        Form.btnEndApp.PerformClick()
        Assert.True(Form.IsDisposed)
        Form = Open(Of SentList)()
        Form.btnClose.PerformClick()
        Assert.True(Form.IsDisposed)
    End Sub
End Class
