' Stand-in for Excel (a host program that is not on this machine). TEMPORARY skeleton: the types
' clsDataInputOutput uses; the issue "Excel stand-in" gives them their NPOI-backed work.
Namespace Microsoft.Office.Interop.Excel
    Public Class Application
        Public Visible As Boolean
        Public DisplayAlerts As Boolean
        Public ReadOnly Property Workbooks As Workbooks
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Sub Quit()
        End Sub
    End Class
    Public Class Workbooks
        Public Function Open(ByVal FileName As String) As Workbook
            Throw New NotImplementedException()
        End Function
        Public Function Add() As Workbook
            Throw New NotImplementedException()
        End Function
        Public Sub Close()
        End Sub
    End Class
    Public Class Workbook
        Public Function Worksheets(ByVal index As Object) As Worksheet
            Throw New NotImplementedException()
        End Function
        Public Sub SaveAs(ByVal Filename As String)
            Throw New NotImplementedException()
        End Sub
        Public Sub Close()
        End Sub
    End Class
    Public Class Worksheet
        Public Name As String
        Public Function Cells(ByVal row As Integer, ByVal col As Integer) As Range
            Throw New NotImplementedException()
        End Function
        Public Function Range(ByVal cell1 As String, ByVal cell2 As String) As Range
            Throw New NotImplementedException()
        End Function
        Public Sub Copy(ByVal Before As Worksheet)
            Throw New NotImplementedException()
        End Sub
        Public Sub Activate()
        End Sub
        Public Sub PrintPreview()
        End Sub
    End Class
    Public Class Range
        Public Value As Object
    End Class
End Namespace
