' Stand-in for Windows' Scripting.FileSystemObject (scrrun.dll). There is no COM under Mono, so
' CreateObject("Scripting.FileSystemObject") finds this class by its ProgId. It holds only the
' members the program calls, and does the real file work with System.IO.

<ProgId("Scripting.FileSystemObject")>
Public Class FileSystemObject

    Public Function FileExists(ByVal FileSpec As String) As Boolean
        Return File.Exists(FileSpec)
    End Function

    Public Sub DeleteFile(ByVal FileSpec As String)
        File.Delete(FileSpec)
    End Sub

    ''' <summary>
    ''' Creates an empty text file; with Overwrite False an existing file is an error.
    ''' </summary>
    Public Function CreateTextFile(ByVal FileName As String, ByVal Overwrite As Boolean) As TextStream
        Return New TextStream(New StreamWriter(New FileStream(FileName, If(Overwrite, FileMode.Create, FileMode.CreateNew))))
    End Function

    ''' <summary>
    ''' Opens a text file for reading, in the system's ANSI code page as Visual Basic's PrintLine
    ''' writes it.
    ''' </summary>
    Public Function OpenTextFile(ByVal FileName As String) As TextStream
        Return New TextStream(New StreamReader(FileName, System.Text.Encoding.Default))
    End Function
End Class

Public Class TextStream
    Private ReadOnly Reader As TextReader
    Private ReadOnly Writer As TextWriter

    Friend Sub New(ByVal Reader As TextReader)
        Me.Reader = Reader
    End Sub

    Friend Sub New(ByVal Writer As TextWriter)
        Me.Writer = Writer
    End Sub

    Public ReadOnly Property AtEndOfStream As Boolean
        Get
            Return Reader.Peek() = -1
        End Get
    End Property

    Public Function ReadLine() As String
        Return Reader.ReadLine()
    End Function

    Public Sub Close()
        If Reader IsNot Nothing Then Reader.Close()
        If Writer IsNot Nothing Then Writer.Close()
    End Sub
End Class
