''' <summary>
''' Pairs a French display text with a Keys value. The XML serializer skips Key, so Value stores it
''' as an integer and converts it back, and ToString shows the text.
''' </summary>
<Serializable()>
Public Class AzKey
  Dim _textFr As String
  Dim _key As Keys
  <System.Xml.Serialization.XmlIgnore()>
  Public Property Key As Keys
    Get
      Return _key
    End Get
    Set(value As Keys)
      _key = value
    End Set
  End Property
  Public Property TextFr As String
    Get
      Return _textFr
    End Get
    Set(value As String)
      _textFr = value
    End Set
  End Property
  Public Property Value As Integer
    Get
      ' Value reads and writes through Key, so the two always agree.
      Value = CType(Key, Integer)
    End Get
    Set(value As Integer)
      Key = CType(value, Keys)
    End Set
  End Property
  Public Sub New()
  End Sub
  Public Sub New(textFr As String, key As Keys)
    Me._textFr = textFr
    Me._key = key
  End Sub
  Public Overrides Function ToString() As String
    Return TextFr
  End Function
End Class
