' Stand-in for COM monikers under Mono (no COM here): WMI Win32_Processor and Excel workbooks; everything else goes to the run-time's GetObject.
Imports System.IO

Public Module ComMonikers

    '先用 VB 运行库的 GetObject, 失败时回答 winmgmts: 和 Excel 工作簿
    Public Function GetObject(Optional ByVal PathName As String = Nothing, Optional ByVal [Class] As String = Nothing) As Object
        Try
            Return Interaction.GetObject(PathName, [Class])
        Catch ex As Exception
            If PathName IsNot Nothing AndAlso PathName.StartsWith("winmgmts:", StringComparison.OrdinalIgnoreCase) Then Return New WmiService()
            If PathName IsNot Nothing AndAlso File.Exists(PathName) Then Return New ExcelWorkbook(PathName)
            Throw
        End Try
    End Function

    Public Class WmiService
        Public Function ExecQuery(ByVal query As String) As Object
            ' Any query that does not name Win32_Processor gives an empty result, unlike WMI,
            ' which runs the query.
            If InStr(query, "Win32_Processor", CompareMethod.Text) <= 0 Then Return New Object() {}
            Return New Object() {New Win32Processor()}
        End Function
    End Class

    '处理器编号: 由本机 /proc/cpuinfo 的 CPU 签名和特性标志得出, 16 位十六进制
    Public Class Win32Processor
        Public ReadOnly Property ProcessorId As String
            Get
                Dim info As New Dictionary(Of String, String)
                For Each line As String In File.ReadAllLines("/proc/cpuinfo")
                    Dim p As Integer = line.IndexOf(":"c)
                    If p > 0 AndAlso Not info.ContainsKey(line.Substring(0, p).Trim) Then info(line.Substring(0, p).Trim) = line.Substring(p + 1).Trim
                Next
                Dim fam As Integer = Val(info("cpu family")), mdl As Integer = Val(info("model")), stp As Integer = Val(info("stepping"))
                Dim sig As Integer = stp Or ((mdl And 15) << 4) Or (Math.Min(fam, 15) << 8) Or ((mdl >> 4) << 16) Or (Math.Max(fam - 15, 0) << 20)
                Dim flags As Long = 0
                ' These eight digits hash the flags text, not the CPUID feature bits that WMI
                ' reports.
                For Each c As Char In info("flags")
                    flags = (flags * 31 + AscW(c)) Mod 2147483647L
                Next
                Return flags.ToString("X8") & sig.ToString("X8")
            End Get
        End Property
    End Class
End Module
