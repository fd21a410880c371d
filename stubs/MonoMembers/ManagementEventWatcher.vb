' Stand-in for a member Mono lacks: the finalizer of System.Management.ManagementEventWatcher
' throws NotImplementedException under Mono, which ends the program with an error as it exits.
' This class sits in the global namespace, so clsLsDevices' New ManagementEventWatcher takes it
' ahead of Imports System.Management; it is the same watcher, only never finalized.

Public Class ManagementEventWatcher
    Inherits System.Management.ManagementEventWatcher

    Public Sub New()
        MyBase.New()
        GC.SuppressFinalize(Me)
    End Sub
End Class
