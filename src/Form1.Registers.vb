Imports Modbus.Device
Imports Modbus.Utility
Imports System.IO.Ports

Partial Class Form1

    Dim Gv_Port_opened As Boolean = False

    ' define some holding register(s) to read/write
    Dim Gv_startAddress As UInt16 = &H0
    ''' <summary>
    ''' Six registers from address 0, so addresses 0 through 5.
    ''' </summary>
    Dim Gv_numRegisters As UInt16 = &H6
    ' define some input register(s)
    Dim Gv_startAddressInput As UInt16 = &H0
    ''' <summary>
    ''' Only input register 0 is read.
    ''' </summary>
    Dim Gv_numRegistersInput As UInt16 = &H1


    Private Checked As Boolean()
    Private items As Byte()


End Class
