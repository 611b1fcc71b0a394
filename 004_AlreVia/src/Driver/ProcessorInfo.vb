Namespace Driver

  ''' <summary>
  ''' Information about the processor of a system.
  ''' </summary>
  Public Class ProcessorInfo

    Private ReadOnly _System As AlreViaSystem

    Friend Sub New(ByVal system As AlreViaSystem)
      _System = system
    End Sub

    ''' <summary>
    ''' The processor frequency, one timer tick per period: a tick length of 25 ns gives 40 MHz.
    ''' Asks the device for its processor type.
    ''' </summary>
#Disable Warning BC40000
    Public ReadOnly Property Frequency() As Frequency
      Get
        Return New Frequency(1000.0 / _System.ProcessorTickLength)
      End Get
    End Property

    ''' <summary>
    ''' One timer tick of the processor, e.g. 25 ns on T9 and T10.
    ''' </summary>
    Public ReadOnly Property TickLength() As ProcessorTickLength
      Get
        Return New ProcessorTickLength(TimerTicksPerSecond)
      End Get
    End Property

    Friend ReadOnly Property TimerTicksPerSecond() As Integer
      Get
        Return CInt(1000000000.0 / _System.ProcessorTickLength)
      End Get
    End Property
#Enable Warning BC40000

  End Class

  ''' <summary>
  ''' A frequency; Value is in MHz.
  ''' </summary>
  Public Class Frequency

    Private ReadOnly _Value As Double

    Friend Sub New(ByVal megaHertz As Double)
      _Value = megaHertz
    End Sub

    Public ReadOnly Property Value() As Double
      Get
        Return _Value
      End Get
    End Property

  End Class

  ''' <summary>
  ''' Memory types of the processors; the values are the codes the driver takes.
  ''' </summary>
  Public NotInheritable Class MemoryTypes

    Private Sub New()
    End Sub

    Public Enum Type
      TransputerMemory = 0
      PM = 1
      EM = 2
      DM = 3
      DX = 4
      CM = 5
      UM = 6
    End Enum

  End Class

  ''' <summary>
  ''' An error of the AlreVia system or of its driver.
  ''' </summary>
  <Serializable()> _
  Public Class AlreViaSystemException
    Inherits Exception

    ''' <summary>
    ''' An error the driver reported; the message is the driver's text for the code.
    ''' </summary>
    Public Sub New(ByVal errorCode As Integer)
      MyBase.New(NativeMethods.GetErrorText(errorCode))
    End Sub

    Public Sub New(ByVal message As String)
      MyBase.New(message)
    End Sub

  End Class

  ''' <summary>
  ''' The processor type has no boot file.
  ''' </summary>
  <Serializable()> _
  Public Class InvalidProcessorException
    Inherits AlreViaSystemException

    Public Sub New()
      MyBase.New("Invalid processor type.")
    End Sub

  End Class

End Namespace
