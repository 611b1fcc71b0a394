Namespace AlreviaParser
    ''' <summary>
    ''' Token, die der Lexer den reservierten Worten zuordnet.
    ''' </summary>
    Public Enum ADLexerToken
        [If]
        [Then]
        [Else]
        [Endif]
        [Rem]
        import
        ReserviertesWort
        alteReserviertesWort
        inline
        inline_end
        [Dim]
        [As]
        [Do]
        [Until]
        [For]
        [Next]
        Selectcase
        [Case]
        ''' <summary>Namen der Systemvariablen par_, fpar_ und data_, die mit 18 eingetragen werden.</summary>
        Systemvariable = 18
        CCase
        CaseElse
        Endselect
        Label
        [Function]
        Endfunction
        [Sub]
        Endsub
        Lib_Function
        Lib_Endfunction
        Lib_Sub
        Lib_Endsub
        Processor
        ADbasicAbschnitt
    End Enum
End Namespace
