''' <summary>
''' Writes text into a caller-supplied StringBuilder like StringWriter, but reports the encoding
''' given to the constructor instead of the base default.
''' </summary>
Friend Class StringWriterWithEncoding
    Inherits System.IO.StringWriter

    Private m_encoding As System.Text.Encoding

    Public Sub New(ByVal sb As System.Text.StringBuilder, ByVal encoding As System.Text.Encoding)
        MyBase.New(sb)
        m_encoding = encoding
    End Sub

    ''' <summary>
    ''' Only the reported encoding changes; the characters stored in the StringBuilder are
    ''' unaffected.
    ''' </summary>
    Public Overrides ReadOnly Property Encoding() As System.Text.Encoding
        Get
            Return m_encoding
        End Get
    End Property
End Class
