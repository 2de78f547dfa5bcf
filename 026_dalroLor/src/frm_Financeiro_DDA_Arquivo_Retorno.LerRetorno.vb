Imports System.IO

Partial Public Class frm_Financeiro_DDA_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

    ''' <summary>A date of the return as a parameter value; Nothing when the text is no date.</summary>
    Private Function Data_Retorno(ByVal Texto As String) As Object
        If IsDate(Texto) Then Return CDate(Texto)
        Return Nothing
    End Function

    ''' <summary>Adds one read payment to this user's TMP_FINANCEIRO_DDA_RETORNO rows.</summary>
    Private Sub Gravar_Retorno(ByVal Lancamento As String, ByVal Documento As String, ByVal Nome As String, ByVal Nosso_Numero As String,
                               ByVal Vencimento As Object, ByVal Credito As Object, ByVal Valor_Titulo As Double, ByVal Juros As Double,
                               ByVal Desconto As Double, ByVal Valor_Pago As Double, ByVal Ocorrencia As String)
        Dim Colunas As New List(Of String) From {"CD_USUARIO", "CD_LANCAMENTO", "NR_CPFCNPJ_FAVORECIDO", "DS_NOME_FAVORECIDO", "NR_NOSSO_NUMERO",
                                                 "VL_TITULO", "VL_JURO", "VL_DESCONTO", "VL_PAGO", "VL_SALDO", "DS_IDENTIFICACAO_OCORRENCIA"}
        Dim Valores As New List(Of Object) From {CLng(Codigo_Usuario), CLng(Val(Lancamento)), If(Documento, ""), If(Nome, ""), If(Nosso_Numero, ""),
                                                 Valor_Titulo, Juros, Desconto, Valor_Pago, Valor_Titulo - Valor_Pago, If(Ocorrencia, "")}
        If Vencimento IsNot Nothing Then Colunas.Add("DT_VENCIMENTO") : Valores.Add(Vencimento)
        If Credito IsNot Nothing Then Colunas.Add("DT_CREDITO") : Valores.Add(Credito)
        Executar_Consulta("INSERT INTO DBO.TMP_FINANCEIRO_DDA_RETORNO (" & String.Join(", ", Colunas) & ") VALUES (" & Marcadores(Colunas.Count) & ")", Valores.ToArray())
    End Sub

    ''' <summary>
    ''' Reads the bank's return file through the DDA library (clsRetorno.loadRetorno, which picks the
    ''' bank by the file's header) and puts this user's payments in TMP_FINANCEIRO_DDA_RETORNO: the
    ''' bar-code payments (segment J) and the transfers (segment A), keyed by the title's launch code
    ''' the remittance sent as "seu número".
    ''' </summary>
    Private Sub Ler_Retorno(ByVal Ds_Arquivo As String)
        frm_Principal.st_Status.Text = "Aguarde... Lendo Arquivo Retorno."
        Application.DoEvents()

        CnBanco.Execute("DELETE FROM TMP_FINANCEIRO_DDA_RETORNO WHERE (CD_USUARIO =" & Codigo_Usuario & ")")

        Retorno.loadRetorno(File.ReadAllText(Ds_Arquivo), ConexaoBd.CnBanco.ConnectionString)

        If Retorno.lstSegmentoJ IsNot Nothing Then
            For Each Segmento In Retorno.lstSegmentoJ
                Gravar_Retorno(Segmento.SeuNumero, Segmento.NrCpfCnpjCedente, Segmento.NomeCedente, Segmento.NossoNumero,
                               Data_Retorno(Segmento.DataVencimento), Data_Retorno(Segmento.DataPagamento), Segmento.ValorTitulo,
                               Segmento.Juros + Segmento.Multa, Segmento.Desconto, Segmento.ValorPagamento, Segmento.Ocorrencia)
            Next
        End If

        If Retorno.lstSegmentoA IsNot Nothing Then
            For Each Segmento In Retorno.lstSegmentoA
                Gravar_Retorno(Segmento.Credito.SeuNumero, "", "", Segmento.Credito.NossoNumero,
                               Nothing, Data_Retorno(Segmento.Credito.DataRealPagamento), Segmento.Credito.ValorPagamento,
                               0, 0, Segmento.Credito.ValorRealPagamento, Segmento.Ocorrencia)
            Next
        End If

        frm_Principal.st_Status.Text = "Pronto."
    End Sub

End Class
