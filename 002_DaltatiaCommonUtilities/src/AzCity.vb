' Municipality from Cities.xml or the city web service. Equals and GetHashCode both rest on Code
' alone, so lists and dictionaries never compare Name.
Namespace Global.Daltatia.Common.Cities

    ''' <summary>
    ''' A municipality; two cities with the same Code are equal.
    ''' </summary>
    <Serializable()>
    Public Class AzCity
        Public Property Code As String
        Public Property Name As String

        Public Overrides Function ToString() As String
            Return Name
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim other As AzCity = TryCast(obj, AzCity)
            Return other IsNot Nothing AndAlso other.Code = Code
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' A Nothing Code hashes as "", which matches Equals, since VB's = treats Nothing and
            ' "" as equal.
            Return If(Code, "").GetHashCode()
        End Function
    End Class

End Namespace
