Imports System.Management

Public Class DiskIdentifier

    ''' <summary>
    ''' Returns "A" plus the signature of the last drive the WMI query enumerates, or "A0" if there
    ''' are none.
    ''' </summary>
    Public Function GetDiskId() As String

        Dim moSearcher As ManagementObjectSearcher
        Dim moc As ManagementObjectCollection
        Dim mo As ManagementObject
        Dim iDiskSerNu As UInteger
        Dim dt As Date

        Try
            moSearcher = New ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive")
            moc = moSearcher.Get()
            For Each mo In moc
                ' Each pass overwrites the value, so only the final drive counts.
                iDiskSerNu = (mo("signature")) ' 取硬盘签名
            Next
            GetDiskId = "A" & iDiskSerNu.ToString
        Catch ex As Exception
            dt = Date.Now
            ' Str puts a leading space before the number, and Right keeps its last ten digits.
            GetDiskId = "B" & Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Str(dt.Ticks), 10)
        End Try

        If Len(GetDiskId) <= 1 Then
            dt = Date.Now
            GetDiskId = "B" & Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Str(dt.Ticks), 10)
        End If

    End Function

End Class
