Public Class ConStr

    Public Cn As String

    Public Sub New(ByVal Cn As String)
        Me.Cn = Cn
    End Sub

    ' The drop-down shows the connection string itself.
    Public Overrides Function ToString() As String
        Return Cn
    End Function

End Class
