Namespace Global.Daltatia.Common.Cities

    ''' <summary>
    ''' The city web service refused the account.
    ''' </summary>
    Public Class UserException
        Inherits Exception

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub

    End Class

End Namespace
