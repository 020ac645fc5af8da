' Stand-in for ComponentOne's C1.C1Zip, which can't be had here: opening a zip file, listing its
' entries and extracting one, handed to System.IO.Compression.
Imports System.IO
Imports System.IO.Compression

Public Class C1ZipFile
    Public ReadOnly Property Entries As C1ZipEntryCollection

    Public Sub Open(ByVal fileName As String)
        _Entries = New C1ZipEntryCollection(fileName)
    End Sub

    ''' <summary>Nothing stays open here: each call above opens and closes the archive itself.</summary>
    Public Sub Close()
    End Sub
End Class

Public Class C1ZipEntry
    Public ReadOnly Property FileName As String
    Public ReadOnly Property SizeCompressed As Long

    Friend Sub New(ByVal entry As ZipArchiveEntry)
        FileName = entry.FullName
        SizeCompressed = entry.CompressedLength
    End Sub
End Class

Public Class C1ZipEntryCollection
    Implements IEnumerable(Of C1ZipEntry)

    Private ReadOnly _fileName As String
    Private ReadOnly _entries As New List(Of C1ZipEntry)

    Friend Sub New(ByVal fileName As String)
        _fileName = fileName
        Using archive As ZipArchive = ZipFile.OpenRead(fileName)
            For Each entry As ZipArchiveEntry In archive.Entries
                _entries.Add(New C1ZipEntry(entry))
            Next
        End Using
    End Sub

    ''' <summary>Writes the entry named entryName to destFileName, replacing that file.</summary>
    Public Sub Extract(ByVal entryName As String, ByVal destFileName As String)
        Using archive As ZipArchive = ZipFile.OpenRead(_fileName)
            archive.GetEntry(entryName).ExtractToFile(destFileName, True)
        End Using
    End Sub

    Public Function GetEnumerator() As IEnumerator(Of C1ZipEntry) Implements IEnumerable(Of C1ZipEntry).GetEnumerator
        Return _entries.GetEnumerator()
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
        Return GetEnumerator()
    End Function
End Class
