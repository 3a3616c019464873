Imports CTLex
Imports Instrument

Public Class PlugInTests
    <Fact>
    Public Sub LoadPlugInFindsTheK2000PlugInBesideTheExe()
        plgDevice = Nothing
        LoadPlugIn("plg_K2000.dll")
        Assert.IsType(Of plg_K2000)(plgDevice)
        Assert.False(plgDevice.isRegistered())
        plgDevice = Nothing
    End Sub

    <Fact>
    Public Sub AMissingPlugInFileLeavesNoDeviceAndSaysSo()
        plgDevice = Nothing
        Using d As New Dialogs()
            LoadPlugIn("plg_None.dll")
            Assert.Null(plgDevice)
            Assert.Equal({"プラグインが存在しません"}, d.Messages)
        End Using
    End Sub
End Class
