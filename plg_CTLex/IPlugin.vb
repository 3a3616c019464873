''' <summary>
''' The contract between CTLex and a device plug-in DLL. CTLex creates the public class that
''' implements it (modGlobals.LoadPlugIn) and calls it for every reading.
''' </summary>
Public Interface IPlugin
    ''' <summary>
    ''' Called by the plug-in when a reading is ready on its own (an unsolicited reply).
    ''' </summary>
    Delegate Sub dlgDataToCell()

    Function Init() As Boolean
    Sub Term()
    Function getData(ByRef isFailure As Boolean) As Double
    Function getSettings() As String
    Sub setSettings(ByVal prms As String)
    Sub Setup()
    Sub registTrigger(ByVal callback As dlgDataToCell)
    Function isRegistered() As Boolean
End Interface
