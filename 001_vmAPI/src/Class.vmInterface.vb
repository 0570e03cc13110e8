''' <summary>
''' A plugin implements this contract: the host initialises and disposes it, reads its identity,
''' passes it three string parameters, and reports profile switches.
''' </summary>
Public Interface vmInterface
    Sub Init()
    Sub Dispose()
    ReadOnly Property DisplayName() As String
    ReadOnly Property Description() As String
    ReadOnly Property ID() As String
    Sub ReceiveParams(ByVal Param1 As String, ByVal Param2 As String, ByVal Param3 As String, ByVal Synchron As Boolean)
    Sub ProfileSwitched(ByVal ProfileGUID As String, ByVal ProfileName As String)
End Interface
