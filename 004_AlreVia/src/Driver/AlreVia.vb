Option Strict On

Imports System.IO
Imports System.Collections.ObjectModel
Imports System.Collections.Generic
Imports System.Security.Permissions
Imports System.Drawing
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design

Imports System.Windows.Forms.Design


Namespace Driver

  ''' <summary>
  ''' Component that drives one AlreVia system, picked by DeviceNumber. All Data, Fifo, Process and
  ''' parameter objects are created once in the constructor and reused for the life of the instance.
  ''' </summary>
  <ToolboxBitmap(GetType(ResFinder), "AlreViaSystem.ico")> _
  Public Class AlreViaSystem

    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' The number of the device (only to be changed in the designer or when used to talk to several AlreVia-systems!)
    ''' </summary>
    Private _DeviceNumber As Integer = 1

    ''' <summary>
    ''' Instance of the managed Wrapper-Class wrapping the call
    ''' to AlreVia.DLL
    ''' </summary>
    Private _NativeMethods As New NativeMethods(Me)

    ''' <summary>
    ''' Structure holding the Datapointers for the class
    ''' </summary>
    Private ReadOnly _Datas As OneBasedList(Of Data)


    ''' <summary>
    ''' Structure holding the Fifo-objects for the system
    ''' </summary>
    Private ReadOnly _Fifos As OneBasedList(Of Fifo)

    ''' <summary>
    ''' Structure holding the Process Objects for the class
    ''' </summary>
    Private ReadOnly _Processes As OneBasedList(Of Process)

    ''' <summary>
    ''' List of float-valued Parameters
    ''' </summary>
    Private ReadOnly _FPars As FParameterList

    ''' <summary>
    ''' List of Parameters
    ''' </summary>
    Private ReadOnly _Pars As ParameterList

    ''' <summary>
    ''' Processor information
    ''' </summary>
    Private ReadOnly _ProcessorInfo As ProcessorInfo


    ''' <summary>
    ''' Unique identifier representing the location of the AlreVia-Information in the registry.
    ''' </summary>
    Private Const RegistryPath As String = "Software\Pelrolin Meßtechnik GmbH\AlreVia\Directory"

    Private _Disposed As Boolean = False

    ''' <summary>
    ''' Public(Device-Number=1) Constructor
    ''' </summary>
    Public Sub New()
      Me.New(1)
    End Sub

    ''' <summary>
    ''' Constructor for AlreViaSystem.
    ''' As long as no BOOT has been executed, the deviceNumber is fixed to the value specified.
    ''' </summary>
    Public Sub New(ByVal deviceNumber As Integer)

      ' DeviceNumber is set through the property rather than the field, so an out-of-range number
      ' throws here, before any lists are built.
      MyBase.New()

      Me.DeviceNumber = deviceNumber

      _Datas = New OneBasedList(Of Data)
      ' Slots run from 1 up to MaxIndexExtended, so each object's index matches its position in
      ' the one-based list.
      For index As Integer = 1 To Data.MaxIndexExtended
        _Datas.Add(New Data(Me, index))
      Next

      _Fifos = New OneBasedList(Of Fifo)
      For index As Integer = 1 To Fifo.MaxIndexExtended
        _Fifos.Add(New Fifo(Me, index))
      Next

      _Processes = New OneBasedList(Of Process)
      For Index As Integer = 1 To Process.MaxIndex
        _Processes.Add(New Process(Me, Index))
      Next

      _Pars = New ParameterList(Me)
      For Index As Integer = 1 To Parameter.MaxIndex

        _Pars.Add(New Parameter(Me, Index))

      Next
      ' Called only after the loop, so every entry from 1 to Parameter.MaxIndex is in place before
      ' the list is made read-only.
      _Pars.MakeReadOnly()

      _FPars = New FParameterList(Me)
      For Index As Integer = 1 To FParameter.MaxIndex

        _FPars.Add(New FParameter(Me, Index))

      Next
      ' Goes through the FPars property, which returns the same _FPars instance.
      Me.FPars.MakeReadOnly()

      'ProcessorInformation
      _ProcessorInfo = New ProcessorInfo(Me)


    End Sub


    ''' <summary>
    ''' The PC distinguishes and accesses the AlreVia systems using the device number.
    ''' </summary>
    <Description("The PC distinguishes and accesses the AlreVia systems using the device number.")> _
    <Editor(GetType(AlreVia.ADtools.DeviceNoEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <DefaultValue(1)> _
    <Category("AlreVia")> _
  Public Property DeviceNumber() As Integer
      Get
        Return _DeviceNumber
      End Get
      Set(ByVal value As Integer)
        ' The lower bound is 1, and the upper bound matches the Short device numbers returned by
        ' ConfiguredDevices. Both conditions are always evaluated because this is Or, not OrElse.
        If value < 1 Or value > Short.MaxValue Then
          Throw New ArgumentOutOfRangeException("value")
        End If
        _DeviceNumber = value
      End Set
    End Property

    ''' <summary>
    ''' Get a list of all configured Devices
    ''' </summary>
    <Browsable(False)> _
    Public Shared ReadOnly Property ConfiguredDevices() As Collection(Of Integer)
      Get
        Dim result As New List(Of Integer)
        Dim deviceCount As Integer
        ' First call passes Nothing to get only the count. The second call fills an array of that
        ' size. With a count of 0, the array is empty and an empty collection is returned.
        Driver.NativeMethods.GetKnownDeviceno(Nothing, deviceCount)

        Dim deviceNumbers(deviceCount - 1) As Short
        Driver.NativeMethods.GetKnownDeviceno(deviceNumbers, deviceCount)

        For Each i As Short In deviceNumbers
          result.Add(i)
        Next

        ' The result is sorted ascending, whatever order the native call used.
        result.Sort()

        Return New Collection(Of Integer)(result)
      End Get
    End Property

    '*****************************************************************************************************************************************************
    ' AlreVia system information
    '*****************************************************************************************************************************************************

#Region "AlreViaSystem data methods"

    ''' <summary>
    ''' Access to the Data objects in the system
    ''' </summary>
    ''' <remarks>Even if the processor holds more then one of this resource from the designer point of view they are treated as one object.
    ''' They share the same memory AND funcions!</remarks>
    <Browsable(False)> _
    Public ReadOnly Property Datas() As ReadOnlyCollection(Of Data)
      Get
        ' A new read-only wrapper is returned on every call. Callers cannot add or remove entries,
        ' but they reach the same Data objects held in _Datas.
        Return New ReadOnlyCollection(Of Data)(_Datas)
      End Get
    End Property


    ''' <summary>
    ''' Access to the Fifo objects in the system
    ''' </summary>
    ''' <remarks>Even if the processor holds more then one of this resource from the designer point of view they are treated as one object.
    ''' They share the same memory!</remarks>
    <Browsable(False)> _
    Public ReadOnly Property Fifos() As ReadOnlyCollection(Of Fifo)
      Get
        Return New ReadOnlyCollection(Of Fifo)(_Fifos)
      End Get
    End Property


    ''' <summary>
    ''' List of Parameters of type Float
    ''' </summary>
    ''' <remarks>Please respect ADBasic programming specifications!</remarks>
    <Browsable(False)> _
    Public ReadOnly Property FPars() As FParameterList
      Get
        Return _FPars
      End Get
    End Property


    ''' <summary>
    ''' List of Parameters of type Integer
    ''' </summary>
    ''' <remarks>Please respect ADBasic programming specifications!</remarks>
    <Browsable(False)> _
    Public ReadOnly Property Pars() As ParameterList
      Get
        Return _Pars
      End Get
    End Property


    ''' <summary>
    ''' Acess to the Process objects in the system
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property Processes() As ReadOnlyProcessList
      Get
        Return New ReadOnlyProcessList(_Processes)
      End Get
    End Property


    ''' <summary>
    ''' Information about processor speed
    ''' </summary>
    Public ReadOnly Property ProcessorInfo() As ProcessorInfo
      Get
        Return _ProcessorInfo
      End Get
    End Property


    ''' <summary>
    ''' get the processor frequency in MHz
    ''' </summary>
    <Obsolete("Please use AlreViaSystem.ProcessorInfo.Frequency instead")> _
    <Browsable(False)> _
    <Description("get the processor frequency in MHz")> _
    Public ReadOnly Property ProcessorFrequency() As Double
      Get
        Return ProcessorInfo.Frequency.Value
      End Get
    End Property


    ''' <summary>
    ''' get the processor tick length in nanoseconds
    ''' </summary>
    <Obsolete("Please use AlreViaSystem.ProcessorInfo.TickLength instead")> _
    <Browsable(False)> _
    <EditorBrowsableAttribute(EditorBrowsableState.Advanced)> _
    <Description("get the processor tick length in nanoseconds")> _
    Public ReadOnly Property ProcessorTickLength() As Double
      Get
        ' This reads ProcessorType, which queries the device on every call. A type with no case
        ' here returns 0. For example, T11 gives 10/3, about 3.33.
        Select Case ProcessorType
          Case ProcessorType.T2, ProcessorType.T4, ProcessorType.T5, ProcessorType.T8
            Return 1000
          Case ProcessorType.T9, ProcessorType.T10
            Return 25
          Case ProcessorType.T11
            Return 10.0 / 3.0
          Case ProcessorType.T12
            Return 1.0
          Case ProcessorType.T12_1
            Return 1.5
        End Select
      End Get
    End Property


    ''' <summary>
    ''' Get the AlreVia system processor type
    ''' </summary>
    <Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1065:DoNotRaiseExceptionsInUnexpectedLocations")> _
  <Browsable(False)> _
  Public ReadOnly Property ProcessorType() As ProcessorType
      Get
        Dim retProcessorType As Integer
        Dim errorCode As Integer
        ' The out value is treated as an error code: any nonzero value throws before the type is
        ' mapped.
        retProcessorType = _NativeMethods.GetProcessorType(errorCode)
        If errorCode <> 0 Then Throw New AlreViaSystemException(errorCode)

        ' A raw code with no mapping throws rather than falling back to a default type.
        Select Case retProcessorType
          Case 2 : Return ProcessorType.T2
          Case 4 : Return ProcessorType.T4
          Case 146 : Return ProcessorType.T5
          Case 8 : Return ProcessorType.T8
          Case 1000 : Return ProcessorType.T9
          Case 1010 : Return ProcessorType.T10
          Case 1011 : Return ProcessorType.T11
          Case 1012 : Return ProcessorType.T12
          Case 10121 : Return ProcessorType.T12_1
          Case Else
            Throw New AlreViaSystemException("Unknown processor type: " & CStr(retProcessorType))
        End Select
      End Get
    End Property


    ''' <summary>
    ''' Get the AlreVia system workload
    ''' </summary>
    <Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1065:DoNotRaiseExceptionsInUnexpectedLocations")> _
  <Browsable(False)> _
  Public ReadOnly Property Workload() As Integer
      Get
        Dim errorCode As Integer
        Dim retValue As Integer

        ' Any nonzero error code throws, so a workload value is returned only when the native call
        ' reports success.
        retValue = _NativeMethods.GetWorkload(0, errorCode)
        If errorCode <> 0 Then Throw New AlreViaSystemException(errorCode)

        Return retValue

      End Get
    End Property

#End Region

    ''' <summary>
    ''' Boot the AlreVia-System using the file named in parameter
    ''' </summary>
    ''' <param name="fileName">the bootfile to be used</param>
    <Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA1806:DoNotIgnoreMethodResults")> _
    Public Sub Boot(ByVal fileName As String)
      ' If the fileName is not Rooted then try to look in Current Directory, then in the application directory, then in the "Installed btl-Directory"
      If Not Path.IsPathRooted(fileName) AndAlso Not Tools.TestFile(fileName, fileName) _
          AndAlso Not Tools.TestFile(Path.Combine(Application.StartupPath, fileName), fileName) _
Then
        Tools.TestFile(Path.Combine(GetBtlDirectory(), fileName), fileName)
      End If

    ' Opening and closing the file makes a missing or unreadable file fail here with a .NET IO
    ' exception before anything is sent to the device.
    Dim bootFile As FileStream = File.Open(fileName, FileMode.Open, FileAccess.Read)
    bootFile.Close()


      Dim retValue As Integer
      Const maxSize As Integer = 100000
      Dim errorCode As Integer
      retValue = _NativeMethods.Boot(fileName, maxSize, errorCode)
      ' Only positive error codes throw. Zero and negative values let booting continue.
      If errorCode > 0 Then Throw New AlreViaSystemException(errorCode)

      ' A return value above 1000, other than 8000, is passed back as the size for a second boot
      ' of the same file.
      If (retValue > 1000) And (retValue <> 8000) Then
        ' Was not the correct system!
        ' Now the Correct Bootfile has been loaded

        _NativeMethods.Boot(fileName, retValue, errorCode)
        ' The return value of this second boot is not used; only its error code is checked.
        If errorCode > 0 Then Throw New AlreViaSystemException(errorCode)
      End If

    End Sub

    ''' <summary>
    ''' Boot the AlreVia-System using standard Teilnehmer.BTL
    ''' </summary>
    Public Sub Boot(ByVal processor As ProcessorType)
      ' The standard boot file is always taken from the BTL directory. A processor type with no
      ' case here throws InvalidProcessorException.
      Dim fileName As String
      Select Case processor
        Case ProcessorType.T2
          fileName = "alrevia2.btl"
        Case ProcessorType.T4
          fileName = "alrevia4.btl"
        Case ProcessorType.T5
          fileName = "alrevia5.btl"
        Case ProcessorType.T8
          fileName = "alrevia8.btl"
        Case ProcessorType.T9
          fileName = "adwins9.btl"
        Case ProcessorType.T10
          fileName = "alrevia10.btl"
        Case ProcessorType.T11
          fileName = "alrevia11.btl"
        Case ProcessorType.T12
          fileName = "alrevia12.btl"
        Case ProcessorType.T12_1
          fileName = "alrevia121.btl"
        Case Else

          Throw New InvalidProcessorException()
      End Select
      Boot(Path.Combine(GetBtlDirectory(), fileName))
    End Sub

#Region "AlreViaSystem Methods and Properties"

    ''' <summary>
    ''' Internal Function. Shall be removed in the future
    ''' </summary>
    <Browsable(False)> _
    <EditorBrowsableAttribute(EditorBrowsableState.Never)> _
    Public Function isADsimDeskBTL() As Boolean
      Dim ProcessorID As Integer
      Dim MaxMem As Integer
      Dim err As Integer
      Dim ret As Integer

      _NativeMethods.GetProcessorInfo(ret, MaxMem, ProcessorID, err)
      If err > 0 Then Throw New AlreViaSystemException(err)

      ' The result depends only on the sign of the memory value; any negative value returns True.
      Return MaxMem < 0

    End Function


    ''' <summary>
    ''' Get the number of free Bytes of Memory of the Transiber
    ''' </summary>
    ''' <param name="memoryType">Transputer memory</param>
    ''' <returns>Memory Size in Bytes</returns>
    <Obsolete("Please use GetFreeMemory(MemoryTypes.Type) instead.")> _
    Public Function GetFreeMemory(ByVal memoryType As MemoryType) As Integer

      ' A MemoryType value with no case here returns 0.
      Select Case memoryType
        Case memoryType.MemoryTransputer
          Return GetFreeMemory(MemoryTypes.Type.TransputerMemory)
        Case memoryType.PM
          Return GetFreeMemory(MemoryTypes.Type.PM)
        Case memoryType.DM
          Return GetFreeMemory(MemoryTypes.Type.DM)
        Case memoryType.EM
          Return GetFreeMemory(MemoryTypes.Type.EM)
        Case memoryType.DX
          Return GetFreeMemory(MemoryTypes.Type.DX)
      End Select

    End Function


    ''' <summary>
    ''' Get the number of free Bytes of Memory of the Transiber
    ''' </summary>
    ''' <param name="memoryType">Transputer memory</param>
    ''' <returns>Memory Size in Bytes</returns>
    Public Function GetFreeMemory(ByVal memoryType As MemoryTypes.Type) As Integer

      Dim errorCode As Integer
      Dim retValue As Integer

      ' CheckEnum runs first, so an undefined enum value throws before the device is queried.
      Dim err As Exception = Tools.CheckEnum(GetType(MemoryTypes.Type), memoryType, "memoryType")
      If err IsNot Nothing Then Throw err

      Select Case memoryType
        Case Driver.MemoryTypes.Type.TransputerMemory

          ' Each branch reads ProcessorType, so every call makes an extra device query before the
          ' memory query.
          Select Case Me.ProcessorType
            Case Driver.ProcessorType.T2, Driver.ProcessorType.T4, Driver.ProcessorType.T5, Driver.ProcessorType.T8
              retValue = _NativeMethods.GetFreeMemory(errorCode)
            Case Else
              Throw New AlreViaSystemException("Invalid memory type for this Processor.")
          End Select

        Case Driver.MemoryTypes.Type.PM

          Select Case Me.ProcessorType
            Case Driver.ProcessorType.T9, Driver.ProcessorType.T10
              ' The native count is scaled to bytes by a factor that depends on processor and
              ' memory type. For example, 1000 on a T10 PM gives 6000, and 1000 on a T12 CM gives
              ' 1024000.
              retValue = _NativeMethods.GetFreeMemoryAll(memoryType, errorCode) * 6
            Case Driver.ProcessorType.T11
              retValue = _NativeMethods.GetFreeMemoryAll(memoryType, errorCode) * 4
            Case Else
              Throw New AlreViaSystemException("Invalid memory type for this Processor.")
          End Select

        Case Driver.MemoryTypes.Type.EM

          Select Case Me.ProcessorType
            Case Driver.ProcessorType.T11
              retValue = _NativeMethods.GetFreeMemoryAll(memoryType, errorCode) * 4
            Case Else
              Throw New AlreViaSystemException("Invalid memory type for this Processor.")
          End Select

        Case Driver.MemoryTypes.Type.DM, Driver.MemoryTypes.Type.DX

          Select Case Me.ProcessorType
            Case Driver.ProcessorType.T9, Driver.ProcessorType.T10, Driver.ProcessorType.T11
              retValue = _NativeMethods.GetFreeMemoryAll(memoryType, errorCode) * 4
            Case Else
              Throw New AlreViaSystemException("Invalid memory type for this Processor.")
          End Select

        Case Driver.MemoryTypes.Type.CM, Driver.MemoryTypes.Type.UM

          Select Case Me.ProcessorType
            Case Driver.ProcessorType.T12, Driver.ProcessorType.T12_1
              retValue = _NativeMethods.GetFreeMemoryAll(memoryType, errorCode) * 1024
            Case Else
              Throw New AlreViaSystemException("Invalid memory type for this Processor.")
          End Select
      End Select

      ' The error code is checked only after the scaled value has been computed. On error that
      ' value is discarded.
      If errorCode > 0 Then Throw New AlreViaSystemException(errorCode)

      Return retValue

    End Function


    ''' <summary>
    ''' Check, if the PC has contact to the AlreVia system
    ''' </summary>
    ''' <returns>the state of the communication with the AlreVia system</returns>
    Public Function TestCommunication() As CommunicationState
      Dim Retcode As Integer
      Dim ErrorWhich As Integer

      ' ErrorWhich is checked before Retcode, so a timeout or password result wins over the return
      ' code.
      Retcode = _NativeMethods.TestVersion(ErrorWhich)
      Select Case ErrorWhich
        Case 1
          Return CommunicationState.TimeoutToLink
        Case 2
          Return CommunicationState.TimeoutFromLink
        Case 2001
          Return CommunicationState.TimeoutTcpIP
        Case 2002
          Return CommunicationState.WrongPassword
      End Select

      Select Case Retcode
        Case 0
          Return CommunicationState.Ok
        Case 1, 2
          Return CommunicationState.WrongDriver
        Case 3
          Return CommunicationState.CommunicationError
        Case Else
          Return CommunicationState.UnknownError
      End Select
    End Function

    ''' <summary>
    ''' Exposes the base DesignMode to code inside the assembly under a different name.
    ''' </summary>
    Friend Shadows ReadOnly Property inDesignMode() As Boolean
      Get
        Return MyBase.DesignMode
      End Get
    End Property

    ''' <summary>
    ''' Access to the supplied native methods
    ''' </summary>
    Friend ReadOnly Property NativeMethods() As NativeMethods
      Get
        Return _NativeMethods
      End Get
    End Property

    ''' <summary>
    ''' Get the (default-) directory for the standard BTL-file
    ''' </summary>
    <Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1024:UsePropertiesWhereAppropriate")> _
  Public Shared Function GetBtlDirectory() As String
      ' Access the required Registry Key
      Return Tools.GetRegistryValue(RegistryPath, "BTL").TrimEnd(CChar("\"))
    End Function


    ''' <summary>
    ''' Get the (default-) directory for the installation
    ''' </summary>
    <Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1024:UsePropertiesWhereAppropriate")> _
  Public Shared Function GetInstallationDirectory() As String
      ' This is the same directory as GetBtlDirectory.
      Return AlreViaSystem.GetBtlDirectory()
    End Function


    ''' <summary>
    ''' Reads the memory content as an 32-bit integer array.
    ''' </summary>
    ''' <param name="address">address where read operation starts</param>
    ''' <param name="count">the number of integers to be read from the AlreVia memory</param>
    ''' <param name="pcArray">the array receiving the result</param>
    ''' <param name="pcArrayIndex">the index in PcArray receiving the first piece of information</param>
    <EditorBrowsableAttribute(EditorBrowsableState.Never)> _
    <Browsable(False)> _
    Public Sub Peek(ByVal address As Integer, ByVal count As Integer, ByVal pcArray() As Integer, ByVal pcArrayIndex As Integer)
      Dim errorCode As Integer

      ' Bounds of pcArray are checked against pcArrayIndex and count before the native call. A
      ' Nothing pcArray fails on .Length first. Address 0 is accepted.
      Dim err As Exception = Tools.CheckArrayParameters(pcArrayIndex, count, pcArray.Length)
      If err IsNot Nothing Then Throw err
      If address < 0 Then Throw New ArgumentOutOfRangeException("address", "address must not be negative.")

      _NativeMethods.GetMemoryDSP(address, count, pcArray, pcArrayIndex, errorCode)
      If errorCode <> 0 Then Throw New AlreViaSystemException(errorCode)

    End Sub

    ''' <summary>
    ''' Reads the memory content as an 32-bit integer array.
    ''' </summary>
    ''' <param name="address">address where read operation starts</param>
    ''' <param name="count">the number of integers to be read from the AlreVia memory</param>
    ''' <param name="pcArray">the array receiving the result</param>
    <EditorBrowsableAttribute(EditorBrowsableState.Never)> _
    <Browsable(False)> _
    Public Sub Peek(ByVal address As Integer, ByVal count As Integer, ByVal pcArray() As Integer)
      ' Fills pcArray starting at index 0.
      Me.Peek(address, count, pcArray, 0)
    End Sub


    ''' <summary>
    ''' Reads the parameters (GetPar)
    ''' </summary>
    <EditorBrowsableAttribute(EditorBrowsableState.Never)> _
    <Browsable(False)> _
    Public Function PeekPar(ByVal index As Integer) As Integer
      Dim errorCode As Integer
      Dim returnValue As Integer

      ' The index is not range-checked here. Only the native error code decides whether this
      ' throws.
      returnValue = _NativeMethods.GetPar(index, errorCode)
      If errorCode <> 0 Then Throw New AlreViaSystemException(errorCode)

      Return returnValue

    End Function

    ''' <summary>
    ''' Write to the AlreVia Par-Variable
    ''' </summary>
    ''' <remarks>Valid for all processor Types</remarks>
    <EditorBrowsableAttribute(EditorBrowsableState.Never)> _
    <Browsable(False)> _
    Public Sub PokePar(ByVal index As Integer, ByVal value As Integer)
      Dim errorCode As Integer

      ' NativeMethods returns the same instance as _NativeMethods.
      NativeMethods.SetPar(index, value, errorCode)
      If errorCode <> 0 Then Throw New AlreViaSystemException(errorCode)

    End Sub

    ''' <summary>
    ''' Shared, so one setting applies to every AlreViaSystem instance in the process.
    ''' </summary>
    Private Shared _Language As AlreViaSystem.LanguageId = LanguageId.SystemDefault

    Public Shared Property Language() As AlreViaSystem.LanguageId
      Get
        Return _Language
      End Get
      Set(ByVal value As AlreViaSystem.LanguageId)
        _Language = value
      End Set
    End Property


#End Region

#Region "IComponent"

    ''' <summary>
    ''' Hidden from the property browser and marked Advanced. It returns the base value unchanged.
    ''' </summary>
    <EditorBrowsableAttribute(EditorBrowsableState.Advanced)> _
    <Browsable(False)> _
    Public Shadows ReadOnly Property Container() As System.ComponentModel.IContainer
      Get
        Return MyBase.Container
      End Get
    End Property

    ''' <summary>
    ''' Hidden from the property browser and marked Advanced. It returns the base value unchanged.
    ''' </summary>
    <EditorBrowsableAttribute(EditorBrowsableState.Advanced)> _
    <Browsable(False)> _
    Public Shadows ReadOnly Property Site() As System.ComponentModel.ISite
      Get
        Return MyBase.Site
      End Get
    End Property

#End Region

#Region "IDisposable"

    ''' <summary>
    ''' Clean up the object
    ''' </summary>
    ''' <param name="disposing"></param>
    <EditorBrowsableAttribute(EditorBrowsableState.Advanced)> _
    <Browsable(False)> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      ' Only a flag is set here. The base Dispose is still called on every call, including
      ' repeated ones.
      If Not _Disposed Then
        _Disposed = True
      End If
      MyBase.Dispose(disposing)
    End Sub

#End Region

    ''' <summary>
    ''' Explicit values, since the enum is held in a Shared setting and may be compared as an
    ''' Integer.
    ''' </summary>
    Public Enum LanguageId As Integer
      SystemDefault = 0
      English = 1
      German = 2
    End Enum

  End Class

  Friend Class NamespaceDoc
  End Class

End Namespace
