Namespace Settings

    ''' <summary>
    ''' A city-portal account; Password holds the form that EncriptPassword gives.
    ''' </summary>
    <Serializable()>
    Public Class AzUser
        Public Property Id As Guid
        Public Property UserName As String
        Public Property Password As String
    End Class

    <Serializable()>
    Public Class AzUsers
        Public Property Users As New List(Of AzUser)
    End Class

    ''' <summary>
    ''' One city that one account opens; its Id is what a desktop shortcut passes to the program.
    ''' </summary>
    <Serializable()>
    Public Class AzCitySetting
        Public Property Id As Guid
        Public Property CityCode As String
        Public Property UserId As Guid
    End Class

    <Serializable()>
    Public Class AzCitiesSettings
        Public Property Cities As New List(Of AzCitySetting)
    End Class

End Namespace
