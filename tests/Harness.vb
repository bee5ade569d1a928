Imports System.Reflection
Imports Mono.Data.Sqlite

' The forms share one connection and run on one thread, as in the program.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's forms as a user would, on the database that the tests' App.config names,
''' made anew from src/Schema.sql for each test.
''' </summary>
Module Harness
    Public Const Parties As String = "Insert Into WaConPrMaster Values " &
        "('2', 'Beta Firm', 'P2', 'Zed Traders', 'Pune', 'West', '9000000002', 'Y'), " &
        "('1', 'Alpha Firm', 'P1', 'Mehta Stores', 'Mumbai', 'West', '9000000001', 'Y'), " &
        "('1', 'Alpha Firm', 'P3', 'Anand Co', 'Surat', 'West', '9000000003', 'Y'), " &
        "('1', 'Alpha Firm', 'P4', 'Hidden Ltd', 'Delhi', 'North', '9000000004', 'N');"

    ' Makes the tables anew and runs the given SQL on them; the program's folder becomes a new one.
    Sub NewDatabase(ByVal sql As String)
        Execute("Drop Table If Exists WaConPrMaster; Drop Table If Exists WaConSent; " & File.ReadAllText("Schema.sql") & sql)
        StrMainExePath = NewFolder()
    End Sub

    ' A new empty folder under the temporary folder.
    Function NewFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName)).FullName
    End Function

    Sub Execute(ByVal sql As String)
        Using Con As New SqliteConnection("Data Source=PelraVel.Tests.db"), Cmd As New SqliteCommand(sql, Con)
            Con.Open()
            Cmd.ExecuteNonQuery()
        End Using
    End Sub

    ' The rows that the query gives, each as its values joined by "|".
    Function Query(ByVal sql As String) As List(Of String)
        Dim Rows As New List(Of String)
        Using Con As New SqliteConnection("Data Source=PelraVel.Tests.db"), Cmd As New SqliteCommand(sql, Con)
            Con.Open()
            Using Rdr = Cmd.ExecuteReader
                While Rdr.Read
                    Rows.Add(String.Join("|", Enumerable.Range(0, Rdr.FieldCount).Select(Function(i) Rdr(i).ToString)))
                End While
            End Using
        End Using
        Return Rows
    End Function

    ' Shows the form as the program does and lets it handle what is pending.
    Function Open(Of T As {Form, New})() As T
        Dim Shown As New T
        Shown.Show()
        Application.DoEvents()
        Return Shown
    End Function

    ' With no window manager under Xvfb, the tests give a form the keyboard as a click would; the
    ' form takes it in its next message.
    Private Declare Function XOpenDisplay Lib "libX11" (ByVal name As IntPtr) As IntPtr
    Private Declare Function XSetInputFocus Lib "libX11" (ByVal display As IntPtr, ByVal window As IntPtr, ByVal revertTo As Integer, ByVal time As IntPtr) As Integer
    Private Declare Function XFlush Lib "libX11" (ByVal display As IntPtr) As Integer
    Private ReadOnly Display As IntPtr = XOpenDisplay(IntPtr.Zero)

    Sub GiveKeyboard(ByVal form As Form)
        XSetInputFocus(Display, form.Handle, 2, IntPtr.Zero)
        XFlush(Display)
    End Sub

    ' Runs the form in its own message loop, as Main does, taking one step a tick of a timer so
    ' that the keys a step sends are handled before the next; then closes the form.
    Sub RunSteps(ByVal form As Form, ParamArray steps() As Action)
        Dim Failure As Exception = Nothing
        Dim Taken As Integer = -1
        Using Ticker As New Timer With {.Interval = 100}
            AddHandler Ticker.Tick, Sub()
                                        Ticker.Stop()
                                        Try
                                            If Taken = -1 Then GiveKeyboard(form) Else steps(Taken)()
                                            Taken += 1
                                        Catch ex As Exception
                                            Failure = ex
                                        End Try
                                        If Failure Is Nothing AndAlso Taken < steps.Length Then Ticker.Start() Else form.Close()
                                    End Sub
            Ticker.Start()
            Application.Run(form)
        End Using
        If Failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(Failure).Throw()
    End Sub

    Function Texts(ByVal list As ListView, ByVal column As Integer) As String()
        Return list.Items.Cast(Of ListViewItem).Select(Function(Item) Item.SubItems(column).Text).ToArray
    End Function

    ' Runs the action, answering each message box that it shows with the next answer (OK once they
    ' run out); gives the message boxes' texts.
    Function Messages(ByVal action As Action, ParamArray answers() As DialogResult) As List(Of String)
        Dim Shown As New List(Of String)
        WhileDialogs(action, Sub(Dialog)
                                 Shown.Add(Field(Dialog, "msgbox_text"))
                                 Dialog.DialogResult = If(Shown.Count <= answers.Length, answers(Shown.Count - 1), DialogResult.OK)
                             End Sub)
        Return Shown
    End Function

    ' Runs the action, typing the paths into the file name box of the open file dialog that it shows.
    Sub ChooseFiles(ByVal action As Action, ParamArray paths() As String)
        WhileDialogs(action, Sub(Dialog)
                                 Dim Chooser As Object = Field(Dialog, "owner")
                                 Field(Chooser, "fileNameComboBox").Text = String.Join(" ", paths.Select(Function(p) """" & p & """"))
                                 Field(Chooser, "openSaveButton").PerformClick()
                             End Sub)
    End Sub

    ' A timer ticks in the dialogs' own message loops and hands each dialog once to answer.
    Private Sub WhileDialogs(ByVal action As Action, ByVal answer As Action(Of Form))
        Dim Answered As New HashSet(Of Form)
        Using Ticker As New Timer With {.Interval = 100}
            AddHandler Ticker.Tick, Sub()
                                        For Each Dialog In Application.OpenForms.Cast(Of Form).ToArray
                                            If Dialog.Modal AndAlso Answered.Add(Dialog) Then answer(Dialog)
                                        Next
                                    End Sub
            Ticker.Start()
            action()
        End Using
    End Sub

    ' A field of the framework's dialogs, which show no other way in.
    Private Function Field(ByVal target As Object, ByVal name As String) As Object
        Dim Owner As Type = target.GetType
        Do While Owner.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic) Is Nothing
            Owner = Owner.BaseType
        Loop
        Return Owner.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(target)
    End Function

    ' Raises a control's event as the control does, through its protected On method.
    Sub Raise(ByVal control As Control, ByVal method As String, ByVal e As EventArgs)
        control.GetType.GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, {e})
        Application.DoEvents()
    End Sub
End Module
