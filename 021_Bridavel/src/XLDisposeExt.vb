Option Strict On
Imports System.Runtime.CompilerServices
Imports ClosedXML.Excel

''' <summary>
''' ClosedXML のシート・範囲は現行版では IDisposable でないため、ClsCldXml の Dispose 呼出しを受ける(何もしない)。
''' ブックの後始末は XLWorkbook.Dispose が行う。
''' </summary>
Friend Module XLDisposeExt
    <Extension()>
    Friend Sub Dispose(ByVal sheet As IXLWorksheet)
    End Sub

    <Extension()>
    Friend Sub Dispose(ByVal range As IXLRange)
    End Sub
End Module
