''' <summary>
''' Holds one shared clsUseExcel instance, which stays Nothing until InitUseExcel runs, plus a
''' file-dialog filter matching .xls and .xlsx files and a fixed "\NONAME" path string.
''' </summary>
Module modUseExcel

    Public UseExcel As clsUseExcel

    Sub InitUseExcel()
        UseExcel = New clsUseExcel
    End Sub

    Function GetExcelFileFilter() As String
        Return "xls, xlsx|*.xls;*.xlsx"
    End Function

    Function GetNoNamePath() As String
        Return "\NONAME"
    End Function

End Module
