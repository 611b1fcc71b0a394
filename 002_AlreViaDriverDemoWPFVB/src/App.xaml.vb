' Adds to the WPF application class a property exposing metadata of this program's assembly.
Imports System.Windows

''' <summary>
''' Interaction logic for App.xaml
''' </summary>
Partial Public Class Application
    Inherits System.Windows.Application

    Friend ReadOnly Property Info() As Global.Microsoft.VisualBasic.ApplicationServices.AssemblyInfo
        <Global.System.Diagnostics.DebuggerHidden()> _
        Get
            ' Builds a new AssemblyInfo on each read; nothing is cached.
            Return New Global.Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(Global.System.Reflection.Assembly.GetExecutingAssembly())
        End Get
    End Property

End Class
