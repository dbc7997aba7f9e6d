Imports System.Web

Partial Public Class winput
    Public thisTableNumber As Integer
    Public thisTableIndex As Integer
    Public strtbvset As String
    Public strtbparm As String
    Public sasmacLsbName As String
    Public ylstidx As Integer
    Dim skipChkEntry = 0
    Dim requiredfld = ""
    ''' <summary>
    ''' Mid is one-based, so this skips the first character of a0.RdefaultVersion and keeps up to
    ''' three more; "x123y" yields "123".
    ''' </summary>
    Public thisTableRversion = Mid(a0.RdefaultVersion, 2, 3) 'rversion
    Dim geesubjtxt = "研究对象编号"
    Dim chkpar17cond = ""
    Dim chkcoxIsCox = 1
    Dim chkpar1cond = ""
    Dim chkcoxcond = ""
    Dim chksvycond = ""
    Dim setwtdcond = ""

    ''' <summary>
    ''' VB array bounds are inclusive, so this holds 52 slots, indexed 0 through 51.
    ''' </summary>
    Dim objs(51) As Object
    Public cox As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
