''' <summary>
''' Drives SendNewMsg on a database rebuilt for each test from the shared party rows. The tests
''' cover the party list, keyboard search and ticking, the file list, the checks before sending, the
''' copies and queued rows a send makes, and both ways of closing. Tests that need real key presses
''' build the form and hand it to RunSteps, so the form's own loop handles each step's keys before
''' the next step checks them. Tests that only click use Open and PerformClick. The harness answers
''' message boxes and the file chooser while each action runs.
''' </summary>
Public Class SendNewMsgTests
    ''' <summary>
    ''' This yyyyMMdd text is the name of the day folder under Connector\MultiSend that a send
    ''' copies into.
    ''' </summary>
    Private ReadOnly Today As String = Format(Now, "yyyyMMdd")

    ' Files to send, in a folder of their own.
    Private Function NewFiles(ParamArray names() As String) As String()
        Dim Folder As String = NewFolder()
        For Each Name In names
            ' Each file holds its own name as content, so a copy can be recognised by reading it
            ' back.
            File.WriteAllText(Path.Combine(Folder, Name), Name)
        Next
        Return names.Select(Function(Name) Path.Combine(Folder, Name)).ToArray
    End Function

    Private Function OpenWithFiles(ByVal ParamArray files() As String) As SendNewMsg
        ' The database comes first because NewDatabase also sets a new StrMainExePath, and the
        ' copy paths are built from it.
        NewDatabase(Parties)
        Dim Form = Open(Of SendNewMsg)()
        ChooseFiles(Sub() Form.BtnSelectFile.PerformClick(), files)
        Return Form
    End Function

    <Fact>
    Public Sub OpeningListsTheAuthorisedPartiesInFirmThenNameOrder()
        NewDatabase(Parties)
        Using Form = Open(Of SendNewMsg)()
            ' Of the four party rows, the one flagged 'N' is left out. The three others come with
            ' firm 1's two parties first, in name order, then firm 2's. Column 1 is the party
            ' name.
            Assert.Equal({"Anand Co", "Mehta Stores", "Zed Traders"}, Texts(Form.LvPartyList, 1))
            Assert.True(Form.LvPartyList.Items(0).Selected)
        End Using
    End Sub

    <Fact>
    Public Sub OpeningShowsADatabaseErrorInAMessageBox()
        ' With the party table dropped, the opening query fails. Its SQLite error text reaches the
        ' message box, and the form still opens with an empty list.
        NewDatabase("Drop Table WaConPrMaster")
        Dim Form As SendNewMsg = Nothing
        Dim Shown = Messages(Sub() Form = Open(Of SendNewMsg)())
        ' Single also checks that exactly one message box appeared.
        Assert.Contains("no such table: WaConPrMaster", Shown.Single)
        Assert.Empty(Form.LvPartyList.Items)
        Form.Dispose()
    End Sub

    <Fact>
    Public Sub TypingSelectsTheFirstPartyStartingWithItAndBackspaceTakesACharacterOff()
        NewDatabase(Parties)
        Dim Form As New SendNewMsg
        ' Each step runs on a later timer tick, so the typed keys are handled before the next step
        ' checks them.
        RunSteps(Form, Sub() SendKeys.Send("pu"),
                 Sub()
                     Assert.Equal("pu", Form.LblSearch.Text)
                     Assert.Equal("Zed Traders", Form.LvPartyList.SelectedItems(0).SubItems(1).Text)
                     ' Two backspaces empty the search, so "me" is searched on its own rather than
                     ' after "pu".
                     SendKeys.Send("{BS}{BS}me")
                 End Sub,
                 Sub()
                     Assert.Equal("me", Form.LblSearch.Text)
                     Assert.Equal("Mehta Stores", Form.LvPartyList.SelectedItems(0).SubItems(1).Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub EnterTicksOrUnticksThePartyAndStepsDown()
        NewDatabase(Parties)
        Dim Form As New SendNewMsg
        RunSteps(Form, Sub() SendKeys.Send("{ENTER}"),
                 Sub()
                     Assert.True(Form.LvPartyList.Items(0).Checked)
                     Assert.Equal(1, Form.LvPartyList.SelectedIndices(0))
                     SendKeys.Send("{UP}{ENTER}")
                 End Sub,
                 Sub() Assert.False(Form.LvPartyList.Items(0).Checked))
    End Sub

    <Fact>
    Public Sub SelectFilesAddsThemWithIconsAndDeleteAndClearAllTakeThemOff()
        Dim Files = NewFiles("a b.txt", "c.txt")
        NewDatabase(Parties)
        Dim Form As New SendNewMsg
        RunSteps(Form, Sub() ChooseFiles(Sub() Form.BtnSelectFile.PerformClick(), Files),
                 Sub()
                     Assert.Equal({"a b.txt", "c.txt"}, Texts(Form.LvFileList, 0))
                     ' The small image list is keyed by each file's full path.
                     Assert.True(Form.LvFileList.SmallImageList.Images.ContainsKey(Files(1)))
                     ' Mono's SendKeys gives Delete as OemPeriod under Xvfb, so the key is raised.
                     Raise(Form.LvFileList, "OnKeyDown", New KeyEventArgs(Keys.Delete))
                     ' After the Delete key, only the first file is gone from the list.
                     Assert.Equal({"c.txt"}, Texts(Form.LvFileList, 0))
                     Form.BtnClearAllFiles.PerformClick()
                     Assert.Empty(Form.LvFileList.Items)
                 End Sub)
    End Sub

    <Fact>
    Public Sub SendWantsAPartyAndAFile()
        NewDatabase(Parties)
        Using Form = Open(Of SendNewMsg)()
            ' The checks come in order: no party ticked is reported first, then no file chosen.
            ' Neither case writes a row.
            Assert.Equal({"No Any Party Selected"}, Messages(Sub() Form.BtnSendMsg.PerformClick()))
            Form.LvPartyList.Items(0).Checked = True
            Assert.Equal({"No Any File Selected"}, Messages(Sub() Form.BtnSendMsg.PerformClick()))
        End Using
        Assert.Empty(Query("Select * From WaConSent"))
    End Sub

    <Fact>
    Public Sub SendCopiesEachFileAndQueuesARowForEachPartyAndFile()
        Using Form = OpenWithFiles(NewFiles("a b.txt", "c.txt"))
            Form.LvPartyList.Items(0).Checked = True
            Form.LvPartyList.Items(2).Checked = True
            Assert.Equal({"Message Send To Queue"}, Messages(Sub() Form.BtnSendMsg.PerformClick()))
            ' A send that succeeds empties the file list.
            Assert.Empty(Form.LvFileList.Items)
        End Using
        Dim Day As String = StrMainExePath & "\Connector\MultiSend\" & Today & "\"
        ' Two ticked parties and two files give four queued rows, all with upload flag N. The
        ' space in "a b.txt" becomes an underscore in the copy's name. The path is built from
        ' StrMainExePath with backslashes.
        Assert.Equal({"7|1|Alpha Firm|9000000003|" & Day & "a_b.txt|N", "7|1|Alpha Firm|9000000003|" & Day & "c.txt|N",
                      "7|2|Beta Firm|9000000002|" & Day & "a_b.txt|N", "7|2|Beta Firm|9000000002|" & Day & "c.txt|N"},
                     Query("Select ColDID, ColFirmNo, ColFirmName, ColPrMobNo, ColFilePath, ColIsUploaded From WaConSent"))
        Assert.Equal("a b.txt", File.ReadAllText(Day & "a_b.txt"))
    End Sub

    <Fact>
    Public Sub DecliningToOverwriteACopyDropsThatFile()
        Using Form = OpenWithFiles(NewFiles("a.txt", "c.txt"))
            ' The day folder is made in advance with an older c.txt, so the send's copy of c.txt
            ' collides with it.
            Dim Day As String = Directory.CreateDirectory(Path.Combine(StrMainExePath, "Connector", "MultiSend", Today)).FullName
            File.WriteAllText(Path.Combine(Day, "c.txt"), "earlier")
            Form.LvPartyList.Items(0).Checked = True
            ' Answering No leaves the older copy untouched and queues no row for that file, while
            ' a.txt is still copied and queued.
            Dim Shown = Messages(Sub() Form.BtnSendMsg.PerformClick(), DialogResult.No)
            Assert.StartsWith("File : c.txt file already exists", Shown(0))
            Assert.Equal("Message Send To Queue", Shown(1))
            Assert.Equal("earlier", File.ReadAllText(Path.Combine(Day, "c.txt")))
        End Using
        Assert.Equal({StrMainExePath & "\Connector\MultiSend\" & Today & "\a.txt"}, Query("Select ColFilePath From WaConSent"))
    End Sub

    <Fact>
    Public Sub HiddenColumnsCannotBeWidened()
        NewDatabase(Parties)
        Using Form = Open(Of SendNewMsg)()
            ' Column 4 is hidden and column 1 is shown. A width change to the hidden column is
            ' cancelled and its NewWidth is forced to 0; the change to the shown column is
            ' allowed.
            Dim Hidden As New ColumnWidthChangingEventArgs(4, 80)
            Dim Shown As New ColumnWidthChangingEventArgs(1, 80)
            Raise(Form.LvPartyList, "OnColumnWidthChanging", Hidden)
            Raise(Form.LvPartyList, "OnColumnWidthChanging", Shown)
            Assert.True(Hidden.Cancel)
            Assert.Equal(0, Hidden.NewWidth)
            Assert.False(Shown.Cancel)
        End Using
    End Sub

    <Fact>
    Public Sub CloseAndTheCaptionCloseBoxCloseTheForm()
        NewDatabase(Parties)
        Dim Form = Open(Of SendNewMsg)()
        Form.BtnClose.PerformClick()
        ' Closing a shown, non-modal form disposes it, which is how the close is detected.
        Assert.True(Form.IsDisposed)
        Form = Open(Of SendNewMsg)()
        ' The click goes through OnMouseClick and BoxAt as a real click would, and x = 15 has to
        ' land in the close box.
        Raise(Form.MControlButton1, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 15, 12, 0))
        Assert.True(Form.IsDisposed)
    End Sub
End Class
