Imports System.IO
Imports Xunit

Public Class TextShifterTests
    ''' <summary>
    ''' A fresh TextShifter is made for each call, and inString and nNum are set before GetStringJm
    ''' runs, so no state carries from one call to the next.
    ''' </summary>
    Private Function Shift(ByVal nNum As Integer, ByVal inString As String) As String
        Dim shifter As New [myclass].TextShifter
        shifter.inString = inString
        shifter.nNum = nNum
        Return shifter.GetStringJm()
    End Function

    <Fact>
    Public Sub StoresChineseTextAndGivesItBack()
        ' Mode 1 stores the text in a changed form and mode 2 gives the original back, Chinese
        ' characters included.
        Dim stored As String = Shift(1, "一心一意")
        Assert.NotEqual("一心一意", stored)
        Assert.Equal("一心一意", Shift(2, stored))
    End Sub

    <Fact>
    Public Sub MovesCodesByTwentyAndKeepsTheLetterO()
        ' Worked codes: a (97) less 20 is M (77) and m (109) less 20 is Y (89), while o stays as
        ' it is; mode 2 adds the 20 back, and mode 3 gives Nothing.
        Assert.Equal("M" & "o" & "Y", Shift(1, "a" & "o" & "m"))
        Assert.Equal("a" & "o" & "m", Shift(2, "M" & "o" & "Y"))
        Assert.Null(Shift(3, "abc"))
    End Sub
End Class

Public Class FileDecoderTests
    ''' <summary>
    ''' Each test instance gets its own folder, ending in the separator, because file names are
    ''' appended to it directly.
    ''' </summary>
    Private ReadOnly strDir As String = Path.Combine(Path.GetTempPath(), "decoder" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar

    Public Sub New()
        Directory.CreateDirectory(strDir)
    End Sub

    Private Sub Run(ByVal inString As String)
        Dim decoder As New [myclass].FileDecoder
        ' inString is the mode digit, a kind letter and then the source path, and the result is
        ' written into cFileMbwz.
        decoder.inString = inString
        decoder.cFileMbwz = strDir
        decoder.GetFileJm()
    End Sub

    <Fact>
    Public Sub EncryptsADatabaseAndDecryptsItByteForByte()
        Dim original As Byte() = {0, 1, 100, 195, 196, 255}
        Directory.CreateDirectory(strDir & "src")
        File.WriteAllBytes(strDir & "src/hyck0.db", original)
        Run("2S" & strDir & "src/hyck0.db")
        ' Mode 2 of kind S adds 60 to each byte modulo 256 and names the copy .mdb: 195+60 = 255,
        ' 196+60 = 256 wraps to 0, and 255+60 = 315 gives 59.
        Assert.Equal(New Byte() {60, 61, 160, 255, 0, 59}, File.ReadAllBytes(strDir & "hyck0.mdb"))
        File.Move(strDir & "hyck0.mdb", strDir & "src/hyck0.mdb")
        ' Mode 1 takes the 60 off again and names the copy .db, so the round trip gives back every
        ' byte.
        Run("1S" & strDir & "src/hyck0.mdb")
        Assert.Equal(original, File.ReadAllBytes(strDir & "hyck0.db"))
    End Sub

    <Fact>
    Public Sub UsesTheKindLettersShiftAndName()
        Directory.CreateDirectory(strDir & "src")
        File.WriteAllBytes(strDir & "src/abcdefghij", New Byte() {10})
        Run("2P" & strDir & "src/abcdefghij")
        Run("1M" & strDir & "src/abcdefghij")
        ' One output keeps the full name and is 80 above the source byte 10; the other drops the
        ' name's first character and holds 176; so the kind letter sets both the shift and the
        ' name.
        Assert.Equal(New Byte() {90}, File.ReadAllBytes(strDir & "abcdefghij"))
        Assert.Equal(New Byte() {176}, File.ReadAllBytes(strDir & "bcdefghij"))
    End Sub

    <Fact>
    Public Sub WritesNothingForAMissingSourceAnExistingTargetOrAnotherKind()
        Run("2S" & strDir & "none.db")
        File.WriteAllBytes(strDir & "a.txt", New Byte() {1})
        Run("2X" & strDir & "a.txt")
        ' Neither the missing source nor the unknown kind X wrote anything, so a.txt is still the
        ' only file.
        Assert.Single(Directory.GetFiles(strDir))
        File.WriteAllBytes(strDir & "hyck0.mdb", New Byte() {7})
        Directory.CreateDirectory(strDir & "src")
        File.WriteAllBytes(strDir & "src/hyck0.db", New Byte() {1})
        Run("2S" & strDir & "src/hyck0.db")
        ' A target that already exists is left as it was, not overwritten.
        Assert.Equal(New Byte() {7}, File.ReadAllBytes(strDir & "hyck0.mdb"))
    End Sub
End Class

Public Class LicenceTests
    <Fact>
    Public Sub RefusesWithoutDisk32()
        Dim strOld As String = Directory.GetCurrentDirectory()
        Dim strDir As String = Path.Combine(Path.GetTempPath(), "lic" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strDir)
        Try
            ' Disk32.dll is written by relative name into an empty folder, and the old current
            ' folder is put back afterwards for the other tests.
            Directory.SetCurrentDirectory(strDir)
            Assert.False(New [myclass].LicenseChecker().GetYycx())
            File.WriteAllLines("Disk32.dll", {"B1234567890", "0000000"})
            Dim generator As New [myclass].CodeGenerator With {.inString = "B1234567890"}
            ' The stored code differs from the one computed, so the second refusal shows that the
            ' code is checked and not only that the file is present.
            Assert.NotEqual("0000000", generator.ComputeCode())
            Assert.False(New [myclass].LicenseChecker().GetYycx())
        Finally
            Directory.SetCurrentDirectory(strOld)
        End Try
    End Sub

    <Fact>
    Public Sub IgnoresTheFirstCharacterAndPadsWithFives()
        Dim first As New [myclass].CodeGenerator With {.inString = "A12"}
        Dim second As New [myclass].CodeGenerator With {.inString = "Z12555555555"}
        ' The first character is skipped and the digits are padded with 5s: A12 and Z12555555555
        ' give the same code, while Z13 does not.
        Assert.Equal(first.ComputeCode(), second.ComputeCode())
        Dim third As New [myclass].CodeGenerator With {.inString = "Z13"}
        Assert.NotEqual(first.ComputeCode(), third.ComputeCode())
    End Sub
End Class

Public Class DiskIdentifierTests
    <Fact>
    Public Sub FallsBackToTheClockWithoutWmi()
        Dim strId As String = New [myclass].DiskIdentifier().GetDiskId()
        ' Without WMI the id comes from the clock, as B followed by ten digits.
        Assert.Matches("^B[0-9]{10}$", strId)
    End Sub
End Class
