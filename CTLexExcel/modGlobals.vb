''' <summary>
''' Keeps the add-in's shared state in one module: the active device plugin and its file name, the
''' Excel helper object, the device info and the write settings. LoadPlugIn loads a DLL from the
''' running assembly's folder and creates an instance of a public, concrete class implementing
''' plg_CTLex.IPlugin. plgInChangeOrNew builds on it: it terminates the current plugin before
''' loading another and records the name only when a plugin ends up loaded. Callers then read
''' plgDevice, where Nothing means no usable plugin.
''' </summary>
Public Module modGlobals
#Region "プラグイン関係"
    Public plgDevice As plg_CTLex.IPlugin = Nothing
    Public defaultDeviceName As String


    ' プラグインを読み込む
    Public Sub LoadPlugIn(pName As String)
        ' DLLのパスを取得する
        Dim path As String = System.IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location)
        ' pName is resolved against the assembly's own folder, not the working directory.
        path = path & "\" & pName

        ' When the file is missing, only a message is shown, and plgDevice keeps whatever it held
        ' before.
        If System.IO.File.Exists(path) = False Then
            MsgBox(My.Resources.NoPlugIn)
            Return
        End If

        Try
            ' A file that is no .NET assembly throws here and is reported as incompatible below.
            Dim asm As System.Reflection.Assembly = _
                    System.Reflection.Assembly.LoadFrom(path)
            Dim pluginTypeName As String = GetType(plg_CTLex.IPlugin).FullName

            For Each t As Type In asm.GetTypes()
                ' The interface is matched by its full name, and each matching type is
                ' instantiated in turn, so the last one found is the one kept.
                If t.IsClass AndAlso t.IsPublic AndAlso Not t.IsAbstract AndAlso Not t.GetInterface(pluginTypeName) Is Nothing Then
                    ' インスタンスを作成
                    plgDevice = DirectCast(asm.CreateInstance(t.FullName), plg_CTLex.IPlugin)
                End If
            Next

            If plgDevice Is Nothing Then
                ' インターフェイスを実装したクラスが見つからない
                MsgBox(My.Resources.NotCompatiblePlugin)
                Return
            End If
        Catch ex As Exception
            ' Clearing the field lets callers detect the failure by testing plgDevice for Nothing.
            plgDevice = Nothing
            MsgBox(My.Resources.NotCompatiblePlugin)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when a plugin for pname is loaded afterwards; an empty name returns False and
    ''' changes nothing.
    ''' </summary>
    Public Function plgInChangeOrNew(pname As String) As Boolean

        If pname = "" Then Return False

        If Not plgDevice Is Nothing Then
            If pname <> defaultDeviceName Then
                ' The old plugin gets Term before it is released and replaced.
                plgDevice.Term()
                plgDevice = Nothing
                LoadPlugIn(pname)
                ' A plugin that could not be loaded is not reported as loaded, nor its name kept.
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

        ' Reached only when the requested name equals the current one; for example, with "A.dll"
        ' loaded, requesting "A.dll" returns True without reloading.
        If Not plgDevice Is Nothing Then
            defaultDeviceName = pname
            Return True
        End If

        Return False
    End Function
#End Region

#Region "クラスエクセル操作と、ユーザー定義型"

    Public objApp As clsUseExcel
    Public Sub OpenObjApp()

        objApp = New clsUseExcel()

    End Sub

    Public Function GetFileFilterName() As String

        ' The description and the semicolon-separated patterns are joined by a pipe, the format
        ' .NET file dialog filters use.
        Return "xls, xlsx|*.xls;*.xlsx"

    End Function

    Public Function GetNonamePath() As String

        Return "\NONAME"

    End Function

    Public CTLexInfo As sCTLex

    Public Structure sCTLex
        Public deviceName As String
    End Structure
#End Region


#Region "入力設定項目"

    Public WriteSettings As sWriteSettings
    Public Enum enmTimeOpt
        none = 0
        head = 1
        tail = 2
    End Enum

    Public Structure sWriteSettings
        Public firstCell As String
        Public wait As Integer
        Public rows As Integer
        Public cols As Integer
        Public sheetName As String
        Public count As Integer
        Public endless As Boolean
        Public clrOpen As Boolean
        Public timstp As enmTimeOpt
        Public hideOpt As Boolean
        Public outRef As Boolean
        Public refCell As String
        Public deviceName As String
        Public errValue As Double
        Public chgDevice As Boolean
    End Structure

#End Region

End Module
