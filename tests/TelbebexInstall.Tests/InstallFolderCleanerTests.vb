Imports System.Reflection

Public Class InstallFolderCleanerTests
    <Fact>
    Public Sub OnlyFoldersHoldingTheProductAreEmptiedAndEachOnce()
        Dim scratch As String = Machine.Reset()
        Dim product As String = Path.Combine(scratch, "Product")
        Dim other As String = Path.Combine(scratch, "Other")
        Directory.CreateDirectory(Path.Combine(product, "Templates"))
        Directory.CreateDirectory(other)
        File.WriteAllText(Path.Combine(product, "Telbebex TRZ.exe"), "")
        File.WriteAllText(Path.Combine(product, "Templates", "a.xls"), "")
        File.WriteAllText(Path.Combine(other, "keep.txt"), "")

        Dim cleaner As New InstallFolderCleaner
        cleaner.Capture(product, other, product & "\", "  ", Nothing)
        Dim captured = CType(GetType(InstallFolderCleaner).GetField("_folders", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(cleaner), List(Of String))
        Assert.Equal({product}, captured)
        cleaner.Clean()

        Assert.False(Directory.Exists(product))
        Assert.True(File.Exists(Path.Combine(other, "keep.txt")))
    End Sub
End Class
