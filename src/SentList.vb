' Lists uploaded sent files alongside each record's master name and city, and lets the user open a
' selected file. Load runs a join over the shared connection pConRootDB and fills the list view.
' Each row keeps the full file path in its Tag, and the open-file button launches that path. The
' remaining handlers close or minimize the form and shade the two title buttons on hover.
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.IO
Imports System.Environment
Imports System.Diagnostics
Public Class SentList
    ''' <summary>
    ''' These are form-level fields, but only Load uses them, and it closes the reader after the
    ''' last row.
    ''' </summary>
    Dim StrQry As String
    Dim cmd As OleDbCommand
    Dim rdr As OleDbDataReader

    Private Sub SentList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '-------------- To center the header label
        lblHeader.Left = (pnlHeader.Width - lblHeader.Width) / 2
        PnlIcon.BackgroundImage = Me.Icon.ToBitmap
        '-------------------------- End

        StrQry = "Select WP.ColPrName As PrName, WP.ColPrCity As PrCity, WS.ColPrMobNo As PrMobNo, WS.ColFilePath As FilePath, WS.ColUploadDateTime As UDateTime, WS.ColIsDownloaded As IsDownloaded From WaConSent WS, WaConPrMaster WP Where WS.ColFirmNo = WP.ColFirmNo And WS.ColPrMobNo = WP.ColPrMobNo And WS.ColIsUploaded = 'Y'"
        ' The shared connection is opened only if closed and is left open afterwards.
        If pConRootDB.State = ConnectionState.Closed Then pConRootDB.Open()
        cmd = New OleDbCommand(StrQry, pConRootDB)
        rdr = cmd.ExecuteReader
        Dim objLVwItem As ListViewItem
        ' Clearing first keeps a repeated load from duplicating rows.
        lvSentList.Items.Clear()
        While rdr.Read
            objLVwItem = New ListViewItem
            ' Appending an empty string turns a DBNull column into empty text instead of raising
            ' an error.
            objLVwItem.Text = rdr("PrName") & ""
            objLVwItem.SubItems.Add(rdr("PrCity") & "")
            objLVwItem.SubItems.Add(rdr("PrMobNo"))
            ' FileInfo only extracts the file name to display, so C:\Out\a.pdf shows as a.pdf.
            Dim objFInfo As New FileInfo(rdr("FilePath"))
            objLVwItem.SubItems.Add(objFInfo.Name)
            objLVwItem.Tag = rdr("FilePath") & ""
            objLVwItem.SubItems.Add(rdr("UDateTime") & "")
            objLVwItem.SubItems.Add(rdr("IsDownloaded") & "")

            lvSentList.Items.Add(objLVwItem)
        End While
        rdr.Close()

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnOpenFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenFile.Click
        If lvSentList.SelectedItems.Count > 0 Then
            ' Only the first selected row is used.
            Dim strFile As String = lvSentList.SelectedItems(0).Tag & ""
            If File.Exists(strFile) Then
#If MONO Then
                ' Mono's Process.Start does not hand a document to xdg-open, so it is called here.
                Process.Start("xdg-open", """" & strFile.Replace("\", "/") & """")
#Else
                Process.Start(strFile)
#End If
            Else
                MsgBox("File not found", , My.Application.Info.Title)
            End If
        End If
    End Sub

    Private Sub btnEndApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEndApp.Click
        Me.Close()
        btnMinimize.BackColor = Color.BurlyWood
    End Sub

    Private Sub btnMinimize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMinimize.Click
        ' A maximized form is left unchanged.
        If Me.WindowState = FormWindowState.Normal Then Me.WindowState = FormWindowState.Minimized
        btnMinimize.BackColor = Color.BurlyWood
    End Sub

    Private Sub btnMinimize_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMinimize.MouseEnter, btnEndApp.MouseEnter
        ' BackColor is set late-bound on sender, so this one handler serves both buttons.
        sender.BackColor = Color.BurlyWood
    End Sub

    Private Sub btnMinimize_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMinimize.MouseLeave, btnEndApp.MouseLeave
        sender.BackColor = Color.Wheat
    End Sub
End Class
