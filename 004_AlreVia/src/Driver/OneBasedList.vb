Imports System.Collections.ObjectModel

Namespace Driver

  ''' <summary>
  ''' List whose indexer counts from 1, also through IList(Of T), so that Datas(1) is Data_1.
  ''' After MakeReadOnly no more items can be added.
  ''' </summary>
  Public Class OneBasedList(Of T)
    Inherits Collection(Of T)
    Implements IList(Of T)

    Private _ReadOnly As Boolean

    Default Public Shadows Property Item(ByVal index As Integer) As T Implements IList(Of T).Item
      Get
        Return MyBase.Item(index - 1)
      End Get
      Set(ByVal value As T)
        MyBase.Item(index - 1) = value
      End Set
    End Property

    Friend Sub MakeReadOnly()
      _ReadOnly = True
    End Sub

    Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
      If _ReadOnly Then Throw New NotSupportedException("The list is read-only.")
      MyBase.InsertItem(index, item)
    End Sub

  End Class

  ''' <summary>
  ''' The Par_1 .. Par_80 of a system.
  ''' </summary>
  Public Class ParameterList
    Inherits OneBasedList(Of Parameter)

    Friend Sub New(ByVal system As AlreViaSystem)
    End Sub

  End Class

  ''' <summary>
  ''' The FPar_1 .. FPar_80 of a system.
  ''' </summary>
  Public Class FParameterList
    Inherits OneBasedList(Of FParameter)

    Friend Sub New(ByVal system As AlreViaSystem)
    End Sub

  End Class

  ''' <summary>
  ''' Read-only view of the processes of a system, counted from 1.
  ''' </summary>
  Public Class ReadOnlyProcessList
    Inherits ReadOnlyCollection(Of Process)

    Friend Sub New(ByVal processes As OneBasedList(Of Process))
      MyBase.New(processes)
    End Sub

  End Class

End Namespace
