''' <summary>
''' Fixed values of the bank-slip rules and of the messages of this library.
''' </summary>
Public Module Constantes

    ' Bank codes that select the check-digit rule of CN_DV.
    Public Const Cb_Bradesco As String = "237"
    Public Const Cb_Caixa As String = "104"
    Public Const Cb_Itau As String = "341"
    Public Const Cb_Sicredi As String = "748"
    Public Const Campo_Livre_Banrisul As String = "041"

    ' Due-date factor: days since 07/10/1997, four digits.
    Public Const Nome_Campo_Fator_Vencimento As String = "0000"
    ' Digitable line: three fields with their digits, the general digit, factor and value (47
    ' digits). The dots are escaped: a bare "." in a mask is the culture's decimal separator.
    Public Const Alfa_Linha_Digitavel_BB As String = "00000\.00000 00000\.000000 00000\.000000 0 00000000000000"

    Public Const sFim_Linha As String = vbNewLine
    Public Const Mensagem_e_Funcao As String = vbNewLine & "Natureza do Evento: "
    Public Const Erro_Mensagem As String = vbNewLine & "Natureza do Evento: "
    Public Const Simbolo_Barra_Euclydiana As String = " / "
    Public Const Provider_Msg_Registro_Invalido As String = "!Registro Inválido."
    ' Wallet look-up of the screens: the code is appended; the description comes back as DESCRICAO.
    Public Const Cmd_Sql_Carteira As String = "SELECT CODIGO_CARTEIRA, DESCRICAO FROM TAB_CARTEIRAS WHERE CODIGO_CARTEIRA = "
    Public Const Cmp_Pesq_Des_Generico As String = "DESCRICAO"
    Public Const sBD_DATE_FORMAT As String = "yyyy-MM-dd"

End Module
