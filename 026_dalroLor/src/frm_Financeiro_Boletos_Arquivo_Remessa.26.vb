' Helpers for building a boleto remittance file: one picks a segment discount code from a
' recordset row, one checks the entity and convenio discount settings, and one reads the
' convenio's occurrence command code. They use the form's repositories and the company and branch
' codes.
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports CrystalDecisions.CrystalReports.Engine
Imports Mivorio.Empresarial.Repositorio.Configuracoes
Imports Mivorio.Empresarial.Entities.Cadastros
Imports Mivorio.Empresarial.Repositorio.Tributos
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Entidades

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    Private Function ObterCodigoDescontoSegmentoPBB(ByVal tbDetalhes As ADODB.Recordset, ByVal numeroDiasDesconto As String) As String
        Dim vl_Desconto As Integer = 0
        ' The entity percentage takes precedence, and the current-account percentage is used only
        ' when the entity one is not positive.
        If tbDetalhes.Fields("PR_DESC_BOLETO_ENTIDADE").Value > 0 Then
            ' Because vl_Desconto is an Integer, the product is rounded, so a parcel of 10 at 4%
            ' gives 0.4, rounds to 0 and yields code "0".
            vl_Desconto = tbDetalhes.Fields("VL_PARCELA").Value * (tbDetalhes.Fields("PR_DESC_BOLETO_ENTIDADE").Value / 100)
        ElseIf tbDetalhes.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value > 0 Then
            vl_Desconto = tbDetalhes.Fields("VL_PARCELA").Value * (tbDetalhes.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value / 100)
        End If

        If vl_Desconto <> 0 Then
            ' Code "1" needs both a positive discount and a positive day count; any other nonzero
            ' discount falls through to "3".
            If vl_Desconto > 0 And numeroDiasDesconto > 0 Then
                Return "1"  '1-Valor fixo até a data informada
            Else
                Return "3"  '3-Valor por antecipação dia corrido
            End If
        Else
            Return "0"
        End If

    End Function

    Private Function ValidarPercentualDiaDescontoBoleto(ByVal codigoEntidade As String, ByVal codigoConvenio As String) As Boolean
        Try
            Dim entidade As Entidades.Entidade = _entidadeRepositorio.ObterEntidade(codigoEntidade)
            Dim conta As ContaCorrente = _repositorioFinanceiro.ObterPercentualDiasDescontoBoleto(codigoConvenio)
            ' This returns True when any one of the four settings is zero, and False only when all
            ' four are set.
            If entidade.PercentualDescontoBoleto = 0 OrElse entidade.NumerodiasDescontoBoleto = 0 OrElse _repositorioFinanceiro.BuscaValorDescontoPorConvenio(codigoConvenio, Codigo_Empresa, Codigo_Filial) = 0 OrElse conta.NumeroDiasDescontoBoleto = 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbCrLf, Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
            ' A failed lookup is logged and treated the same as a missing setting.
            Return True
        End Try
    End Function

    Private Function GetCodigoOcorrencia(ByVal baixa As Boolean, ByVal convenio As String) As String
        ' The baixa flag selects which command column is read for this convenio.
        Dim codigoOcorrencia As String = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, IIf(baixa, "CD_COMANDO_BAIXA", "CD_COMANDO_ALTERACAO_VENCIMENTO"), "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & convenio, "", "")

        If codigoOcorrencia = "" Then
            codigoOcorrencia = "00" 'Se nenhum código for informado, seguir o padrão 00 - Remessa
        End If

        ' This pads the code to two digits, so a stored "2" becomes "02".
        Return Format(CDbl(codigoOcorrencia), "00")
    End Function

End Class
