Imports System.Collections.ObjectModel
Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices

''' <summary>
''' The program's state as Main and its switches set it up.
''' </summary>
Friend Module Program

    ''' <summary>The program's own switches, as the README's start command passes them.</summary>
    Public Sub CommandLine(ParamArray ByVal switches() As String)
        GetType(ConsoleApplicationBase).GetProperty("InternalCommandLine", BindingFlags.Instance Or BindingFlags.NonPublic) _
            .SetValue(LoadVUE.My.MyProject.Application, New ReadOnlyCollection(Of String)(switches), Nothing)
    End Sub

    ''' <summary>
    ''' As at start-up: no device list yet (the next clsLsDevices.Instance scans) and new default
    ''' instances of the dialogs that Main shows.
    ''' </summary>
    Public Sub FreshStart()
        GetType(clsLsDevices).GetField("instance_", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, Nothing)
        LoadVUE.My.MyProject.Forms.frmSplash = Nothing
        LoadVUE.My.MyProject.Forms.frmSelectInterface = Nothing
    End Sub
End Module
