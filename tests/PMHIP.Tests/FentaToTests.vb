Imports System.IO
Imports PM_HIP

' fentaTo.File's jobs on the file system, through the native stand-in (stubs/fentaToUtil.c).
Public Class FentaToTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own GUID-named temp folder, created in the constructor and deleted
    ''' recursively in Dispose.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "fentaTo-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dir, True)
    End Sub

    ''' <summary>
    ''' Sets the UTC write time after writing, so each test decides which of two files counts as
    ''' newer.
    ''' </summary>
    Private Function NewFile(name As String, text As String, writtenUtc As Date) As String
        Dim p = Path.Combine(dir, name)
        IO.File.WriteAllText(p, text)
        IO.File.SetLastWriteTimeUtc(p, writtenUtc)
        Return p
    End Function

    <Fact>
    Public Sub CopyWritesUnlessRefusedOrTheTargetIsNewer()
        Dim src = NewFile("写真.jpg", "photo", #5/1/2024#)
        Dim dst = Path.Combine(dir, "写真 コピー.jpg")
        ' The non-ASCII names must reach the target path unchanged.
        fentaTo.File.Copy(src, dst)
        Assert.Equal("photo", IO.File.ReadAllText(dst))

        IO.File.WriteAllText(dst, "mine")
        ' With False an existing target is refused with exactly IOException, since xUnit's Throws
        ' requires the exact type.
        Assert.Throws(Of IOException)(Sub() fentaTo.File.Copy(src, dst, False))
        ' Target newer than the source: CopyNewer skips the copy and the target keeps its text.
        IO.File.SetLastWriteTimeUtc(dst, #6/1/2024#)
        fentaTo.File.Copy(src, dst, fentaTo.File.CopyNewer)
        Assert.Equal("mine", IO.File.ReadAllText(dst))

        ' Target now older than the source, so CopyNewer overwrites it.
        IO.File.SetLastWriteTimeUtc(dst, #4/1/2024#)
        fentaTo.File.Copy(src, dst, fentaTo.File.CopyNewer)
        Assert.Equal("photo", IO.File.ReadAllText(dst))
    End Sub

    <Fact>
    Public Sub MoveDeleteAndExists()
        Dim src = NewFile("a.txt", "a", Date.UtcNow)
        Dim moved = Path.Combine(dir, "b.txt")
        fentaTo.File.Move(src, moved)
        Assert.False(fentaTo.File.Exists(src))
        Assert.True(fentaTo.File.Exists(moved))
        ' A folder is not reported as existing.
        Assert.False(fentaTo.File.Exists(dir))
        fentaTo.File.Delete(moved)
        Assert.False(IO.File.Exists(moved))
    End Sub

    <Fact>
    Public Sub TimesAreTheFileSystems()
        ' UTC kinds let the values read back compare equal to these instants.
        Dim written As New Date(2023, 1, 2, 3, 4, 5, DateTimeKind.Utc)
        Dim read As New Date(2023, 2, 3, 4, 5, 6, DateTimeKind.Utc)
        Dim f = NewFile("t.txt", "t", written)
        IO.File.SetLastAccessTimeUtc(f, read)
        Assert.Equal(written, fentaTo.File.GetLastWriteTimeUtc(f))
        ' The plain getter gives the same instant in local time.
        Assert.Equal(written.ToLocalTime(), fentaTo.File.GetLastWriteTime(f))
        Assert.Equal(read, fentaTo.File.GetLastAccessTimeUtc(f))
        ' Creation time is not set by the test, so it only has to fall within the last minute.
        Assert.InRange(fentaTo.File.GetCreationTimeUtc(f), Date.UtcNow.AddMinutes(-1), Date.UtcNow)
    End Sub

    <Fact>
    Public Sub MissingFileOrFolderRaisesItsException()
        Dim f = NewFile("f.txt", "f", Date.UtcNow)
        Dim missing = Path.Combine(dir, "none.txt")
        Dim noFolder = Path.Combine(dir, "none", "x.txt")
        ' A missing source file and a missing target folder give distinct exceptions; Delete in a
        ' missing folder and reading a missing file's time give plain IOException.
        Assert.Throws(Of FileNotFoundException)(Sub() fentaTo.File.Copy(missing, f))
        Assert.Throws(Of DirectoryNotFoundException)(Sub() fentaTo.File.Copy(f, noFolder))
        Assert.Throws(Of FileNotFoundException)(Sub() fentaTo.File.Move(missing, noFolder))
        Assert.Throws(Of FileNotFoundException)(Sub() fentaTo.File.Delete(missing))
        Assert.Throws(Of IOException)(Sub() fentaTo.File.Delete(noFolder))
        Assert.Throws(Of DirectoryNotFoundException)(Sub() fentaTo.File.GetLastWriteTime(noFolder))
        Assert.Throws(Of IOException)(Sub() fentaTo.File.GetLastWriteTime(missing))
    End Sub
End Class
