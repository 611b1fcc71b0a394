''' <summary>
''' In der help Datei kann es beispielsweise beim Code folgendes geben:
''' '#parameters PG2 p100  generische Example || '#beispiele
''' </summary>
Public Class cExamplesParameter
    ''' <summary>
    ''' Holds the tokens split on single spaces; consecutive spaces produce empty tokens, which only
    ''' match an empty search string.
    ''' </summary>
    Dim Parameter() As String
    Sub New(ByVal Parameter As String)
        Me.Parameter = Parameter.Split(" "c)
    End Sub

    ''' <summary>
    ''' Exact, case-sensitive token match, e.g. "PG2 p100" contains "PG2" but not "pg2" or "P".
    ''' </summary>
    Function istInDenParametern(ByVal suche As String) As Boolean
        For Each p As String In Me.Parameter
            If p = suche Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Token "PA" accepts any processor; otherwise "P" joined with TiCoNr must appear (TiCoNr 5
    ''' needs "P5"). Failing both, answering OK in the dialog still accepts.
    ''' </summary>
    Function Processor_Pruefen() As Boolean
        '------------------ Prozesor -----------------
        If istInDenParametern("PA") Then
            Return True
        End If
        If istInDenParametern("P" & FCompilerOptions.TiCoNr) Then
            Return True
        End If
        If FrageDialog(eFrage.HilfeDemo_FalscherProzessor, "") = Windows.Forms.DialogResult.OK Then
            Return True
        End If
        Return False
        '-------------------------------
    End Function

    Function Hardware_Pruefen() As Boolean
        '------------------ Hardware -----------------
        If istInDenParametern("SA") Then
            Return True
        End If
        ' Only GoldII and ProII map to a token; any other system leaves it empty, so only "SA" or
        ' the dialog can succeed.
        Dim SystembezeichnungAlreVia As String = ""
        Select Case FCompilerOptions.AlreViaSystem
            Case FCompilerOptions.eAlreViaSystem.GoldII
                SystembezeichnungAlreVia &= "SG2"
            Case FCompilerOptions.eAlreViaSystem.ProII
                SystembezeichnungAlreVia &= "SP2"
        End Select
        If SystembezeichnungAlreVia <> "" AndAlso istInDenParametern(SystembezeichnungAlreVia) Then
            Return True
        End If

        If FrageDialog(eFrage.HilfeDemo_FalscheHardware, "") = Windows.Forms.DialogResult.OK Then
            Return True
        End If
        Return False
        '-------------------------------
    End Function

    ''' <summary>
    ''' The hardware check, with its possible dialog, runs only after the processor check has
    ''' passed.
    ''' </summary>
    Function AllesOK() As Boolean
        If Processor_Pruefen() = True Then
            If Hardware_Pruefen() = True Then Return True
            Return False
        End If
        Return False
    End Function

End Class
