' Stand-in for the website editor that loads this object: its file writer.
Namespace KernFileIO

    ''' <summary>
    ''' Writes the editor's files: a file in the editor, a StringWriter in a test.
    ''' </summary>
    Public Class KernFileIO
        Private ReadOnly m_writer As IO.TextWriter

        Public Sub New(ByVal writer As IO.TextWriter)
            m_writer = writer
        End Sub

        Public Sub WriteString(ByVal text As String)
            m_writer.WriteLine(text)
        End Sub
    End Class

End Namespace
