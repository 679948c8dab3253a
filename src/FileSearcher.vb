Imports System.IO

''' <summary>
''' Collects FileInfo objects matching FileFilter. Every Search clears Matches first.
''' </summary>
Public Class FileSearcher

    Private _Matches As New ArrayList()
    Public ReadOnly Property Matches() As ArrayList 
        Get
            Return _Matches
        End Get
    End Property 

    Private _FileFilter As String
    Public Property FileFilter() As String
        Get
            Return _FileFilter
        End Get

        Set(ByVal Value As String)
            _FileFilter = Value
        End Set
    End Property 

    Public Sub New(ByVal fileFilter As String)
        ' Set the Filter
        Me.FileFilter = fileFilter
    End Sub 

    Private _Recursive As Boolean
    Public Sub Search (ByVal startingPath As String, ByVal recursive As Boolean)
        ' Clear the File Names
        Matches.Clear()

        ' Remember if a Recursive Search is being performed
        _Recursive = recursive

        ' Search the first Directory
        SearchDirectory(New DirectoryInfo(startingPath))
    End Sub 

    Private Sub SearchDirectory(ByVal dir As DirectoryInfo)
        Dim f As FileInfo
        ' For the starting directory, errors here are not caught and reach the caller.
        For Each f In dir.GetFiles(FileFilter)
            _Matches.Add(f)
        Next f

        If _Recursive Then 
            Dim d As DirectoryInfo
            For Each d In dir.GetDirectories()
                ' Search Sub-Directories
                ' Use Try/Catch here as you may get System.UnauthorizedAccessException
                Try
                    ' Deeper calls catch their own denials, so a denied GetFiles skips all of d,
                    ' and a denied GetDirectories keeps d's files but skips its subfolders.
                    SearchDirectory(d)
                Catch ex As UnauthorizedAccessException
                End Try
            Next d
        End If
    End Sub 
End Class
