' Lets the user tick parties and pick files, then queues one WaConSent row for each pair of ticked
' party and file. Load fills LvPartyList from WaConPrMaster over the shared connection pConRootDB.
' BtnSelectFile fills LvFileList with three columns: the file name, the original path and an empty
' new path. Each file's shell icon is cached in Icons16 under its full path. On send,
' CopyFileToDefLoc copies the files into a dated folder and writes each destination into the third
' column, and only files with a destination are inserted. Keys typed in the party list build a
' search string in LblSearch, and each change to it selects the first matching party.
Imports System.IO
Imports System.Data.OleDb
Imports System.Runtime.InteropServices

Public Class SendNewMsg
    ''' <summary>
    ''' Used in Load to give both list views the explorer visual style.
    ''' </summary>
    Public Declare Unicode Function SetWindowTheme Lib "uxtheme" _
   (ByVal hWnd As IntPtr, _
   ByVal textSubAppName As String, _
   ByVal textSubIdList As String) As Integer

    ''' <summary>
    ''' The fixed string sizes, MAX_PATH and 80, make Marshal.SizeOf return the layout size that is
    ''' passed as cbFileInfo.
    ''' </summary>
    Private Structure SHFILEINFO
        Public hIcon As IntPtr
        Public iIcon As Integer
        Public dwAttributes As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=MAX_PATH)> Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String
    End Structure

    ''' <summary>
    ''' With SHGFI_ICON set, hIcon receives a new icon handle that the caller must release with
    ''' DestroyIcon.
    ''' </summary>
    <DllImport("shell32.dll", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Private Shared Function SHGetFileInfo(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef pszPath As String, _
                                          ByVal dwFileAttributes As Integer, ByRef psfi As SHFILEINFO, _
                                          ByVal cbFileInfo As Integer, ByVal uFlags As Integer) As IntPtr
    End Function

    Private Declare Function DestroyIcon Lib "user32" (ByVal hIcon As IntPtr) As Boolean

    ''' <summary>
    ''' These flags are combined in uFlags. SHGFI_LARGEICON is zero, so passing only SHGFI_ICON
    ''' yields the large icon.
    ''' </summary>
    Private Const SHGFI_ICON = &H100
    Private Const SHGFI_SMALLICON = &H1
    Private Const SHGFI_LARGEICON = &H0
    Private Const MAX_PATH = 260
    ''' <summary>
    ''' Images are keyed by the file's full path, the same key each ListViewItem uses for its image.
    ''' </summary>
    Dim Icons32 As New ImageList
    Dim Icons16 As New ImageList
    ''' <summary>
    ''' Used only by Load; BtnSendMsg declares its own local cmd.
    ''' </summary>
    Dim StrQry As String
    Dim cmd As OleDbCommand
    Dim rdr As OleDbDataReader

    Private Sub SendNewMsg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        LblSearch.Text = ""
        Me.CreateListColumn()
#If MONO Then
        ' Mono cannot marshal Nothing for a Declare's ByVal String, so an empty list is passed.
        SetWindowTheme(LvPartyList.Handle, "explorer", "")
        SetWindowTheme(LvFileList.Handle, "explorer", "")
#Else
        SetWindowTheme(LvPartyList.Handle, "explorer", Nothing)
        SetWindowTheme(LvFileList.Handle, "explorer", Nothing)
#End If


        ' Only parties with ColIsAuth 'Y' are listed, sorted by firm number and then by name.
        StrQry = "Select * From WaConPrMaster Where ColIsAuth = 'Y' Order By ColFirmNo, ColPrName"

        Try
            If pConRootDB.State = ConnectionState.Closed Then
                pConRootDB.Open()
            End If

            cmd = New OleDbCommand(StrQry, pConRootDB)
            rdr = cmd.ExecuteReader
            LvPartyList.Items.Clear()
            Do While rdr.Read
                ' The empty Text fills the "Sel" check column. The subitems follow
                ' CreateListColumn's order, so BtnSendMsg reads the mobile number at index 3, the
                ' firm number at 4 and the firm name at 5; keep them in step.
                Dim TmpLvi As New ListViewItem
                TmpLvi.Text = ""

                ' Appending "" turns a DBNull field into an empty string.
                TmpLvi.SubItems.Add(rdr!ColPrName & "")
                TmpLvi.SubItems.Add(rdr!ColPrCity & "")
                TmpLvi.SubItems.Add(rdr!ColPrMobNo & "")
                TmpLvi.SubItems.Add(rdr!ColFirmNo & "")
                TmpLvi.SubItems.Add(rdr!ColFirmName & "")
                TmpLvi.SubItems.Add(rdr!ColPrCode & "")
                TmpLvi.SubItems.Add(rdr!ColPrArea & "")
                LvPartyList.Items.Add(TmpLvi)
            Loop
            rdr.Close()
            ' Selecting the first row and focusing the list lets typing and Enter work at once.
            If LvPartyList.Items.Count > 0 Then
                LvPartyList.Items(0).Selected = True
                LvPartyList.Select()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The zero-width columns hold data without showing it, and the ColumnWidthChanging handler
    ''' keeps them hidden.
    ''' </summary>
    Sub CreateListColumn()
        With LvPartyList
            .Columns.Clear()
            .Columns.Add("Sel", 30, HorizontalAlignment.Left)
            .Columns.Add("Party Name", 200, HorizontalAlignment.Left)
            .Columns.Add("City", 90, HorizontalAlignment.Left)
            .Columns.Add("Mobile No.", 90, HorizontalAlignment.Left)
            .Columns.Add("ColFirmNo", 0, HorizontalAlignment.Left)
            .Columns.Add("Firm Name", 120, HorizontalAlignment.Left)
            .Columns.Add("ColPrCode", 0, HorizontalAlignment.Left)
            .Columns.Add("ColPrArea", 0, HorizontalAlignment.Left)
        End With

        ' The third column stays empty until CopyFileToDefLoc fills it with the copied file's
        ' path.
        With LvFileList
            .Columns.Clear()
            .Columns.Add("File(s) Name", 350, HorizontalAlignment.Left)
            .Columns.Add("File Path", 0, HorizontalAlignment.Left)
            .Columns.Add("New Path", 0, HorizontalAlignment.Left)
        End With
    End Sub

    ''' <summary>
    ''' Both lists share this handler, so sender is used late-bound. A column whose current width is
    ''' 0 cannot be dragged open.
    ''' </summary>
    Private Sub LvPartyList_ColumnWidthChanging(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnWidthChangingEventArgs) Handles LvPartyList.ColumnWidthChanging, LvFileList.ColumnWidthChanging
        If sender.Columns(e.ColumnIndex).Width = 0 Then
            e.Cancel = True
            e.NewWidth = sender.Columns(e.ColumnIndex).Width
        End If
    End Sub


    ''' <summary>
    ''' Enter toggles the tick on the selected party. The sent Down key then moves to the next row,
    ''' so repeated Enter presses tick rows in turn. Clearing LblSearch starts a fresh type-ahead
    ''' search.
    ''' </summary>
    Private Sub LvPartyList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LvPartyList.KeyDown
        If e.KeyCode = Keys.Enter Then
            If LvPartyList.SelectedItems.Count = 0 Then Exit Sub
            If LvPartyList.SelectedItems(0).Checked = False Then
                LvPartyList.SelectedItems(0).Checked = True
            Else
                LvPartyList.SelectedItems(0).Checked = False
            End If
            SendKeys.Send("{Down}")
            LblSearch.Text = ""
        Else
            Exit Sub
        End If
    End Sub

    Private Sub BtnSelectFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelectFile.Click
        Dim fd As New OpenFileDialog
        fd.Title = "Select File(s) To Send"
        ' Starts at the root of the drive the program runs from, with the trailing backslash
        ' removed, so "C:\" becomes "C:".
        fd.InitialDirectory = Path.GetPathRoot(Application.StartupPath).TrimEnd("\"c)

        fd.Multiselect = True

        If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Each icon is added under strName before the item that names strName as its image key
            ' is created.
            LvFileList.SmallImageList = Icons16
            For Each strName In fd.FileNames
                Dim lvi As ListViewItem
                AddImages16(strName)
                lvi = New ListViewItem(Path.GetFileName(strName), strName)
                lvi.SubItems.Add(strName)
                lvi.SubItems.Add("")

                LvFileList.Items.Add(lvi)
            Next

            ' This selects the first item in the list, which is not always a newly added one.
            LvFileList.Items(0).Selected = True
            LvFileList.Select()
        End If
    End Sub

    'This method converts the file’s image associated with the ListView control by default to a 16x16 image.
    Private Sub AddImages16(ByVal strFileName As String)
        Dim bm As Bitmap
        Dim sh As SHFILEINFO = New SHFILEINFO
        sh.szDisplayName = New String(Chr(0), MAX_PATH)
        sh.szTypeName = New String(Chr(0), 80)
        ' The bitmap copy is made before DestroyIcon frees the handle, so the image list keeps its
        ' own bitmap.
        SHGetFileInfo(strFileName, 0, sh, Marshal.SizeOf(sh), SHGFI_ICON Or SHGFI_SMALLICON)
        bm = System.Drawing.Icon.FromHandle(sh.hIcon).ToBitmap
        DestroyIcon(sh.hIcon)
        Icons16.Images.Add(strFileName, bm)
    End Sub

    ''' <summary>
    ''' Does the same as AddImages16 without SHGFI_SMALLICON, storing the large icon in Icons32.
    ''' </summary>
    Private Sub AddImages32(ByVal strFileName As String)
        Dim bm As Bitmap
        Dim sh As SHFILEINFO = New SHFILEINFO
        sh.szDisplayName = New String(Chr(0), MAX_PATH)
        sh.szTypeName = New String(Chr(0), 80)
        SHGetFileInfo(strFileName, 0, sh, Marshal.SizeOf(sh), SHGFI_ICON)
        bm = System.Drawing.Icon.FromHandle(sh.hIcon).ToBitmap
        DestroyIcon(sh.hIcon)
        Icons32.Images.Add(strFileName, bm)
    End Sub

    Private Sub BtnClearAllFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClearAllFiles.Click
        LvFileList.Items.Clear()
        LvPartyList.Focus()
    End Sub

    ''' <summary>
    ''' Searches from index 0 as a prefix search that includes subitems, hidden columns too. Typing
    ''' "ra" selects the first row whose name, city, code or other column begins with "ra".
    ''' </summary>
    Private Sub FindItem(ByVal LV As ListView, ByVal TextToFind As String)
        Dim ListItem As ListViewItem
        ListItem = LV.FindItemWithText(TextToFind, True, 0, True)

        If Not ListItem Is Nothing Then
            LV.Items(ListItem.Index).Selected = True
            LV.Items(ListItem.Index).Focused = True
            LV.EnsureVisible(ListItem.Index)
        End If
    End Sub

    Private Sub LvPartyList_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles LvPartyList.KeyPress
        ' Marking every key handled stops the ListView's own type-ahead, so only LblSearch drives
        ' the selection.
        e.Handled = True

        ' Backspace turns "ram" into "ra", which raises TextChanged and runs the search again.
        If e.KeyChar = Chr(8) Then ' Backspace
            If Len(Me.LblSearch.Text) > 0 Then Me.LblSearch.Text = Strings.Left(Me.LblSearch.Text, Len(Me.LblSearch.Text) - 1)
        ElseIf e.KeyChar = Chr(13) Or e.KeyChar = Chr(27) Then ' Enter or Escape
            Exit Sub
        Else
            Me.LblSearch.Text = Me.LblSearch.Text & e.KeyChar
        End If
    End Sub

    Private Sub LblSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblSearch.TextChanged
        ' When the text is empty no search runs and the current selection stays.
        If Len(LblSearch.Text) = 0 Then
        Else
            FindItem(Me.LvPartyList, Me.LblSearch.Text)
        End If
    End Sub


    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The checks run in order: parties, then files, then the copy. The list can be empty after the
    ''' copy if the user declined every overwrite, so it is checked again.
    ''' </summary>
    Private Sub BtnSendMsg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSendMsg.Click
        Dim cmd As New OleDbCommand
        cmd.CommandType = CommandType.Text
        cmd.Connection = pConRootDB

        If LvPartyList.CheckedItems.Count = 0 Then
            MsgBox("No Any Party Selected")
            LvPartyList.Focus()
        ElseIf Me.LvFileList.Items.Count = 0 Then
            MsgBox("No Any File Selected")
            LvPartyList.Focus()
        Else
            CopyFileToDefLoc()
            If LvFileList.Items.Count = 0 Then
                LvPartyList.Focus()
                Exit Sub
            End If

            If pConRootDB.State = ConnectionState.Closed Then
                pConRootDB.Open()
            End If

            ' The nested loops insert one row for each ticked party and each copied file. Two
            ' parties with three files give six rows, all with ColIsUploaded 'N'.
            For i = 0 To Me.LvPartyList.Items.Count - 1
                If LvPartyList.Items(i).Checked Then
                    For k = 0 To Me.LvFileList.Items.Count - 1
                        If LvFileList.Items(k).SubItems(2).Text <> "" Then
                            ' OleDb binds parameters by position, so the order of the AddWithValue
                            ' calls must match the placeholders in CommandText. Clearing them
                            ' after each insert lets the next pair start fresh.
                            cmd.Parameters.AddWithValue("ColDID", CustID)
                            cmd.Parameters.AddWithValue("ColFirmNo", LvPartyList.Items(i).SubItems(4).Text)
                            cmd.Parameters.AddWithValue("ColFirmName", LvPartyList.Items(i).SubItems(5).Text)
                            cmd.Parameters.AddWithValue("ColPrMobNo", LvPartyList.Items(i).SubItems(3).Text)
                            cmd.Parameters.AddWithValue("ColFilePath", LvFileList.Items(k).SubItems(2).Text)
                            cmd.Parameters.AddWithValue("ColIsUploaded", "N")
                            cmd.CommandText = "Insert Into WaConSent ( ColDID, ColFirmNo, ColFirmName, ColPrMobNo, ColFilePath, ColIsUploaded) Values ( @ColDID, @ColFirmNo, @ColFirmName, @ColPrMobNo, @ColFilePath, @ColIsUploaded) "
                            cmd.ExecuteNonQuery()
                            cmd.Parameters.Clear()
                        End If
                    Next
                End If
            Next
            MessageBox.Show("Message Send To Queue")
            ' Only the file list is cleared; the party ticks remain for the next batch.
            LvFileList.Items.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Files go to StrMainExePath\Connector\MultiSend, in a subfolder named for today's date as
    ''' yyyyMMdd. Spaces in names become underscores, so "my report.pdf" is saved as
    ''' "my_report.pdf".
    ''' </summary>
    Sub CopyFileToDefLoc()
        Dim StrLocPath As String = StrMainExePath & "\Connector\MultiSend"

        If System.IO.Directory.Exists(StrLocPath) = False Then
            System.IO.Directory.CreateDirectory(StrLocPath)
        End If

        StrLocPath = StrLocPath & "\" & Format(Now(), "yyyyMMdd")

        If System.IO.Directory.Exists(StrLocPath) = False Then
            System.IO.Directory.CreateDirectory(StrLocPath)
        End If

        For i = 0 To LvFileList.Items.Count - 1
            ' If the target already exists the user is asked. On No, the third column stays empty
            ' and the file is dropped below.
            If System.IO.File.Exists(StrLocPath & "\" & Replace(LvFileList.Items(i).SubItems(0).Text, " ", "_")) = True Then
                Dim ans As Boolean
                ans = MessageBox.Show("File : " & LvFileList.Items(i).SubItems(0).Text & " file already exists" & vbCrLf & _
                                            "Do you want to overwrite?", "TheConnector", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes
                If ans Then
                    System.IO.File.Copy(LvFileList.Items(i).SubItems(1).Text, StrLocPath & "\" & Replace(LvFileList.Items(i).SubItems(0).Text, " ", "_"), True)
                    LvFileList.Items(i).SubItems(2).Text = StrLocPath & "\" & Replace(LvFileList.Items(i).SubItems(0).Text, " ", "_")
                End If
            Else
                System.IO.File.Copy(LvFileList.Items(i).SubItems(1).Text, StrLocPath & "\" & Replace(LvFileList.Items(i).SubItems(0).Text, " ", "_"), True)
                LvFileList.Items(i).SubItems(2).Text = StrLocPath & "\" & Replace(LvFileList.Items(i).SubItems(0).Text, " ", "_")
            End If
        Next

        ' Removes files that were not copied, so only files with a destination path get queued.
        For Each itm In LvFileList.Items
            If itm.SubItems(2).Text = "" Then
                LvFileList.Items.Remove(itm)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Delete removes only the first selected file; its icon stays in Icons16.
    ''' </summary>
    Private Sub LvFileList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LvFileList.KeyDown
        If e.KeyCode = Keys.Delete Then
            If LvFileList.SelectedItems.Count = 0 Then Exit Sub
            LvFileList.SelectedItems(0).Remove()
            LvFileList.Select()
        End If
    End Sub
End Class
