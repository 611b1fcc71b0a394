''' <summary>
''' Empty, non-inheritable class visible only within its own assembly.
''' </summary>
Friend NotInheritable Class ResFinder
End Class
