Namespace Driver
''' <summary>
''' The explicit values make each member's number equal the first index it names.
''' </summary>
Public Enum FirstArrayIndex
    Zero = 0
    One = 1
End Enum
<Obsolete("Please use MemoryTypes.Type instead.")> _
<System.ComponentModel.Browsable(False)> _
Public Enum MemoryType
    ''' <summary>
    ''' Explicit hex codes fix each member's numeric value regardless of declaration order.
    ''' </summary>
    MemoryTransputer = &H0
    PM = &H1
    EM = &H2
    DM = &H3
    DX = &H4
End Enum

#Region "Enumerations"

''' <summary>
''' Values start at 1, so the default value 0 of a variable of this type is not a defined member.
''' </summary>
Public Enum TiCoProcessorType As Integer
    TiCo1 = 1
    TiCo2 = 2
End Enum

''' <summary>
''' Implicit values run from 0 to 8; adding members after T12_1 keeps the existing numbers.
''' </summary>
Public Enum ProcessorType
    T2
    T4
    T5
    T8
    T9
    T10
    T11
    T12
    T12_1
End Enum

''' <summary>
''' Possible values for the current status of an AlreVia process.
''' </summary>
Public Enum ProcessStatus
    ''' <summary>
    ''' No process programm has been loaded to this process slot.
    ''' </summary>
    NotLoaded
    ''' <summary>
    ''' A process programm has been loaded, but the execution is stopped.
    ''' </summary>
    Stopped
    ''' <summary>
    ''' A process programm has been loaded, and it is running.
    ''' </summary>
    Running
    ''' <summary>
    ''' The execution of this process slot is stopped at the next end event.
    ''' </summary>
    TryingToStop
    ''' <summary>
    ''' The status could not be determined.
    ''' </summary>
    Unknown
End Enum

''' <summary>
''' Defines the process priority.
''' </summary>
Public Enum ProcessPriority
    ''' <summary>
    ''' Events are processed immediately.
    ''' </summary>
    High
    ''' <summary>
    ''' Events are processed after a pending event has finished.
    ''' </summary>
    Low
    ''' <summary>
    ''' The priority could not be determined.
    ''' </summary>
    Unknown
End Enum

''' <summary>
''' Defines the event to start new process events.
''' </summary>
Public Enum ProcessTriggerSource
    ''' <summary>
    ''' With an internal timer.
    ''' </summary>
    Timer
    ''' <summary>
    ''' With an external signal (digital line 16, falling edge)
    ''' </summary>
    External
    ''' <summary>
    ''' The source could not be determined.
    ''' </summary>
    Unknown
End Enum

''' <summary>
''' Gets the type of connection from PC to AlreVia device.
''' </summary>
Public Enum DeviceConnectionType
    ''' <summary>
    ''' Connection by serial line.
    ''' </summary>
    Link
    ''' <summary>
    ''' Connection by high speed USB line.
    ''' </summary>
    Usb
    ''' <summary>
    ''' USB connection with not ready communication.
    ''' </summary>
    ''' <remarks>If this happens, the communication state should be checked and/or resetted.</remarks>
    UsbNotReady
    ''' <summary>
    ''' General Ethernet connection.
    ''' </summary>
    TcpIP
    ''' <summary>
    ''' Connection type not known.
    ''' </summary>
    Unknown
End Enum

''' <summary>
''' Current state of the device communication.
''' </summary>
Public Enum CommunicationState
    ''' <summary>
    ''' Normal state. Communication has already been established.
    ''' </summary>
    Ok
    ''' <summary>
    ''' Some error in the internal parameter passing occurred. This state should actually never occur.
    ''' </summary>
    CommunicationError
    ''' <summary>
    ''' The host software is an outdated version.
    ''' </summary>
    WrongDriver
    ''' <summary>
    ''' The password to access the Ethernet device is wrong.
    ''' </summary>
    WrongPassword
    ''' <summary>
    ''' The specified host was not found.
    ''' </summary>
    TimeoutTcpIP
    ''' <summary>
    ''' The serial line transmission is too slow.
    ''' </summary>
    TimeoutToLink
    ''' <summary>
    ''' The serial line transmission is too fast.
    ''' </summary>
    TimeoutFromLink
    ''' <summary>
    ''' Status not known.
    ''' </summary>
    UnknownError
End Enum

<Obsolete("Please use AlreVia.Driver.Frequency.Format instead.")> _
Public Enum ProcessFrequencyFormat
    Auto
    MilliHertz
    Hertz
    KiloHertz
    MegaHertz
    GigaHertz
End Enum
<Obsolete("Please use AlreVia.Driver.TimeSpan.Format instead.")> _
Public Enum ProcessDelayFormat
    Auto
    Seconds
    Milliseconds
    Microseconds
    Nanoseconds
    TimerTicks
End Enum
#End Region

End Namespace
