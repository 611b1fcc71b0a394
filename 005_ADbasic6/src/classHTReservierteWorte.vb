' Builds the ADbasic reserved-word table for one processor type. The constructor fills a 238-slot
' array of cEintrag records, each pairing a source-text key with an AlreviaParser.ADLexerToken
' category and a processor mask. Each mask is either an Or of eProzessorTyp flags or comes from a
' mask helper. The whole array and the chosen processor go to ResWorte_Eintragen in one call,
' after which numbered system-variable names are added one by one through Eintragen. The processor
' enters only through the constructor argument, so every name registered here, and how many, is
' fixed when the instance is created.
Imports ADbasic6.classHT

''' <summary>
''' Storage is inherited from classHT; this class only feeds it, through ResWorte_Eintragen for the
''' fixed word list and Eintragen for the generated numbered names, and the Imports above lets
''' nested types and shared members of classHT be named without qualification.
''' </summary>
Public Class classHTReservierteWorte
    Inherits classHT

    ''' <summary>
    ''' Source table with indices 0 to 237, assigned only in the constructor and passed whole to
    ''' ResWorte_Eintragen; it is Private, so nothing outside this class reads or changes it.
    ''' </summary>
    Private ResworteEintraege() As cEintrag

    ''' <summary>
    ''' Prozessor is a single eProzessorTyp value; it is passed to ResWorte_Eintragen alongside the
    ''' per-entry masks, and it alone decides below whether fpar_ names are added and whether 16 or
    ''' 200 data_ names are registered.
    ''' </summary>
    Sub New(ByVal Prozessor As eProzessorTyp)

        'Diese HashTable werden alle reserviereten Worte und alle reservierten Funktionen und Operatoren gesucht und ausgetauscht
        'Hierbei werden immer TYPE,NAME werte aus dem Hashtabelleneintrag geholt und eingesetzt.             
        ReDim ResworteEintraege(237)

        ' The ReDim bound of 237 gives exactly 238 slots, and every index from 0 to 237 is
        ' assigned once below. Adding a word therefore means raising that bound and writing the
        ' next free index; writing past the bound throws IndexOutOfRangeException, while raising
        ' the bound without filling a slot hands a Nothing element on to ResWorte_Eintragen. The
        ' eight-flag Or written out here, Transputer_mit_Float through T121, is repeated verbatim
        ' on every entry that is not narrowed, so changing that set means editing each copy.
        ResworteEintraege(0) = New cEintrag("_If", AlreviaParser.ADLexerToken.If, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(1) = New cEintrag("_Then", AlreviaParser.ADLexerToken.then, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(2) = New cEintrag("_Else", AlreviaParser.ADLexerToken.Else, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(3) = New cEintrag("_EndIf", AlreviaParser.ADLexerToken.Endif, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(4) = New cEintrag("_Rem", AlreviaParser.ADLexerToken.[Rem], eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ' _Import combines a helper mask with an explicit flag: abT9() Or TiCo always has the TiCo
        ' bit set, whatever abT9() returns, and the same combination recurs on the select-case,
        ' _Exit and library-routine keys.
        ResworteEintraege(5) = New cEintrag("_Import", AlreviaParser.ADLexerToken.import, abT9() Or eProzessorTyp.TiCo)

        ' precalc and the two opt_calc keys use the generic ReserviertesWort category; for such
        ' entries only the key text and the mask tell them apart, because many unrelated words
        ' share that token.
        ResworteEintraege(6) = New cEintrag("precalc", AlreviaParser.ADLexerToken.ReserviertesWort, ohneTiCo())
        ResworteEintraege(7) = New cEintrag("opt_calc_off", AlreviaParser.ADLexerToken.ReserviertesWort, ohneTiCo())
        ResworteEintraege(8) = New cEintrag("opt_calc_on", AlreviaParser.ADLexerToken.ReserviertesWort, ohneTiCo())

        ' Logical operators are stored as plain ReserviertesWort entries rather than with
        ' dedicated tokens like _If or _Do, so a consumer cannot separate them from other reserved
        ' words by token value alone.
        ResworteEintraege(9) = New cEintrag("_And", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(10) = New cEintrag("_Or", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(11) = New cEintrag("_XOr", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)

        ' reset_link, linkin and linkout are the only three keys whose mask comes from
        ' alleTransputer().
        ResworteEintraege(12) = New cEintrag("reset_link", AlreviaParser.ADLexerToken.ReserviertesWort, alleTransputer())

        ResworteEintraege(13) = New cEintrag("ReadTimer", AlreviaParser.ADLexerToken.ReserviertesWort, ohneTiCo())
        ResworteEintraege(14) = New cEintrag("timer_low", AlreviaParser.ADLexerToken.ReserviertesWort, ohneTiCo())

        ' asm and end_asm map to the inline and inline_end tokens; begin_c and end_c reuse those
        ' two tokens but carry only the T12 flag, so opener and closer differ by token while the
        ' kind of block differs only by key.
        ResworteEintraege(15) = New cEintrag("asm", AlreviaParser.ADLexerToken.inline, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(16) = New cEintrag("end_asm", AlreviaParser.ADLexerToken.inline_end, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)

        ResworteEintraege(17) = New cEintrag("begin_c", AlreviaParser.ADLexerToken.inline, eProzessorTyp.T12)
        ResworteEintraege(18) = New cEintrag("end_c", AlreviaParser.ADLexerToken.inline_end, eProzessorTyp.T12)

        ResworteEintraege(19) = New cEintrag("jump_if_false", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)

        ' The offset peek and poke forms take abT9() alone, without the extra TiCo flag that
        ' _Import and the select-case keys add.
        ResworteEintraege(20) = New cEintrag("peek_offset_float", AlreviaParser.ADLexerToken.ReserviertesWort, abT9())
        ResworteEintraege(21) = New cEintrag("peek_offset_int", AlreviaParser.ADLexerToken.ReserviertesWort, abT9())
        ResworteEintraege(22) = New cEintrag("poke_offset_float", AlreviaParser.ADLexerToken.ReserviertesWort, abT9())
        ResworteEintraege(23) = New cEintrag("poke_offset_int", AlreviaParser.ADLexerToken.ReserviertesWort, abT9())

        ' The plain critical-section pair carries the eight-flag mask, while the _low variants use
        ' ohneTiCo(), so the two forms of the same construct can be present or absent
        ' independently for one processor.
        ResworteEintraege(24) = New cEintrag("begin_critical_section", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(25) = New cEintrag("begin_critical_section_low", AlreviaParser.ADLexerToken.ReserviertesWort, ohneTiCo())
        ResworteEintraege(26) = New cEintrag("end_critical_section", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(27) = New cEintrag("end_critical_section_low", AlreviaParser.ADLexerToken.ReserviertesWort, ohneTiCo())
        ' free_register, map_register and markregister all use ohneTiCo(), the same mask as the
        ' register data-type key further down.
        ResworteEintraege(28) = New cEintrag("free_register", AlreviaParser.ADLexerToken.ReserviertesWort, ohneTiCo())

        ResworteEintraege(29) = New cEintrag("map_register", AlreviaParser.ADLexerToken.ReserviertesWort, ohneTiCo())
        ResworteEintraege(30) = New cEintrag("markregister", AlreviaParser.ADLexerToken.ReserviertesWort, ohneTiCo())

        ResworteEintraege(31) = New cEintrag("global_adr_pointer", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)

        ' _Dim and _As have dedicated tokens, while _At beside them is only a ReserviertesWort.
        ResworteEintraege(32) = New cEintrag("_Dim", AlreviaParser.ADLexerToken.Dim, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(33) = New cEintrag("_As", AlreviaParser.ADLexerToken.As, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(34) = New cEintrag("_At", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)

        'memorytypen
        ResworteEintraege(35) = New cEintrag("_DRAM_Extern", AlreviaParser.ADLexerToken.ReserviertesWort, AlleOhneT12)
        ' Most memory-type names appear twice, differing only by a leading underscore: the
        ' underscore form takes AlleOhneT12, AlleOhneT12undTiCo or a single T11 flag, and the bare
        ' form takes the T12 flag alone, so which spelling is listed depends on the mask.
        ' _SRAM_Extern has no bare twin and is TiCo-only.
        ResworteEintraege(36) = New cEintrag("DRAM_Extern", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)
        ResworteEintraege(37) = New cEintrag("_DM_Local", AlreviaParser.ADLexerToken.ReserviertesWort, AlleOhneT12)
        ResworteEintraege(38) = New cEintrag("DM_Local", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)
        ResworteEintraege(39) = New cEintrag("_EM_Local", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T11)
        ResworteEintraege(40) = New cEintrag("EM_Local", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)
        ResworteEintraege(41) = New cEintrag("_SRAM_Extern", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.TiCo)
        ResworteEintraege(42) = New cEintrag("_PM_Local", AlreviaParser.ADLexerToken.ReserviertesWort, AlleOhneT12undTiCo)
        ResworteEintraege(43) = New cEintrag("PM_Local", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)

        'datentypen
        ResworteEintraege(44) = New cEintrag("register", AlreviaParser.ADLexerToken.ReserviertesWort, ohneTiCo())
        ' Data-type masks are mixed: _Long and integer carry the eight-flag mask, _Float32,
        ' _Float64, _Int64, _Byte and _Char are T12-only, and register, _Float, _Short, _String
        ' and _FIFO use ohneTiCo().
        ResworteEintraege(45) = New cEintrag("_Float", AlreviaParser.ADLexerToken.ReserviertesWort, ohneTiCo())
        ResworteEintraege(46) = New cEintrag("_Float32", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)
        ResworteEintraege(47) = New cEintrag("_Float64", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)
        ResworteEintraege(48) = New cEintrag("_Long", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(49) = New cEintrag("integer", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(50) = New cEintrag("_Int64", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)
        ResworteEintraege(51) = New cEintrag("_Short", AlreviaParser.ADLexerToken.ReserviertesWort, ohneTiCo())
        ResworteEintraege(52) = New cEintrag("_Byte", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)
        ResworteEintraege(53) = New cEintrag("_Char", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)
        ResworteEintraege(54) = New cEintrag("_String", AlreviaParser.ADLexerToken.ReserviertesWort, ohneTiCo())
        ResworteEintraege(55) = New cEintrag("_FIFO", AlreviaParser.ADLexerToken.ReserviertesWort, ohneTiCo())

        'Schleifentypen
        ResworteEintraege(56) = New cEintrag("_Do", AlreviaParser.ADLexerToken.Do, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(57) = New cEintrag("_Until", AlreviaParser.ADLexerToken.Until, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(58) = New cEintrag("_End", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)

        ' _For and _Next have their own tokens; _To and _Step are plain reserved words with the
        ' same eight-flag mask.
        ResworteEintraege(59) = New cEintrag("_For", AlreviaParser.ADLexerToken.For, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(60) = New cEintrag("_To", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(61) = New cEintrag("_Step", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(62) = New cEintrag("_Next", AlreviaParser.ADLexerToken.Next, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)

        ' All five select-case keys use abT9() Or TiCo, so they are always present or absent
        ' together; _CCase is a token separate from _Case.
        ResworteEintraege(63) = New cEintrag("_SelectCase", AlreviaParser.ADLexerToken.Selectcase, abT9() Or eProzessorTyp.TiCo)
        ResworteEintraege(64) = New cEintrag("_Case", AlreviaParser.ADLexerToken.Case, abT9() Or eProzessorTyp.TiCo)
        ResworteEintraege(65) = New cEintrag("_CCase", AlreviaParser.ADLexerToken.CCase, abT9() Or eProzessorTyp.TiCo)
        ResworteEintraege(66) = New cEintrag("_CaseElse", AlreviaParser.ADLexerToken.CaseElse, abT9() Or eProzessorTyp.TiCo)
        ResworteEintraege(67) = New cEintrag("_EndSelect", AlreviaParser.ADLexerToken.Endselect, abT9() Or eProzessorTyp.TiCo)

        ' _Goto is a plain reserved word while _Label has its own token; _Exit is narrowed to
        ' abT9() Or TiCo, unlike the keys around it.
        ResworteEintraege(68) = New cEintrag("_Goto", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(69) = New cEintrag("_Label", AlreviaParser.ADLexerToken.Label, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(70) = New cEintrag("_Exit", AlreviaParser.ADLexerToken.ReserviertesWort, abT9() Or eProzessorTyp.TiCo)
        ResworteEintraege(71) = New cEintrag("nop", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)

        ' Each routine opener keeps a closer with the identical mask: _Function/_EndFunction and
        ' _Sub/_EndSub use the eight-flag mask, and the four _Lib_ keys plus _ByRef and _ByVal use
        ' abT9() Or TiCo.
        ResworteEintraege(72) = New cEintrag("_Function", AlreviaParser.ADLexerToken.Function, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(73) = New cEintrag("_EndFunction", AlreviaParser.ADLexerToken.Endfunction, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(74) = New cEintrag("_Sub", AlreviaParser.ADLexerToken.Sub, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(75) = New cEintrag("_EndSub", AlreviaParser.ADLexerToken.Endsub, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(76) = New cEintrag("_Lib_Function", AlreviaParser.ADLexerToken.Lib_Function, abT9() Or eProzessorTyp.TiCo)
        ResworteEintraege(77) = New cEintrag("_Lib_EndFunction", AlreviaParser.ADLexerToken.Lib_Endfunction, abT9() Or eProzessorTyp.TiCo)
        ResworteEintraege(78) = New cEintrag("_Lib_Sub", AlreviaParser.ADLexerToken.Lib_Sub, abT9() Or eProzessorTyp.TiCo)
        ResworteEintraege(79) = New cEintrag("_Lib_EndSub", AlreviaParser.ADLexerToken.Lib_Endsub, abT9() Or eProzessorTyp.TiCo)
        ResworteEintraege(80) = New cEintrag("_ByRef", AlreviaParser.ADLexerToken.ReserviertesWort, abT9() Or eProzessorTyp.TiCo)
        ResworteEintraege(81) = New cEintrag("_ByVal", AlreviaParser.ADLexerToken.ReserviertesWort, abT9() Or eProzessorTyp.TiCo)

        ResworteEintraege(82) = New cEintrag("linkin", AlreviaParser.ADLexerToken.ReserviertesWort, alleTransputer())
        ResworteEintraege(83) = New cEintrag("linkout", AlreviaParser.ADLexerToken.ReserviertesWort, alleTransputer())


        ' _AlreVia_System, _AlreVia_GoldII, _AlreVia_ProII and _AlreVia_X carry the full mask.
        ' _AlreVia_Card, _AlreVia_Gold, _AlreVia_L16 and _AlreVia_Pro use ohneTiCo().
        ResworteEintraege(84) = New cEintrag("_AlreVia_System", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(85) = New cEintrag("_AlreVia_Card", AlreviaParser.ADLexerToken.ReserviertesWort, ohneTiCo())
        ResworteEintraege(86) = New cEintrag("_AlreVia_Gold", AlreviaParser.ADLexerToken.ReserviertesWort, ohneTiCo())
        ResworteEintraege(87) = New cEintrag("_AlreVia_L16", AlreviaParser.ADLexerToken.ReserviertesWort, ohneTiCo())
        ResworteEintraege(88) = New cEintrag("_AlreVia_Pro", AlreviaParser.ADLexerToken.ReserviertesWort, ohneTiCo())
        ResworteEintraege(89) = New cEintrag("_AlreVia_GoldII", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(90) = New cEintrag("_AlreVia_ProII", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(91) = New cEintrag("_AlreVia_X", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)


        ' _Processor is a plain ReserviertesWort with the eight-flag mask, whereas the processor
        ' names that follow use the dedicated Processor token.
        ResworteEintraege(92) = New cEintrag("_Processor", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)

        ' _uncacheable keeps the leading underscore and cacheable does not; both are T12-only.
        ResworteEintraege(93) = New cEintrag("_uncacheable", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)
        ResworteEintraege(94) = New cEintrag("cacheable", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)

        ' Processor names from T2 to t121 all use the Processor token with ohneTiCo(). Keys are
        ' stored exactly as written, with T9 and T10 upper case and t11, t12 and t121 lower case.
        ResworteEintraege(95) = New cEintrag("T2", AlreviaParser.ADLexerToken.Processor, ohneTiCo())
        ResworteEintraege(96) = New cEintrag("T4", AlreviaParser.ADLexerToken.Processor, ohneTiCo())
        ResworteEintraege(97) = New cEintrag("T5", AlreviaParser.ADLexerToken.Processor, ohneTiCo())
        ResworteEintraege(98) = New cEintrag("T8", AlreviaParser.ADLexerToken.Processor, ohneTiCo())
        ResworteEintraege(99) = New cEintrag("Tr", AlreviaParser.ADLexerToken.Processor, ohneTiCo())
        ResworteEintraege(100) = New cEintrag("T9", AlreviaParser.ADLexerToken.Processor, ohneTiCo())
        ResworteEintraege(101) = New cEintrag("T10", AlreviaParser.ADLexerToken.Processor, ohneTiCo())
        ResworteEintraege(102) = New cEintrag("adsp", AlreviaParser.ADLexerToken.Processor, ohneTiCo())
        ResworteEintraege(103) = New cEintrag("t11", AlreviaParser.ADLexerToken.Processor, ohneTiCo())
        ResworteEintraege(104) = New cEintrag("t12", AlreviaParser.ADLexerToken.Processor, ohneTiCo())
        ResworteEintraege(105) = New cEintrag("t121", AlreviaParser.ADLexerToken.Processor, ohneTiCo())

        ' The two TiCo processor names and alrevia_cpu_value also use the Processor token but
        ' carry only the TiCo flag, where the names above use ohneTiCo().
        ResworteEintraege(106) = New cEintrag("_TiCo1", AlreviaParser.ADLexerToken.Processor, eProzessorTyp.TiCo)
        ResworteEintraege(107) = New cEintrag("_TiCo2", AlreviaParser.ADLexerToken.Processor, eProzessorTyp.TiCo)
        ResworteEintraege(108) = New cEintrag("alrevia_cpu_value", AlreviaParser.ADLexerToken.Processor, eProzessorTyp.TiCo)

        ' Both ring-buffer keys are TiCo-only.
        ResworteEintraege(109) = New cEintrag("_RingBuffer_For_Read", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.TiCo)
        ResworteEintraege(110) = New cEintrag("_RingBuffer_For_Write", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.TiCo)

        ' The section keys include the trailing colon as part of the stored string and use the
        ' ADbasicAbschnitt token; _LowInit: uses ohneTiCo(), while _Init:, _Event: and _Finish:
        ' carry the eight-flag mask.
        ResworteEintraege(111) = New cEintrag("_LowInit:", AlreviaParser.ADLexerToken.ADbasicAbschnitt, ohneTiCo())
        ResworteEintraege(112) = New cEintrag("_Init:", AlreviaParser.ADLexerToken.ADbasicAbschnitt, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(113) = New cEintrag("_Event:", AlreviaParser.ADLexerToken.ADbasicAbschnitt, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(114) = New cEintrag("_Finish:", AlreviaParser.ADLexerToken.ADbasicAbschnitt, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)

        ' From here down to SYSTEM_OCM_L every key is T12-only, covering the sized peek and poke
        ' forms, the if_type and CHECK_TYPE words, and the 64-bit timer and shift words.
        ResworteEintraege(115) = New cEintrag("Poke_s", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)
        ResworteEintraege(116) = New cEintrag("Peek_P2", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)
        ResworteEintraege(117) = New cEintrag("Peek_s", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)

        ResworteEintraege(118) = New cEintrag("Poke_f32", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)
        ResworteEintraege(119) = New cEintrag("Poke_f64", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)
        ResworteEintraege(120) = New cEintrag("Poke_i64", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)
        ResworteEintraege(121) = New cEintrag("Peek_f32", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)
        ResworteEintraege(122) = New cEintrag("Peek_f64", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)
        ResworteEintraege(123) = New cEintrag("Peek_i64", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)

        ResworteEintraege(124) = New cEintrag("if_type_short", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)
        ResworteEintraege(125) = New cEintrag("if_type_long", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)
        ResworteEintraege(126) = New cEintrag("if_type_float", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)
        ResworteEintraege(127) = New cEintrag("if_type_float32", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)
        ResworteEintraege(128) = New cEintrag("if_type_int64", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)

        ResworteEintraege(129) = New cEintrag("CHECK_TYPE_LONG_OR_SHORT", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)
        ResworteEintraege(130) = New cEintrag("CHECK_TYPE_LONG", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)
        ResworteEintraege(131) = New cEintrag("CHECK_TYPE_SHORT", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)
        ResworteEintraege(132) = New cEintrag("CHECK_TYPE_FLOAT", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)
        ResworteEintraege(133) = New cEintrag("CHECK_TYPE_FLOAT32", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)
        ResworteEintraege(134) = New cEintrag("CHECK_TYPE_INT64", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)

        ResworteEintraege(135) = New cEintrag("IF_TYPE_FIFO", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)
        ResworteEintraege(136) = New cEintrag("READ_TIMER64", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)
        ResworteEintraege(137) = New cEintrag("SHIFT_RIGHT64", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)
        ResworteEintraege(138) = New cEintrag("SHIFT_LEFT64", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)

        ResworteEintraege(139) = New cEintrag("SYSTEM_OCM_L", AlreviaParser.ADLexerToken.ReserviertesWort, eProzessorTyp.T12)

        ' GET_ARRAY_NO is the only key whose mask comes from abT11().
        ResworteEintraege(140) = New cEintrag("GET_ARRAY_NO", AlreviaParser.ADLexerToken.ReserviertesWort, abT11())

        'Präprozessor
        ResworteEintraege(141) = New cEintrag("%#Define", AlreviaParser.ADLexerToken.Sub, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(142) = New cEintrag("%#If", AlreviaParser.ADLexerToken.Sub, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(143) = New cEintrag("%#Else", AlreviaParser.ADLexerToken.Sub, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(144) = New cEintrag("%#Endif", AlreviaParser.ADLexerToken.Sub, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(145) = New cEintrag("%#Include", AlreviaParser.ADLexerToken.Sub, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(146) = New cEintrag("%#C_Define", AlreviaParser.ADLexerToken.Sub, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(147) = New cEintrag("%#Begin_Debug_Mode_Disable", AlreviaParser.ADLexerToken.Sub, ohneTiCo())
        ResworteEintraege(148) = New cEintrag("%#End_Debug_Mode_Disable", AlreviaParser.ADLexerToken.Sub, ohneTiCo())

        ResworteEintraege(149) = New cEintrag("%#Const", AlreviaParser.ADLexerToken.Sub, eProzessorTyp.T12)

        'veraltete Reservierte Worte    
        ResworteEintraege(150) = New cEintrag("globaldelay", AlreviaParser.ADLexerToken.alteReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(151) = New cEintrag("anzahlschleife", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(152) = New cEintrag("globalschleife", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())

        ResworteEintraege(153) = New cEintrag("systemtyp", AlreviaParser.ADLexerToken.alteReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)

        ResworteEintraege(154) = New cEintrag("nwtime", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())

        ' The numbered delay names follow one split: numbers 1 to 4 carry the eight-flag mask and
        ' 5 to 15 use ohneTiCo(). The process spelling below repeats the same split, for example
        ' process4_delay has the eight-flag mask and process5_delay has ohneTiCo().
        ResworteEintraege(155) = New cEintrag("prozess1_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(156) = New cEintrag("prozess2_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(157) = New cEintrag("prozess3_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(158) = New cEintrag("prozess4_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(159) = New cEintrag("prozess5_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(160) = New cEintrag("prozess6_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(161) = New cEintrag("prozess7_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(162) = New cEintrag("prozess8_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(163) = New cEintrag("prozess9_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(164) = New cEintrag("prozess10_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(165) = New cEintrag("prozess11_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(166) = New cEintrag("prozess12_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(167) = New cEintrag("prozess13_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(168) = New cEintrag("prozess14_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(169) = New cEintrag("prozess15_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())

        ResworteEintraege(170) = New cEintrag("process1_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(171) = New cEintrag("process2_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(172) = New cEintrag("process3_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(173) = New cEintrag("process4_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(174) = New cEintrag("process5_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(175) = New cEintrag("process6_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(176) = New cEintrag("process7_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(177) = New cEintrag("process8_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(178) = New cEintrag("process9_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(179) = New cEintrag("process10_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(180) = New cEintrag("process11_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(181) = New cEintrag("process12_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(182) = New cEintrag("process13_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(183) = New cEintrag("process14_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(184) = New cEintrag("process15_delay", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())

        'veraltete Reservierte Worte    
        ResworteEintraege(185) = New cEintrag("prozess_fehler", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(186) = New cEintrag("prozess1_fehler", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(187) = New cEintrag("prozess2_fehler", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(188) = New cEintrag("prozess3_fehler", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(189) = New cEintrag("prozess4_fehler", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(190) = New cEintrag("prozess5_fehler", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(191) = New cEintrag("prozess6_fehler", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(192) = New cEintrag("prozess7_fehler", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(193) = New cEintrag("prozess8_fehler", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(194) = New cEintrag("prozess9_fehler", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(195) = New cEintrag("prozess10_fehler", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(196) = New cEintrag("prozess11_fehler", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(197) = New cEintrag("prozess12_fehler", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(198) = New cEintrag("prozess13_fehler", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(199) = New cEintrag("prozess14_fehler", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(200) = New cEintrag("prozess15_fehler", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())

        ResworteEintraege(201) = New cEintrag("process_error", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(202) = New cEintrag("process1_error", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(203) = New cEintrag("process2_error", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(204) = New cEintrag("process3_error", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(205) = New cEintrag("process4_error", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(206) = New cEintrag("process5_error", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(207) = New cEintrag("process6_error", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(208) = New cEintrag("process7_error", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(209) = New cEintrag("process8_error", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(210) = New cEintrag("process9_error", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(211) = New cEintrag("process10_error", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(212) = New cEintrag("process11_error", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(213) = New cEintrag("process12_error", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(214) = New cEintrag("process13_error", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(215) = New cEintrag("process14_error", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(216) = New cEintrag("process15_error", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())

        ' The running names repeat the delay split: prozess1_running to prozess4_running carry the
        ' eight-flag mask, and 5 to 15 use ohneTiCo().
        ResworteEintraege(217) = New cEintrag("prozess1_running", AlreviaParser.ADLexerToken.alteReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(218) = New cEintrag("prozess2_running", AlreviaParser.ADLexerToken.alteReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(219) = New cEintrag("prozess3_running", AlreviaParser.ADLexerToken.alteReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(220) = New cEintrag("prozess4_running", AlreviaParser.ADLexerToken.alteReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)
        ResworteEintraege(221) = New cEintrag("prozess5_running", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(222) = New cEintrag("prozess6_running", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(223) = New cEintrag("prozess7_running", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(224) = New cEintrag("prozess8_running", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(225) = New cEintrag("prozess9_running", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(226) = New cEintrag("prozess10_running", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(227) = New cEintrag("prozess11_running", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(228) = New cEintrag("prozess12_running", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(229) = New cEintrag("prozess13_running", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(230) = New cEintrag("prozess14_running", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(231) = New cEintrag("prozess15_running", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())

        ' prozessor, all lower case and without an underscore, is a key separate from _Processor
        ' and from the Processor-token names.
        ResworteEintraege(232) = New cEintrag("prozessor", AlreviaParser.ADLexerToken.alteReserviertesWort, eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121)

        ' The process spelling of the running names covers numbers 11 to 15, each with ohneTiCo().
        ResworteEintraege(233) = New cEintrag("process11_running", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(234) = New cEintrag("process12_running", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(235) = New cEintrag("process13_running", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(236) = New cEintrag("process14_running", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())
        ResworteEintraege(237) = New cEintrag("process15_running", AlreviaParser.ADLexerToken.alteReserviertesWort, ohneTiCo())

        ' All 238 entries go over in one call together with Prozessor; this call must follow the
        ' last array assignment so that the array it receives is complete, and the numbered names
        ' below are registered only after it.
        ResWorte_Eintragen(ResworteEintraege, Prozessor)

        'Parameters Definieren
        For i As Integer = 1 To 80
            Me.Eintragen("par_" & (i).ToString, AlreviaParser.ADLexerToken.Systemvariable)
            ' Select Case compares for equality, so fpar_ names are skipped only when Prozessor is
            ' exactly Transputer_ohne_Float or TiCo. The empty first Case does the skipping, and
            ' any other value, including a combined flag value, falls to Case Else and adds fpar_1
            ' through fpar_80.
            Select Case Prozessor
                Case eProzessorTyp.Transputer_ohne_Float, eProzessorTyp.TiCo
                Case Else
                    Me.Eintragen("fpar_" & (i).ToString, AlreviaParser.ADLexerToken.Systemvariable)
            End Select
        Next

        ' This is also an equality test: only the exact TiCo value takes the 16-name list, and
        ' every other value, combined flags included, registers data_1 through data_200.
        If Prozessor = eProzessorTyp.TiCo Then
            For i As Integer = 1 To 16
                Me.Eintragen("data_" & (i).ToString, AlreviaParser.ADLexerToken.Systemvariable)
            Next
        Else
            For i As Integer = 1 To 200
                Me.Eintragen("data_" & (i).ToString, AlreviaParser.ADLexerToken.Systemvariable)
            Next
        End If

    End Sub

End Class
