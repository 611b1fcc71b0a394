' Holds the program's shared constants: the names of the AlreVia variants and add-ins, the opening
' and closing keywords of SUB and FUNCTION blocks, grid column indices, buffer and message sizes,
' processor clock values, and the Spaltentyp enum.
Imports LorviVia.modul_4

Module Konstanten

    'APWINs zum Verweden für den online-modus in Visual Basic
    Public Const strAlreViaProIAktiv As String = "AlreViaPro"
    Public Const strAlreViaProIIAktiv As String = "AlreViaPro II"
    Public Const strAlreViaGoldIAktiv As String = "AlreViaGold"
    Public Const strAlreViaGoldIIAktiv As String = "AlreViaGold II"
    Public Const strAlreViaLightaktiv As String = "AlreViaLight"

    Public Const strSimulink As String = "Simulink"

    'Konstanten für die Addins
    Public Const strReceive As String = "Receive"
    Public Const strUnit As String = "Unit"
    Public Const strMessage As String = "Message"
    Public Const strSignal As String = "Signal"
    Public Const strCANdb As String = "CANdb"
    Public Const strFloat As String = "Float"

    ''' <summary>
    ''' Each SUB prefix pairs with an ENDSUB end marker below, and each FUNCTION prefix pairs with
    ''' ENDFUNCTION, so several end constants share one value.
    ''' </summary>
    Public Const strPrefixSchreiben As String = "SUB Write"
    Public Const strPrefixLesen As String = "FUNCTION Read"
    Public Const strPrefixSenden As String = "SUB Send"
    Public Const strPrefixReceive As String = "FUNCTION Receive"
    Public Const strPrefixInit As String = "SUB Init"
    Public Const strPrefixGet As String = "SUB Get"
    Public Const strPrefixSet As String = "SUB Set"

    ''' <summary>
    ''' Equals strPrefixTimestamp without its leading "FUNCTION " keyword, so the two must be
    ''' changed together.
    ''' </summary>
    Public Const strTimestamp As String = "Read_Timestamp"
    Public Const strPrefixTimestamp As String = "FUNCTION Read_Timestamp"

    Public Const strEndeSenden As String = "ENDSUB"
    Public Const strEndeReceive As String = "ENDFUNCTION"
    Public Const strEndeSchreiben As String = "ENDSUB"
    Public Const strEndeLesen As String = "ENDFUNCTION"
    Public Const strEndeInit As String = "ENDSUB"
    Public Const strEndeGet As String = "ENDSUB"
    Public Const strEndeSet As String = "ENDSUB"
    Public Const strEndeOnline As String = "ENDSUB"
    Public Const strEndeInitOnline As String = "ENDSUB"

    Public Const strTrennung As String = "_"

    Public Const intAktMessageboxMax As Integer = 15

    'datagrid-spalten
    Public Const intAktivColumn As Integer = 0
    Public Const intFloatColumn As Integer = 9

    'konstanten aus ADconst
    Public Const intMsgBufferSize As Integer = 2
    Public Const intMinMsgSize As Integer = 46

    'Konstante für den T9 und T8
    Public Const intT9ProzessorTakt As Integer = 40000000
    Public Const intT11ProzessorTakt As Integer = 300000000
    Public Const intT12ProzessorTakt As Integer = 1000000000


    'Konstante für die Byteanzahl einer Message
    Public Const intByteProMessage As Integer = 12

    Public Enum Spaltentyp
        ''' <summary>
        ''' Members start at 1, so a Spaltentyp variable left at its default value 0 matches none of
        ''' them.
        ''' </summary>
        _Boolean = 1
        _Integer = 2
        _String = 3
        _Single = 4

    End Enum

End Module
