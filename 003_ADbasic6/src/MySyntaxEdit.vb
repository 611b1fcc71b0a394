''' <summary>
''' Quelltext-Eingabe eines Editorfensters; hier nur als Parametertyp von
''' FCompilerOptions.setzeProzessoreinstellung benutzt.
''' </summary>
Public Class MySyntaxEdit
End Class
