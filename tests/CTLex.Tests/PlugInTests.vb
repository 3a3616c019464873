Imports CTLex
Imports Instrument

Public Class PlugInTests
    <Fact>
    Public Sub LoadPlugInFindsTheK2000PlugInBesideTheExe()
        ' The device is module-level state that other tests set, so it is cleared before and
        ' after.
        plgDevice = Nothing
        LoadPlugIn("plg_K2000.dll")
        Assert.IsType(Of plg_K2000)(plgDevice)
        ' A freshly loaded K2000 plug-in is not registered.
        Assert.False(plgDevice.isRegistered())
        plgDevice = Nothing
    End Sub

    <Fact>
    Public Sub AMissingPlugInFileLeavesNoDeviceAndSaysSo()
        plgDevice = Nothing
        ' The Dialogs helper must exist before LoadPlugIn, so that the message box it shows is
        ' answered with OK and its text kept; otherwise the call would block.
        Using d As New Dialogs()
            LoadPlugIn("plg_None.dll")
            Assert.Null(plgDevice)
            Assert.Equal({"プラグインが存在しません"}, d.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub AFileThatIsNoAssemblyLeavesNoDeviceAndSaysSo()
        plgDevice = Nothing
        Dim junk As String = Path.Combine(Path.GetDirectoryName(GetType(modGlobals).Assembly.Location), "plg_Junk.dll")
        ' A text file under a plug-in name gives a different message than a missing file; Finally
        ' deletes it even when an assertion fails.
        File.WriteAllText(junk, "not an assembly")
        Try
            Using d As New Dialogs()
                LoadPlugIn("plg_Junk.dll")
                Assert.Null(plgDevice)
                Assert.Equal({"プラグインが見つかりませんでした。"}, d.Messages)
            End Using
        Finally
            File.Delete(junk)
        End Try
    End Sub
End Class
