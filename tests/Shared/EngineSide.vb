Imports ModuleComm.Commons.DataContracts
Imports Xunit

''' <summary>
''' The engine's side of a module's tests (linked into each): the module's host, listening in the test
''' process, opened through 048 and inited with the settings of the module's row; records what the module
''' calls back.
''' </summary>
Partial Public Class EngineSide

    Public ReadOnly Received As New List(Of SerializableDictionary)
    Public [Module] As ModuleProxy.ModuleServiceProxy
    ''' <summary>What the engine answers the module's calls.</summary>
    Public Answer As String = "ok"

    Private Sub Open(ByVal port As String, ByVal settings As Dictionary(Of String, String))
        Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
        [Module] = ModuleProxy.ModuleProxy.GetModuleService("127.0.0.1", port, "",
            Function(message)
                SyncLock Received
                    Received.Add(message)
                End SyncLock
                Return Answer
            End Function)
        Dim init As New InitData
        init.SetDictionary(settings)
        Assert.Equal(settings("ModuleNumber"), [Module].Init(init)("ModuleNumber"))
    End Sub
End Class
