Namespace Driver

  ''' <summary>
  ''' One resource of a system (base of Data, Fifo, Process, Parameter and FParameter): the system
  ''' it belongs to and its number.
  ''' </summary>
  Public MustInherit Class SystemResource

    Friend ReadOnly _System As AlreViaSystem
    Friend ReadOnly _Index As Integer

    Friend Sub New(ByVal system As AlreViaSystem, ByVal index As Integer)
      _System = system
      _Index = index
    End Sub

  End Class

  ''' <summary>
  ''' Data_1 .. Data_200 (more in extended mode).
  ''' </summary>
  Public Class Data
    Inherits SystemResource

    Public Const MaxIndex As Integer = 200
    Public Const MaxIndexExtended As Integer = 255

    Friend Sub New(ByVal system As AlreViaSystem, ByVal index As Integer)
      MyBase.New(system, index)
    End Sub

  End Class

  ''' <summary>
  ''' A Data array used as fifo; fifos share the numbers of the Data arrays.
  ''' </summary>
  Public Class Fifo
    Inherits SystemResource

    Public Const MaxIndexExtended As Integer = Data.MaxIndexExtended

    Friend Sub New(ByVal system As AlreViaSystem, ByVal index As Integer)
      MyBase.New(system, index)
    End Sub

  End Class

  ''' <summary>
  ''' Process slots 1 .. 16 (1 .. 10 and 15 outside extended mode).
  ''' </summary>
  Public Class Process
    Inherits SystemResource

    Public Const MaxIndex As Integer = 16

    Friend Sub New(ByVal system As AlreViaSystem, ByVal index As Integer)
      MyBase.New(system, index)
    End Sub

    ''' <summary>
    ''' The delay of this process slot, read from its delay parameter (Par index -90 + process
    ''' number) in timer ticks of the system's processor.
    ''' </summary>
    Public ReadOnly Property Delay() As ProcessDelay
      Get
        Return New ProcessDelay(_System.PeekPar(-90 + _Index), _System.ProcessorInfo.TimerTicksPerSecond)
      End Get
    End Property

  End Class

  ''' <summary>
  ''' Integer parameter Par_1 .. Par_80.
  ''' </summary>
  Public Class Parameter
    Inherits SystemResource

    Public Const MaxIndex As Integer = 80

    Friend Sub New(ByVal system As AlreViaSystem, ByVal index As Integer)
      MyBase.New(system, index)
    End Sub

  End Class

  ''' <summary>
  ''' Float parameter FPar_1 .. FPar_80.
  ''' </summary>
  Public Class FParameter
    Inherits SystemResource

    Public Const MaxIndex As Integer = 80

    Friend Sub New(ByVal system As AlreViaSystem, ByVal index As Integer)
      MyBase.New(system, index)
    End Sub

  End Class

End Namespace
