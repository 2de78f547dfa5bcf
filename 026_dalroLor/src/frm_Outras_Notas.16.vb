' Handles follow-up steps for the note whose code is in lbl_Cod.Text. It rebuilds the note's
' complementary messages from a view and appends ICMS interstate (DIFAL) and FCP totals to the
' observation text, then saves it. It reads status fields, and when no other billed note
' references a linked service order, it cancels that order and removes its kardex rows. Most
' methods build their filters from lbl_Cod.Text, so it must hold a numeric note code before they
' run. Writes go through ConexaoBd.CnBanco or _contexto.
Imports nMivorio.Tools
Imports nMivorio.Utils.Extensions
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.Negocios.Interfaces
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.UI.Formularios
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

#Region "Menssagens Complementares e Difal"


    ''' <summary>
    ''' Regenerates the message rows by deleting and then reinserting them, so running it again
    ''' replaces the rows instead of duplicating them. Errors are passed to Trata_Erros and are not
    ''' rethrown.
    ''' </summary>
    Private Sub Gera_Mensagens()

        Try


            frm_Principal.st_Status.Text = "Aguarde... Gerando Mensagens."
            ' Lets the status bar repaint before the blocking SQL calls below.
            Application.DoEvents()


            ' The delete must run before the insert, or each run would add another copy of the
            ' view's rows.
            Call ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_EMITIDAS_MENSAGENS " &
                                    "WHERE CD_NOTA = " & lbl_Cod.Text)


            Call ConexaoBd.CnBanco.Execute("INSERT INTO " &
                                    "dbo.TBL_NOTAS_EMITIDAS_MENSAGENS(CD_NOTA, CD_MENSAGEM, DS_MENSAGEM) " &
                                    "SELECT                                       " &
                                    "CD_NOTA, CD_MENSAGEM, DS_MENSAGEM FROM " &
                                    "DBO.SEL_GERA_NOTAS_EMITIDAS_MENSAGENS " &
                                    "WHERE CD_NOTA = " & lbl_Cod.Text)


            frm_Principal.st_Status.Text = "Mensagens Geradas com Sucesso."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try

    End Sub
    Private Sub Observacao_DIFAL()
        Try
            ' The marker phrase is the same text appended below, so a note that already has the
            ' DIFAL totals is not extended twice.
            If txt_OBS.Text.IndexOf("Valor total do ICMS Interestadual para a UF de destino") >= 0 Then Exit Sub

            Call Get_Classificacao_Entidade(txt_Entidade.Text, txt_Codigo.Text)

            If Gera_Grupo_Difal_NFe And X_GERA_DIFAL Then


                Dim vFCP As Decimal = 0
                Dim vFCPTexto As String = Busca_Campo_Tabela("", Me.Name, "vFCPUFDest", "SEL_NFE_OUTRAS_NOTAS_TOTAIS_PRODUTOS", "CD_NOTA = " & lbl_Cod.Text)
                ' An empty view value becomes 0. Otherwise the text is converted with CDbl and
                ' stored in the Decimal.
                vFCP = IIf(String.IsNullOrEmpty(vFCPTexto), 0, CDbl(vFCPTexto))

                If CDbl(TbNotaEmitida.Fields("VL_ICMS_TOTAL_UF_DEST").Value) > 0 Then
                    ' Format "0.00" has no thousands separator, so the Replace only swaps the
                    ' decimal comma. For example, 12.5 formatted under a comma-decimal culture
                    ' gives "12,50", which becomes "12.50". The remitter total is appended on a
                    ' new line.
                    txt_OBS.Text = Trim(txt_OBS.Text) & " Valor total do ICMS Interestadual para a UF de destino: " & Replace(Format(CDbl(TbNotaEmitida.Fields("VL_ICMS_TOTAL_UF_DEST").Value), "0.00"), ",", ".") & vbCrLf &
                    "Valor total do ICMS Interestadual para a UF do remetente: " & Replace(Format(CDbl(TbNotaEmitida.Fields("VL_ICMS_TOTAL_UF_REMET").Value), "0.00"), ",", ".")
                End If

                If vFCP > 0 Then
                    ' The FCP line is appended independently of the destination total, so it can
                    ' appear even when VL_ICMS_TOTAL_UF_DEST is 0.
                    txt_OBS.Text = Trim(txt_OBS.Text) & " Valor do ICMS relativo Fundo Combate Pobreza (FCP) da UF destino: " & Replace(Format(CDbl(vFCP), "0.00"), ",", ".")
                End If

                ' Single quotes are doubled so the observation text stays a valid SQL string
                ' literal.
                Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET DS_OBS = '" & Replace(Trim(txt_OBS.Text), "'", "''") & "' " &
                                                   "WHERE CD_NOTA = " & lbl_Cod.Text)

                GravarMD5($"CD_NOTA = {lbl_Cod.Text}", "TBL_NOTAS_EMITIDAS")

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Função responsável por consultar o status de lançamento da nota
    ''' </summary>
    Private Function ConsultarStatusLancamentoDocumento() As EStatusLancamento

        Try

            ' The stored CD_STATUS is converted to EStatusLancamento, with Normal passed as the
            ' fallback argument. Exceptions are logged and then rethrown so the caller sees the
            ' failure.
            Return Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_NOTAS_EMITIDAS", "CD_NOTA = " & lbl_Cod.Text).ToInt().ToEnum(Of EStatusLancamento)(EStatusLancamento.Normal).Value

        Catch ex As Exception
            Call TratarException(ex, System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
            Throw
        End Try

    End Function

#Region "ORDEM DE SERVIÇO"
    ''' <summary>
    ''' Função responsável por cancelar a OS vinculada a nota fiscal de saída de serviço.
    ''' </summary>
    Private Sub CancelarOrdemServicoVinculada()

        ' If no row matches, outraNota is Nothing, the ?. operators yield two empty codes, and the
        ' method exits at the next check.
        Dim outraNota = _contexto.BuscarTodosRegistros(Of Tabelas.OutrasNotasEmitidas)(Function(x) x.Codigo = CInt(lbl_Cod.Text)).FirstOrDefault()

        Dim codigoOSEntrada = outraNota?.CodigoOrdemServicoEntrada
        Dim codigoOSSaida = outraNota?.CodigoOrdemServico

        If Not codigoOSEntrada.HasValue AndAlso Not codigoOSSaida.HasValue Then Exit Sub

        'verifica se possui outra nota em que a Os seja a mesma, se existir nao realiza o processo de cancelamento da OS
        If codigoOSEntrada.HasValue AndAlso PossuiOutraNotaFaturadaParaOs(codigoOSEntrada.Value) Then Exit Sub

        ' Cancellation is skipped entirely if either linked order is still referenced by another
        ' billed note.
        If codigoOSSaida.HasValue AndAlso PossuiOutraNotaFaturadaParaOs(codigoOSSaida.Value) Then Exit Sub

        If codigoOSEntrada.HasValue Then
            ExecutarCancelamentoOrdemServico(codigoOSEntrada.Value)
        End If

        ' GetValueOrDefault returns 0 when there is no entry order. When both codes are equal,
        ' this check stops the same order from being cancelled twice.
        If codigoOSSaida.HasValue AndAlso codigoOSSaida.Value <> codigoOSEntrada.GetValueOrDefault() Then
            ExecutarCancelamentoOrdemServico(codigoOSSaida.Value)
        End If

    End Sub

    Private Function PossuiOutraNotaFaturadaParaOs(ByVal codigoOS As Integer) As Boolean

        ' Matches other notes with status 2 that point at the order through either column. The
        ' current note is excluded by its code.
        Return _contexto.
            BuscarTodosRegistros(Of Tabelas.OutrasNotasEmitidas)(Function(x) (x.CodigoOrdemServicoEntrada = codigoOS OrElse x.CodigoOrdemServico = codigoOS) AndAlso x.Status = 2 AndAlso x.Codigo <> CInt(lbl_Cod.Text)).Any()

    End Function

    Private Sub ExecutarCancelamentoOrdemServico(ByVal codigoOS As Integer)

        ' The same origin and launch filter is reused for all four kardex deletes.
        Dim where As String = " WHERE CD_ORIGEM = 48 AND CD_LANCAMENTO = " & codigoOS

        'Atualiza o status da OS para cancelada
        _contexto.ExecutarComando("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 4 WHERE CD_ORDEM = " & codigoOS)
        'Deleta o(s) registro(s) do Kardex Custo
        _contexto.ExecutarComando("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO" & where)
        'Deleta o(s) registro(s) do Kardex Estoque
        _contexto.ExecutarComando("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE" & where)
        'Deleta o(s) registro(s) do Kardex Estoque Lotes
        _contexto.ExecutarComando("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES" & where)
        'Deleta o(s) registro(s) do Kardex Estoque Almoxarifado
        _contexto.ExecutarComando("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO" & where)

    End Sub

#End Region

    Private Function DocumentoOrigem() As Integer?

        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQueryGerador(Of Mivorio.Empresarial.Dominio.Entidades.NotasEmitidas)(Convert.ToInt32(lbl_Cod.Text)).cdOrigemDados

    End Function

    Private Function DocumentoStatusNfeRetorno() As Integer?

        ' Unlike the two sibling functions, a missing status here is returned as 0 instead of
        ' Nothing.
        Return If(RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQueryGerador(Of Mivorio.Empresarial.Dominio.Entidades.NotasEmitidas)(Convert.ToInt32(lbl_Cod.Text)).cdStatusNfeRetorno, 0)

    End Function

    Private Function DocumentoStatus() As Integer?

        ' Each of these three functions loads the note again through the repository rather than
        ' sharing one lookup.
        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQueryGerador(Of Mivorio.Empresarial.Dominio.Entidades.NotasEmitidas)(Convert.ToInt32(lbl_Cod.Text)).cdStatus

    End Function

    Private Function Verifica_Itens() As Boolean

        Dim ResultadoInver As Boolean = False

        ' The text is implicitly converted for the comparison. The result is True when the note
        ' total is zero or negative, so "0" returns True.
        If ed_VlTotalNF.Text <= 0 Then

            ResultadoInver = True
        End If

        Return ResultadoInver

    End Function


#End Region
End Class
