' Translates a numeric return-occurrence code into its descriptive text by filling a fixed array
' indexed by that code and reading one slot. The table is rebuilt on every call. Any failure is
' reported through Trata_Erros together with the method name, and the function then returns an
' empty string.
Imports jalneMex.Procedures
Imports System.Data.SqlClient
Imports System.Reflection
Imports FirebirdSql.Data.FirebirdClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Imports jalneMex.Report_Designer_milevex
Imports jalneMex.milevex_Procedures


Partial Public Class boleto

    ''' <summary>
    ''' Example: Nr_Posicao 14 returns "14 - PRORROGACAO DE VENCIMENTO". The code 5 falls in a slot
    ''' that is never filled, so it returns Nothing rather than text. The code 150 is out of bounds,
    ''' raises an exception and yields "".
    ''' </summary>
    Public Function Get_Ocorrencia_Citibank(ByVal Nr_Posicao As Long) As String
        '*****************************************************************************
        '* ROTINA USADA PARA BUSCAR O COMPLEMENTO X OCO                              *
        '*****************************************************************************
        Try
            ' Bounds 0 to 100 give 101 slots, so codes above 100 or below 0 fail the lookup.
            Dim Vetor(100) As String

            Vetor(2) = "02 - DEBITO AUTORIZADO"
            Vetor(3) = "03 - SUST. SACADOR/FORMULARIO CONTINUO"
            Vetor(6) = "06 - BAIXADO CONF. INSTRUCOES"
            Vetor(7) = "07 - ALTERACAO DE OCORREN. (BAIXADO)"
            Vetor(10) = "10 - BAIXADO CONF.SOLIC. CLIENTE(COM DEVOLUCAO)"
            Vetor(11) = "11 - TITULOS EM CARTORIO"
            Vetor(12) = "12 - CONFIRMACAO DE ABATIMENTO"
            Vetor(14) = "14 - PRORROGACAO DE VENCIMENTO"
            Vetor(15) = "15 - TITULO PAGO COM CHEQUE"
            Vetor(17) = "17 - LIQUIDADO APOS BAIXA OU LIQ. TITULO N/LOCALIZADO"
            Vetor(18) = "18 - TITULO IRREGULAR - TARIFA COBRADA A MENOR"
            Vetor(19) = "19 - CONFIRMACAO PARA RECEBIMENTO DE INSTRUCAO PROTESTO"
            Vetor(20) = "20 - CONF. RECEB. INSTRUCAO DE SUSTACAO DE PROTESTO"
            Vetor(21) = "21 - T_TULO EM PROT. /OU BAIXADO"
            Vetor(22) = "22 - ALTERACAO DE DADOS (TITULO EM CARTORIO)"
            Vetor(23) = "23 - REMESSA A PROTESTO JA ENVIADA AO CARTORIO"
            Vetor(26) = "26 - INSTRUCAO REJEITADA (DEV. ENTIDADE GERADORA)"
            Vetor(29) = "29 - CARTEIRA DE COBRANCA DE SUST. ENTIDADE"
            Vetor(31) = "31 - ALT. OUTROS DADOS DE ABATIMENTO"
            Vetor(34) = "34 - TITULO BAIXADO JA LIQUIDADO"
            Vetor(51) = "51 - ALTERACAO DE CARTEIRA DE COBRANCA DE SUSTACAO"
            Vetor(52) = "52 - EXCLUSAO DO SACADOR AVALISTA"
            Vetor(53) = "53 - INCLUSAO DO SACADOR AVALISTA"
            Vetor(90) = "90 - TITULO NAO ENTROU NO SISTEMA/EXCL_DO SAC.AVALISTA"


            ' The Long is converted to an array index, and a value too large for that conversion
            ' also ends in the Catch.
            Get_Ocorrencia_Citibank = Vetor(Nr_Posicao)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & MethodBase.GetCurrentMethod().Name, "")
            Get_Ocorrencia_Citibank = ""
        End Try
    End Function

End Class
