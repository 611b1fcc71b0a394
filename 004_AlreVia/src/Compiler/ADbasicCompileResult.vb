Namespace Compiler
  ''' <summary>
  ''' Holds the outcome of one compiler run. It is filled once in the constructor and not changed
  ''' afterwards.
  ''' </summary>
  Public Class ADbasicCompileResult
    Implements CompileResult

    Private _Errors() As String
    Private _Success As Boolean
    Private _Warnings() As String


    ''' <summary>
    ''' Get an Array of error messages as created by the compiler
    ''' </summary>
    ''' <value>An Array of error messages as created by the compiler</value>
    Public ReadOnly Property Errors() As String() Implements CompileResult.Errors
      Get
        Return _Errors
      End Get
    End Property

    ''' <summary>
    ''' Get the name of the produced BTL-file
    ''' </summary>
    ''' <value>The name of the produced BTL-file</value>
    Public ReadOnly Property OutputFile() As String Implements CompileResult.OutputFile
      Get
        ' Always Nothing; this result type does not report an output file.
        Return Nothing
      End Get
    End Property

    ''' <summary>
    ''' Compilation successfull?
    ''' </summary>
    ''' <value><b>TRUE</b> if the compilation was successfull, <b>FALSE</b> otherwise</value>
    ''' <remarks>the compiler might still have produced some warnings</remarks>
    Public ReadOnly Property Success() As Boolean Implements CompileResult.Success
      Get
        Return _Success
      End Get
    End Property


    ''' <summary>
    ''' Get an Array of warnings as created by the compiler
    ''' </summary>
    ''' <value>An Array of warnings as created by the compiler</value>
    Public ReadOnly Property Warnings() As String() Implements CompileResult.Warnings
      Get
        Return _Warnings
      End Get
    End Property

    ''' <summary>
    ''' construction of the result object
    ''' </summary>
    ''' <param name="ReturnValue">The value returned by the compiler</param>
    ''' <param name="stdout">the output written to stdout by the compiler</param>
    ''' <param name="stderr">the output written to stderr by the compiler</param>
    Sub New(ByVal ReturnValue As Integer, ByVal stdout As String, ByVal stderr As String)
      ' Splits on CRLF only and keeps empty entries. Even empty output yields a one-element array,
      ' so Errors and Warnings are never zero-length. A Nothing argument throws.
      _Errors = stderr.Split(New String() {vbCrLf}, StringSplitOptions.None)
      _Warnings = stdout.Split(New String() {vbCrLf}, StringSplitOptions.None)
      ' Success depends only on a return value of 0. Warnings on stdout do not affect it.
      _Success = ReturnValue = 0
    End Sub

  End Class
End Namespace
