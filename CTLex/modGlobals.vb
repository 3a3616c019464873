' Holds the state that the whole program shares: the LibreOffice wrapper, the loaded device
' plug-in, its name and the write settings. LoadPlugIn finds a DLL beside the running assembly,
' loads it and creates an instance of a public concrete class that implements plg_CTLex.IPlugin.
' plgInChangeOrNew keeps, swaps or first loads that plug-in and stores its name in
' defaultDeviceName so that a later call with the same name keeps the running instance.
Imports System.Reflection
Imports plg_CTLex

Public Module modGlobals
    Public objApp As clsUseLibreOffice

    Public plgDevice As IPlugin = Nothing

    Public CTLexInfo As sCTLex
    Public defaultDeviceName As String
    Public WriteSettings As sWriteSettings
    '**********************************************************************
    '**********************************************************************
    Enum enmTimeOpt
        none = 0
        head = 1
        tail = 2
    End Enum

    Public Structure sCTLex
        Dim deviceName As String
    End Structure

    Public Structure sWriteSettings
        Dim firstCell As String
        Dim wait As Integer
        Dim rows As Integer
        Dim cols As Integer

        Dim sheetName As String
        Dim count As Integer
        Dim endless As Boolean
        Dim clrOpen As Boolean
        Dim timstp As enmTimeOpt

        Dim hideOpt As Boolean
        Dim outRef As Boolean
        Dim refCell As String

        Dim deviceName As String
        Dim errValue As Double
        Dim chgDevice As Boolean
    End Structure
    '//////////////////////////////////////////////////////
    '///
    Public Sub OpenObjApp()
        ' Only the wrapper object is created here; LibreOffice itself starts when Open is called
        ' on it.
        objApp = New clsUseLibreOffice()
    End Sub

    Public Function GetFileFilterName() As String
        ' Returned in the "description|pattern" form that file dialog Filter properties take.
        Return "ods|*.ods"
    End Function

    Public Function GetNonamePath() As String
        ' This uses the process's current working directory, which need not be the folder of the
        ' executable.
        Return IO.Directory.GetCurrentDirectory() + "\NONAME.ods"
    End Function

    '/**************************************************************************************
    Public Sub LoadPlugIn(ByVal pName As String)
        Dim sTargetFileName As String
        Dim asmTarget As Assembly

        sTargetFileName = IO.Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)
        ' Plug-ins are looked up only in the folder of the running assembly, by plain file name.
        sTargetFileName = sTargetFileName + "\" + pName

        If IO.File.Exists(sTargetFileName) = False Then
            ' A missing file leaves plgDevice as it was.
            MsgBox(My.Resources.NoPlugIn)
            Exit Sub
        End If

        Dim t As Type, i As Integer
        Dim plgIF As String = GetType(plg_CTLex.IPlugin).FullName
        Try
            ' A file that is no .NET assembly throws here and is reported as incompatible below.
            asmTarget = Assembly.LoadFrom(sTargetFileName)

            Dim types() As Type = asmTarget.GetTypes()
            For i = 0 To types.Length - 1
                t = types(i)
                If t.IsClass AndAlso t.IsPublic AndAlso _
                    Not t.IsAbstract AndAlso t.GetInterface(plgIF) Is Nothing = False Then

                    ' The loop does not stop at a match, so when several types qualify, the
                    ' instance created last is kept.
                    plgDevice = DirectCast(asmTarget.CreateInstance(t.FullName), IPlugin)
                End If
            Next
            If plgDevice Is Nothing = True Then
                MsgBox(My.Resources.NotCompatiblePlugin)
                Exit Sub
            End If

        Catch ex As Exception
            plgDevice = Nothing
            MsgBox(My.Resources.NotCompatiblePlugin)
        End Try
    End Sub
    '/**************************************************************************************
    Public Function plgInChangeOrNew(ByVal pname As String) As Boolean
        If pname = "" Then
            Return False
        End If
        If Not plgDevice Is Nothing Then
            If pname <> defaultDeviceName Then
                ' The old plug-in gets Term before it is dropped, so it can end its work before
                ' the new one loads.
                plgDevice.Term()
                plgDevice = Nothing
                LoadPlugIn(pname)
                ' A plug-in that could not be loaded is not reported as loaded, nor its name kept.
                If plgDevice Is Nothing Then Return False
                defaultDeviceName = pname
                Return True
            End If
        Else
            LoadPlugIn(pname)
            If plgDevice Is Nothing Then Return False
            defaultDeviceName = pname
            Return True
        End If
        ' Reached only when the same name is asked for again, so the running plug-in is kept and
        ' True is returned.
        If Not plgDevice Is Nothing Then
            defaultDeviceName = pname
            Return True
        End If
        Return False
    End Function
End Module
'************************************************************************
'************************************************************************
