' Stand-in for Visual Basic's GetObject(PathName), which under Mono binds a COM moniker and fails:
' it returns the open Excel stand-in workbook of that file. It lies in the global namespace, so
' Form1's unqualified call finds it before Microsoft.VisualBasic's.
Imports Microsoft.Office.Interop.Excel

Namespace Global
    Public Module OpenWorkbooks
        Public Function GetObject(PathName As String) As Object
            Dim full = Workbook.FullPath(PathName)
            Return Workbook.Opened.Find(Function(book) book.FullName = full)
        End Function
    End Module
End Namespace
