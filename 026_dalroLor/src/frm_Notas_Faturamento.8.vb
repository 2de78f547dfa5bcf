' Generates receivable payments for the current invoice and computes and stores a 32-character key
' for it. Payment generation recalculates PIS/Cofins retention, then builds a fresh payment
' service bound to the code in txt_Codigo. That service either runs the automatic path or
' generates payments directly. The key path reads one row of SEL_NOTAS_FATURAMENTO for
' Codigo_Pesquisado and zero-pads each field to a fixed width. It then joins the fields through
' gerarRegistroMD5 into Get_MD5 and writes the first 32 characters back to TBL_NOTAS_FATURAMENTO.
' Both paths report errors to Trata_Erros instead of rethrowing them.
Imports calviFen.IntegracaoContabil.Repositorio
Imports Mivorio.Empresarial.Bibliotecas.Arquivo
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports System.Transactions
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Biblioteca
Imports System.Web.UI.WebControls
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Entities.Faturamento.Adaptadores
Imports ADODB
Imports Mivorio.Empresarial.Entities.Faturamento.ValueObjects
Imports calviFen.IntegracaoContabil.Entities
Imports System.Numerics
Imports Mivorio.Empresarial.Entities.Faturamento.AdaptadoresContabil
Imports Mivorio.DeclaracaoImportacao
Imports Mivorio.Empresarial.BD
Imports nMivorio.TabOrder.Entities
Imports Mivorio.Empresarial.Entities.CondicoesPagamento
Imports Mivorio.Empresarial.Entities.Faturamento.Repositorios
Imports dalroLor.Arquivo
Imports Mivorio.Empresarial.Entities
Imports dalroLor.EnumsConhecimento
Imports nMivorio.ServicosBancarios.Entities
Imports nMivorio.ServicosBancarios
Imports Mivorio.Empresarial.Design.ViewModels.Tabelas
Imports Mivorio.Planilhas
Imports Mivorio.Empresarial.Repositorio.Base
Imports BancosEntities = nMivorio.ServicosBancarios.Entities
Imports Mivorio.Empresarial.Repositorio.FilialRepositorio
Imports Mivorio.Empresarial.CTeCte21.XML.Dominio
Imports Mivorio.Empresarial.IntegracaoTalroLix.CardapioWeb
Imports Mivorio.Empresarial.IntegracaoTalroLix.Adaptador
Imports Mivorio.Empresarial.CTeCte21.XML.Enums
Imports Mivorio.Empresarial.ViewModels
Imports nMivorio.Feed.Read
Imports Mivorio.Empresarial.Repositorio.Execoes

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    Private Sub GerarPagamentoAutomaticamente(validarGeracaoAutomatica As Boolean, Optional faturando As Boolean = False)
        Try
            ' Retention is recalculated on every call, ahead of either generation path.
            CalcularRetencaoPisCofins()
            ' A new service replaces _lancamentoServico on each call, tied to billing origin,
            ' receivable type and the code in txt_Codigo.
            _lancamentoServico = New Mivorio.Empresarial.Negocios.Faturamento.PagamentoLancamentoServico(OrigemPagamento.Faturamento, TipoPagamento.Receber, txt_Codigo.Text)

            ' The faturando flag only reaches the automatic path; GerarPagamento ignores it.
            If validarGeracaoAutomatica Then
                _lancamentoServico.GerarPagamentoAutomaticamente(faturando)
            Else
                _lancamentoServico.GerarPagamento()
            End If
        Catch ex As Mivorio.Empresarial.Entities.Excecoes.ValorMinimoPermitidoParcelaExcecao
            ' When an installment falls below the allowed minimum, payments already recorded under
            ' billing origin for this invoice are removed. If no invoice matches the code, nothing
            ' is removed, but the error is still reported.
            Dim notaFaturamento As NotaFiscal = _faturamentoServicoBusca.ObterNotaFiscal(txt_Codigo.Text)

            If notaFaturamento IsNot Nothing Then
                _repositorioFaturamento.RemoverPagamentos(OrigemPagamento.Faturamento, notaFaturamento.Codigo)
            End If

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        Catch ex As Exception
            ' Other exceptions are only reported, and any payments already created stay in place.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub atualizarNrChaveNfe()
        Dim cmd As Recordset = Nothing
        Try
            cmd = New Recordset
            Dim CnpjFilial As String = _filialRepositorio.RetornarCnpjFilial(Codigo_Empresa, Codigo_Filial)

            Dim stringDeExecucao As String = "SELECT NR_CPFCNPJ_CLIENTE, NR_DOCUMENTO, VL_TOTAL, VL_BASE_ICMS, VL_ICMS, FORMAT(DT_EMISSAO, 'yyyyMMdd') AS DT_EMISSAO" +
                                             " FROM SEL_NOTAS_FATURAMENTO" +
                                             " WHERE (CD_LANCAMENTO = ?)"
            Dim comandoConsulta As New ADODB.Command
            comandoConsulta.ActiveConnection = CnBanco
            comandoConsulta.CommandText = stringDeExecucao
            ' CInt throws if Codigo_Pesquisado is not numeric; the catch below reports that.
            comandoConsulta.Parameters.Append(comandoConsulta.CreateParameter("CD_LANCAMENTO", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, , CInt(Codigo_Pesquisado)))
            If cmd.State = 1 Then cmd.Close()
            cmd.Open(comandoConsulta, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

            Dim nrChave As String
            ' Each field is stripped of punctuation and left-padded before hashing. For example,
            ' the CNPJ "12.345.678/0001-90" becomes "12345678000190" at 14 digits, and an amount
            ' whose text is "1.234,50" becomes "123450", padded to "000000123450". The amount text
            ' follows the value's ToString, so formatting affects the key.
            nrChave = Mid(gerarRegistroMD5({PreencherComZerosEsquerda(cmd.Fields("NR_CPFCNPJ_CLIENTE").Value.ToString.Replace("/", "").Replace(".", "").Replace("-", ""), 14),
                                            PreencherComZerosEsquerda(cmd.Fields("NR_DOCUMENTO").Value, 9),
                                            PreencherComZerosEsquerda(cmd.Fields("VL_TOTAL").Value.ToString.Replace(".", "").Replace(",", ""), 12),
                                            PreencherComZerosEsquerda(cmd.Fields("VL_BASE_ICMS").Value.ToString.Replace(".", "").Replace(",", ""), 12),
                                            PreencherComZerosEsquerda(cmd.Fields("VL_ICMS").Value.ToString.Replace(".", "").Replace(",", ""), 12),
                                            PreencherComZerosEsquerda(cmd.Fields("DT_EMISSAO").Value.ToString.Replace("/", ""), 8),
                                            PreencherComZerosEsquerda(CnpjFilial.ToString.Replace("/", "").Replace(".", "").Replace("-", ""), 14)}), 1, 32)

            stringDeExecucao = "UPDATE TBL_NOTAS_FATURAMENTO SET NR_CHAVE_NFE = ? WHERE CD_LANCAMENTO = ?"

            Dim comandoAtualizacao As New ADODB.Command
            comandoAtualizacao.ActiveConnection = CnBanco
            comandoAtualizacao.CommandText = stringDeExecucao
            ' ADODB binds parameters by position, so they are appended in the same order as the ?
            ' placeholders: key first, code second.
            comandoAtualizacao.Parameters.Append(comandoAtualizacao.CreateParameter("NR_CHAVE_NFE", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 32, nrChave))
            comandoAtualizacao.Parameters.Append(comandoAtualizacao.CreateParameter("CD_LANCAMENTO", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, , CInt(Codigo_Pesquisado)))
            comandoAtualizacao.Execute()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        Finally
            ' Closes the recordset on success and failure alike, provided it was opened.
            If cmd IsNot Nothing AndAlso cmd.State = 1 Then cmd.Close()
        End Try
    End Sub

    Public Function PreencherComZerosEsquerda(texto As String, tamanho As UInteger) As String
        ' PadLeft only adds zeros; text already longer than tamanho is returned whole, so it
        ' widens the concatenated string rather than being cut.
        texto = texto.PadLeft(tamanho, "0"c).ToString()
        Return texto
    End Function

    Private Function gerarRegistroMD5(Arr() As String) As String
        Dim i As Integer
        Dim strLinha As String = ""
        ' Fields are joined in array order with no separator, so reordering the array changes the
        ' hash.
        For i = 0 To Arr.Length - 1
            strLinha = strLinha + Arr(i)
        Next
        gerarRegistroMD5 = Get_MD5(strLinha)
    End Function
End Class
