Imports ModuleComm.Commons.DataContracts

Public Class AsynchronousSocketListener
    ''' <summary>
    ''' Ignores Parameters and always returns an empty string; GetServer registers it as the
    ''' callback.
    ''' </summary>
    Public Shared Function ReadCallback(ByVal Parameters As SerializableDictionary) As String
        Dim content As String = ""
        Return content
    End Function
End Class
