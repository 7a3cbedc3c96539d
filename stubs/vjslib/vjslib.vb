' Stand-in for the parts of the Visual J# class library (vjslib) that ZipExtensionSelectProgressBar
' calls: java.io file streams, java.util.Date and java.util.zip.ZipInputStream/ZipEntry. It is not
' the J# library; the zip work is handed to the framework's System.IO.Compression.
Imports System.Globalization
Imports System.IO
Imports System.IO.Compression

Namespace java.io
    Public Class FileInputStream
        Friend ReadOnly Stream As FileStream

        Public Sub New(ByVal name As String)
            Stream = New FileStream(name, FileMode.Open, FileAccess.Read)
        End Sub

        Public Sub close()
            Stream.Dispose()
        End Sub
    End Class

    Public Class FileOutputStream
        Private ReadOnly Stream As FileStream

        Public Sub New(ByVal name As String)
            Stream = New FileStream(name, FileMode.Create, FileAccess.Write)
        End Sub

        Public Sub write(ByVal b As SByte(), ByVal off As Integer, ByVal len As Integer)
            Dim bytes(len - 1) As Byte
            Buffer.BlockCopy(b, off, bytes, 0, len)
            Stream.Write(bytes, 0, len)
        End Sub

        Public Sub close()
            Stream.Dispose()
        End Sub
    End Class
End Namespace

Namespace java.util
    Public Class [Date]
        Private ReadOnly Time As DateTime

        ''' <summary>ms: milliseconds since 1970-01-01 UTC.</summary>
        Public Sub New(ByVal ms As Long)
            Time = DateTimeOffset.FromUnixTimeMilliseconds(ms).LocalDateTime
        End Sub

        ''' <summary>Java's form, EEE MMM dd HH:mm:ss zzz yyyy, in local time.</summary>
        Public Overrides Function ToString() As String
            Dim zone As TimeZoneInfo = TimeZoneInfo.Local
            Dim zoneName As String = If(zone.IsDaylightSavingTime(Time), zone.DaylightName, zone.StandardName)
            Return Time.ToString("ddd MMM dd HH:mm:ss ", CultureInfo.InvariantCulture) & zoneName & Time.ToString(" yyyy", CultureInfo.InvariantCulture)
        End Function
    End Class
End Namespace

Namespace java.util.zip
    Public Class ZipEntry
        Friend ReadOnly Entry As ZipArchiveEntry

        Friend Sub New(ByVal entry As ZipArchiveEntry)
            Me.Entry = entry
        End Sub

        Public Function getName() As String
            Return Entry.FullName
        End Function

        Public Function isDirectory() As Boolean
            Return Entry.FullName.EndsWith("/")
        End Function

        ''' <summary>Milliseconds since 1970-01-01 UTC.</summary>
        Public Function getTime() As Long
            Return Entry.LastWriteTime.ToUnixTimeMilliseconds()
        End Function
    End Class

    Public Class ZipInputStream
        Private ReadOnly Archive As ZipArchive
        Private NextIndex As Integer
        Private Current As Stream

        ''' <summary>A damaged zip raises InvalidDataException here.</summary>
        Public Sub New(ByVal input As java.io.FileInputStream)
            Archive = New ZipArchive(input.Stream, ZipArchiveMode.Read, True)
        End Sub

        ''' <summary>The next entry, or Nothing after the last.</summary>
        Public Function getNextEntry() As ZipEntry
            CloseCurrent()
            If NextIndex >= Archive.Entries.Count Then Return Nothing
            Dim entry As New ZipEntry(Archive.Entries(NextIndex))
            NextIndex += 1
            If Not entry.isDirectory() Then Current = entry.Entry.Open()
            Return entry
        End Function

        ''' <summary>The count of the current entry's bytes read, -1 at its end.</summary>
        Public Function read(ByVal b As SByte(), ByVal off As Integer, ByVal len As Integer) As Integer
            If Current Is Nothing Then Return -1
            Dim bytes(len - 1) As Byte
            Dim count As Integer = Current.Read(bytes, 0, len)
            If count = 0 Then Return -1
            Buffer.BlockCopy(bytes, 0, b, off, count)
            Return count
        End Function

        Public Sub close()
            CloseCurrent()
            Archive.Dispose()
        End Sub

        Private Sub CloseCurrent()
            If Current IsNot Nothing Then Current.Dispose()
            Current = Nothing
        End Sub
    End Class
End Namespace
