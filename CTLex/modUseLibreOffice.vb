' Holds one shared clsUseLibreOffice instance, which stays Nothing until InitializeLibreOffice
' runs, plus the .ods dialog filter and a default file path.
Imports System.IO

Module modUseLibreOffice
    Public UseLibreOffice As clsUseLibreOffice
    Public Sub InitializeLibreOffice()
        UseLibreOffice = New clsUseLibreOffice()
    End Sub
    Public Function FilterLibreOffice() As String
        Return "ods|*.ods"
    End Function
    Public Function NewFileName() As String
        ' Follows the current working directory, so C:\Work gives C:\Work\NONAME.ods.
        Return Directory.GetCurrentDirectory & "\NONAME.ods"
    End Function
End Module
