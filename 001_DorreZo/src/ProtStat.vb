''' <summary>
''' Values of STDComm.SelectProtocol: 0 the controller's ASCII protocol, 2 Modbus ASCII, 3 Modbus RTU.
''' </summary>
Public Enum ProtStat As Integer
    _Proly1 = 0
    _DTComOLD = 2
    _DTCom = 3
End Enum
