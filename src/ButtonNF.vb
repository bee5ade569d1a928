Namespace TheConnector.ButtonNF
    ''' <summary>The buttons of SendNewMsg.</summary>
    Public Class MyButton
        Inherits Button
    End Class
End Namespace
