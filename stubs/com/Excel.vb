' Stand-in for Excel's automation objects under Mono: opens a workbook with ExcelDataReader and saves its sheets as tab-delimited text.
Imports System.IO
Imports System.Runtime.InteropServices

<ProgId("Excel.Application")>
Public Class ExcelApplication
    Public Property DisplayAlerts As Boolean = True
    ''' <summary>
    ''' Empty, unlike Excel's Quit, which ends the application.
    ''' </summary>
    Public Sub Quit()
    End Sub
End Class

Public Class ExcelWorkbook
    Private ReadOnly sheets As New List(Of List(Of String))

    Public Sub New(ByVal fname As String)
        Using fs As FileStream = File.Open(fname, FileMode.Open, FileAccess.Read)
            Using rd = ExcelDataReader.ExcelReaderFactory.CreateReader(fs)
                Do
                    Dim lines As New List(Of String)
                    While rd.Read()
                        Dim cells(rd.FieldCount - 1) As String
                        For i As Integer = 0 To rd.FieldCount - 1
                            cells(i) = Convert.ToString(rd.GetValue(i))
                        Next
                        lines.Add(String.Join(vbTab, cells))
                    End While
                    sheets.Add(lines)
                Loop While rd.NextResult()
            End Using
        End Using
    End Sub

    Public ReadOnly Property Worksheets(ByVal index As Integer) As ExcelWorksheet
        Get
            Return New ExcelWorksheet(sheets(index - 1))
        End Get
    End Property

    Public Sub Close()
    End Sub
End Class

Public Class ExcelWorksheet
    Private ReadOnly lines As List(Of String)

    Public Sub New(ByVal sheetLines As List(Of String))
        lines = sheetLines
    End Sub

    '-4158: 制表符分隔的文本
    Public Sub SaveAs(ByVal fname As String, Optional ByVal format As Integer = -4158)
        ' The format argument is ignored: Excel saves in the format given, while this always
        ' writes tab-separated text.
        File.WriteAllLines(fname, lines)
    End Sub
End Class
