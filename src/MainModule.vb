Imports System.Configuration
Imports System.Data.OleDb

Module MainModule
    ''' <summary>
    ''' Built when the module loads and shared by the forms; it is not opened here.
    ''' </summary>
    Public pConRootDB As New OleDbConnection(ConfigurationManager.ConnectionStrings("RootDB").ConnectionString)
    Public CustID As String = ConfigurationManager.AppSettings("CustID")
    Public StrMainExePath As String = Application.StartupPath

    ' Runs SendNewMsg; the argument "sent" runs SentList instead.
    Sub Main(ByVal args() As String)
        ' Only the first argument is checked, and only the exact text "sent" picks SentList.
        If args.Length > 0 AndAlso args(0) = "sent" Then
            Application.Run(New SentList)
        Else
            Application.Run(New SendNewMsg)
        End If
    End Sub
End Module
