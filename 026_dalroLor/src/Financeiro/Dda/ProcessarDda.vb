Imports System.IO
Imports System.Text

''' <summary>
''' A DDA remittance in the 400-position layout (frm_Financeiro_DDA_Arquivo_Remessa.GerarDdaLayout400): each bank gives the
''' remittance text of the titles marked on the screen's grid; GerarDda writes it in the screen's folder.
''' </summary>
Public MustInherit Class ProcessarDda

    ''' <summary>The remittance text (header, one detail per marked title, trailer) of the grid's marked titles.</summary>
    Public MustOverride Function ObterTextoRemessa(titulos As DataGridView) As String

    ''' <summary>The file name the remittance is saved as.</summary>
    Protected MustOverride Function ObterNomeArquivo() As String

    ''' <summary>Writes the text in the folder (created when missing); False when there is nothing to write or it fails.</summary>
    Public Function GerarDda(textoRemessa As String, caminho As String) As Boolean
        Try
            If String.IsNullOrWhiteSpace(textoRemessa) OrElse String.IsNullOrWhiteSpace(caminho) Then Return False
            If Not Directory.Exists(caminho) Then Directory.CreateDirectory(caminho)
            File.WriteAllText(Path.Combine(caminho, ObterNomeArquivo()), textoRemessa, Encoding.ASCII)
            MsgBox("Arquivo Remessa gerado com sucesso.", MsgBoxStyle.Information, My.Application.Info.Title)
            Return True
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "frm_Financeiro_DDA_Arquivo_Remessa", Nothing)
            Return False
        End Try
    End Function

    ''' <summary>Text field: upper case, cut or padded with spaces on the right to the size.</summary>
    Protected Shared Function Alfa(valor As Object, tamanho As Integer) As String
        Dim texto As String = If(valor Is Nothing OrElse IsDBNull(valor), "", CStr(valor)).ToUpper()
        Return If(texto.Length > tamanho, texto.Substring(0, tamanho), texto.PadRight(tamanho))
    End Function

    ''' <summary>Numeric field: its digits only, cut or padded with zeros on the left to the size.</summary>
    Protected Shared Function Numero(valor As Object, tamanho As Integer) As String
        Dim texto As String = New String(If(valor Is Nothing OrElse IsDBNull(valor), "", CStr(valor)).Where(Function(c) Char.IsDigit(c)).ToArray())
        Return If(texto.Length > tamanho, texto.Substring(texto.Length - tamanho), texto.PadLeft(tamanho, "0"c))
    End Function

    ''' <summary>An amount in cents, zero-padded to the size.</summary>
    Protected Shared Function Valor(valorCampo As Object, tamanho As Integer) As String
        Dim quantia As Decimal = If(valorCampo Is Nothing OrElse IsDBNull(valorCampo), 0D, CDec(valorCampo))
        Return Numero(CLng(Math.Round(quantia * 100D)), tamanho)
    End Function

    ''' <summary>A date as ddMMyy, zeros when empty.</summary>
    Protected Shared Function Data(valorCampo As Object) As String
        If valorCampo Is Nothing OrElse IsDBNull(valorCampo) OrElse Not IsDate(valorCampo) Then Return "000000"
        Return CDate(valorCampo).ToString("ddMMyy")
    End Function

End Class

''' <summary>
''' Banco Safra's (422) DDA remittance, 400 positions a line: header (0), one detail (1) per marked title of the grid with the
''' supplier's CPF/CNPJ, document, our number, due date, amount and digitable line, trailer (9); every line ends with its
''' sequence number (395-400).
''' </summary>
Public Class Safra400
    Inherits ProcessarDda

    Private Const CodigoBanco As String = "422"
    Private ReadOnly _carteira As Integer

    Public Sub New(carteira As Integer)
        _carteira = carteira
    End Sub

    Protected Overrides Function ObterNomeArquivo() As String
        Return "DDASAFRA" & Format(Date.Now, "yyyyMMddHHmmss") & ".REM"
    End Function

    Public Overrides Function ObterTextoRemessa(titulos As DataGridView) As String
        Dim texto As New StringBuilder()
        Dim sequencia As Integer = 1
        Dim cnpjEmpresa As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "frm_Financeiro_DDA_Arquivo_Remessa", "NR_CNPJCPF", "TBL_EMPRESAS", "CD_EMPRESA = " & CInt(Codigo_Empresa), "", "")

        ' Header
        texto.Append("0" & "1" & Alfa("REMESSA", 7) & "01" & Alfa("DDA", 15) & Numero(cnpjEmpresa, 14) & Numero(_carteira, 6) &
                     Alfa("", 26) & CodigoBanco & Alfa("BANCO SAFRA", 15) & Date.Now.ToString("ddMMyy") & Alfa("", 298) & Numero(sequencia, 6) & vbCrLf)

        Dim quantidade As Integer = 0
        Dim total As Decimal = 0D
        For Each linha As DataGridViewRow In titulos.Rows
            If linha.IsNewRow Then Continue For
            Dim marcado As Object = linha.Cells("X_GEROU_DDA").Value
            If marcado Is Nothing OrElse IsDBNull(marcado) OrElse Not CBool(marcado) Then Continue For

            sequencia += 1
            quantidade += 1
            total += If(IsDBNull(linha.Cells("VL_PARCELA").Value), 0D, CDec(linha.Cells("VL_PARCELA").Value))

            ' Detail: 01 a CPF (11 digits), 02 a CNPJ.
            Dim digitosCpfCnpj As Integer = Numero(linha.Cells("NR_CPFCNPJ_FORNECEDOR").Value, 20).TrimStart("0"c).Length
            texto.Append("1" & If(digitosCpfCnpj <= 11, "01", "02") & Numero(linha.Cells("NR_CPFCNPJ_FORNECEDOR").Value, 14) &
                         Alfa(linha.Cells("DS_FORNECEDOR").Value, 40) & Numero(linha.Cells("NR_BANCO_EMPRESA").Value, 3) &
                         Alfa(linha.Cells("NR_DOCUMENTO").Value, 15) & Alfa(linha.Cells("NR_NOSSO_NUMERO").Value, 20) &
                         Numero(linha.Cells("CD_LANCAMENTO").Value, 10) & Numero(linha.Cells("NR_PARCELA").Value, 3) &
                         Data(linha.Cells("DT_EMISSAO").Value) & Data(linha.Cells("DT_VENCIMENTO").Value) & Valor(linha.Cells("VL_PARCELA").Value, 13) &
                         Numero(linha.Cells("DS_LINHA_DIGITAVEL").Value, 47) & Alfa("", 214) & Numero(sequencia, 6) & vbCrLf)
        Next

        If quantidade = 0 Then Return String.Empty

        sequencia += 1
        ' Trailer
        texto.Append("9" & Numero(quantidade, 6) & Valor(total, 15) & Alfa("", 378) & Numero(sequencia, 6) & vbCrLf)

        Return texto.ToString()
    End Function

End Class
