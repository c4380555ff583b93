' Stand-in for the host program's library KernFileIO (a page or export file, read or written one
' line at a time), which cannot be had. See the README.
Namespace KernFileIO

    Public Class KernFileIO
        Private ReadOnly m_reader As TextReader
        Private ReadOnly m_writer As TextWriter

        Public Sub New(ByVal reader As TextReader)
            m_reader = reader
        End Sub

        Public Sub New(ByVal writer As TextWriter)
            m_writer = writer
        End Sub

        Public Sub WriteString(ByVal s As String)
            m_writer.WriteLine(s)
        End Sub

        ''' <summary>Reads the next line; past the end of the data it throws.</summary>
        Public Function LoadStringW(ByRef s As String) As Boolean
            Dim line As String = m_reader.ReadLine()
            If line Is Nothing Then Throw New EndOfStreamException("The page ends in the middle of an object.")
            s = line
            Return True
        End Function
    End Class
End Namespace
