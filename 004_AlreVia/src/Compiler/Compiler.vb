' Defines compile settings and contracts: target hardware, library or binary output, a compiler's
' location and version details, and a compile's result.
Namespace Compiler
''' <summary>
''' Members take implicit values 0 to 6 in declaration order, so inserting or reordering them
''' changes their numbers.
''' </summary>
Public Enum HardwareSystemType
    AlreViaCard
    AlreViaLight16
    AlreViaGold
    AlreViaGoldII
    AlreViaPro
    AlreViaProII
    AlreViaX
End Enum

Public Enum CompileMode
    Library
    Binary
End Enum

Public Interface Compiler
    Property CompilerPath() As String
    Property CompilerFilename() As String

    ReadOnly Property Version() As String
    ReadOnly Property BuildDate() As String
    ReadOnly Property HelpText() As String

End Interface

Public Interface CompileResult

    ReadOnly Property Success() As Boolean

    ReadOnly Property Warnings() As String()
    ReadOnly Property Errors() As String()
    ReadOnly Property OutputFile() As String

End Interface
End Namespace
