' Translates a numeric position into a two-digit code string for Sicoob and BB return processing.
' Each function builds a fresh 101-slot string table on every call, fills only the positions it
' accepts, and returns the slot at the requested position. Filled slots hold their own index
' padded to two digits. Unfilled slots come back as Nothing. Any failure, including a position
' outside 0 to 100, is reported through Trata_Erros with the method name, and the function then
' returns an empty string.
Imports System
Imports ADODB
Imports System.Math
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Imports FirebirdSql.Data.FirebirdClient

Partial Public Class boleto

    ''' <summary>
    ''' Only positions 2 to 6, 9 to 15 and 19 to 25 are accepted. For example, 9 returns "09", 7
    ''' returns Nothing, and 150 raises an out-of-range error that the Catch block turns into "".
    ''' </summary>
    Public Function Get_Ocorrencia_Sicoob(ByVal Nr_Posicao As Long) As String
        Try

            ' Declaring the upper bound as 100 gives indices 0 to 100, and unassigned elements
            ' default to Nothing.
            Dim Preencher_Fixos(100) As String

            Preencher_Fixos(2) = "02"
            Preencher_Fixos(3) = "03"
            Preencher_Fixos(4) = "04"
            Preencher_Fixos(5) = "05"
            Preencher_Fixos(6) = "06"
            Preencher_Fixos(9) = "09"
            Preencher_Fixos(10) = "10"
            Preencher_Fixos(11) = "11"
            Preencher_Fixos(12) = "12"
            Preencher_Fixos(13) = "13"
            Preencher_Fixos(14) = "14"
            Preencher_Fixos(15) = "15"
            Preencher_Fixos(19) = "19"
            Preencher_Fixos(20) = "20"
            Preencher_Fixos(21) = "21"
            Preencher_Fixos(22) = "22"
            Preencher_Fixos(23) = "23"
            Preencher_Fixos(24) = "24"
            Preencher_Fixos(25) = "25"
            ' The Long position is used directly as the index. A value that does not fit an
            ' Integer, or lies outside 0 to 100, throws and falls into the Catch block.
            Get_Ocorrencia_Sicoob = Preencher_Fixos(Nr_Posicao)

        Catch Fl As Exception
            ' Appending the current method's name to the message lets the error report show which
            ' of these lookups failed.
            Call Trata_Erros(Fl.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod.Name, "")
            Get_Ocorrencia_Sicoob = ""

        End Try
    End Function
    ''' <summary>
    ''' Uses the same lookup shape and error path as the other functions, so a position outside 0 to
    ''' 100 also ends in Trata_Erros and an empty result.
    ''' </summary>
    Public Function Get_Motivo_Ocorrencia_Sicoob(ByVal Nr_Posicao As Long, ByVal Comando As String) As String
        Try

            Dim Preencher_Fixos(100) As String


            ' No slot is assigned before this read, so any in-range position returns Nothing.
            Get_Motivo_Ocorrencia_Sicoob = Preencher_Fixos(Nr_Posicao)

        Catch Fl As Exception
            Call Trata_Erros(Fl.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod.Name, "")
            Get_Motivo_Ocorrencia_Sicoob = ""

        End Try
    End Function
    ''' <summary>
    ''' Accepts a wider, partly gapped set than Get_Ocorrencia_BB: 2 to 9, 11 to 15, 17, 19, 20, 23
    ''' to 30 and 33 to 54. For example, 10 and 31 return Nothing here, while 45 returns "45".
    ''' </summary>
    Public Function Get_Ocorrencia_BB_240(ByVal Nr_Posicao As Long) As String
        Try

            Dim Preencher_Fixos(100) As String

            Preencher_Fixos(2) = "02"
            Preencher_Fixos(3) = "03"
            Preencher_Fixos(4) = "04"
            Preencher_Fixos(5) = "05"
            Preencher_Fixos(6) = "06"
            Preencher_Fixos(7) = "07"
            Preencher_Fixos(8) = "08"
            Preencher_Fixos(9) = "09"
            Preencher_Fixos(11) = "11"
            Preencher_Fixos(12) = "12"
            Preencher_Fixos(13) = "13"
            Preencher_Fixos(14) = "14"
            Preencher_Fixos(15) = "15"
            Preencher_Fixos(17) = "17"
            Preencher_Fixos(19) = "19"
            Preencher_Fixos(20) = "20"
            Preencher_Fixos(23) = "23"
            Preencher_Fixos(24) = "24"
            Preencher_Fixos(25) = "25"
            Preencher_Fixos(26) = "26"
            Preencher_Fixos(27) = "27"
            Preencher_Fixos(28) = "28"
            Preencher_Fixos(29) = "29"
            Preencher_Fixos(30) = "30"
            Preencher_Fixos(33) = "33"
            Preencher_Fixos(34) = "34"
            Preencher_Fixos(35) = "35"
            Preencher_Fixos(36) = "36"
            Preencher_Fixos(37) = "37"
            Preencher_Fixos(38) = "38"
            Preencher_Fixos(39) = "39"
            Preencher_Fixos(40) = "40"
            Preencher_Fixos(41) = "41"
            Preencher_Fixos(42) = "42"
            Preencher_Fixos(43) = "43"
            Preencher_Fixos(44) = "44"
            Preencher_Fixos(45) = "45"
            Preencher_Fixos(46) = "46"
            Preencher_Fixos(47) = "47"
            Preencher_Fixos(48) = "48"
            Preencher_Fixos(49) = "49"
            Preencher_Fixos(50) = "50"
            Preencher_Fixos(51) = "51"
            Preencher_Fixos(52) = "52"
            Preencher_Fixos(53) = "53"
            Preencher_Fixos(54) = "54"
            ' Callers can tell two cases apart: Nothing means the position is in range but not
            ' accepted, and "" means an error occurred.
            Get_Ocorrencia_BB_240 = Preencher_Fixos(Nr_Posicao)

        Catch Fl As Exception
            Call Trata_Erros(Fl.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod.Name, "")
            Get_Ocorrencia_BB_240 = ""

        End Try
    End Function
    ''' <summary>
    ''' Accepts 2, 3, 5 to 16, 19 to 25, 28, 31 to 39, 44 and 46, plus the isolated high values 72
    ''' and 96 to 98. For example, 4 returns Nothing here although the 240 variant returns "04".
    ''' </summary>
    Public Function Get_Ocorrencia_BB(ByVal Nr_Posicao As Long) As String
        Try

            Dim Preencher_Fixos(100) As String

            Preencher_Fixos(2) = "02"
            Preencher_Fixos(3) = "03"
            Preencher_Fixos(5) = "05"
            Preencher_Fixos(6) = "06"
            Preencher_Fixos(7) = "07"
            Preencher_Fixos(8) = "08"
            Preencher_Fixos(9) = "09"
            Preencher_Fixos(10) = "10"
            Preencher_Fixos(11) = "11"
            Preencher_Fixos(12) = "12"
            Preencher_Fixos(13) = "13"
            Preencher_Fixos(14) = "14"
            Preencher_Fixos(15) = "15"
            Preencher_Fixos(16) = "16"
            Preencher_Fixos(19) = "19"
            Preencher_Fixos(20) = "20"
            Preencher_Fixos(21) = "21"
            Preencher_Fixos(22) = "22"
            Preencher_Fixos(23) = "23"
            Preencher_Fixos(24) = "24"
            Preencher_Fixos(25) = "25"
            Preencher_Fixos(28) = "28"
            Preencher_Fixos(31) = "31"
            Preencher_Fixos(32) = "32"
            Preencher_Fixos(33) = "33"
            Preencher_Fixos(34) = "34"
            Preencher_Fixos(35) = "35"
            Preencher_Fixos(36) = "36"
            Preencher_Fixos(37) = "37"
            Preencher_Fixos(38) = "38"
            Preencher_Fixos(39) = "39"
            Preencher_Fixos(44) = "44"
            Preencher_Fixos(46) = "46"
            ' The slots between 47 and 71 and between 73 and 95 stay Nothing, so only these
            ' isolated high positions yield a code.
            Preencher_Fixos(72) = "72"
            Preencher_Fixos(96) = "96"
            Preencher_Fixos(97) = "97"
            Preencher_Fixos(98) = "98"
            Get_Ocorrencia_BB = Preencher_Fixos(Nr_Posicao)

        Catch Fl As Exception
            Call Trata_Erros(Fl.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod.Name, "")
            Get_Ocorrencia_BB = ""

        End Try
    End Function

End Class
