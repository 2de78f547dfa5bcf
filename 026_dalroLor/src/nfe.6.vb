' Reads a return file written by a web-service call, parses it into status, protocol and version
' data, and writes that data onto the invoice row that belongs to the calling screen. Callers pass
' a screen number (Nr_Tela_NFe); each number picks a table, TBL_NOTAS_EMITIDAS keyed by CD_NOTA or
' TBL_NOTAS_FATURAMENTO keyed by CD_LANCAMENTO, and the form control whose text holds the key.
' AtualizarDadosCabecalhoConsultaGoias drives the flow: parse, validate, header update, status
' update, the optional CD_STATUS change, a message, the stored result, the observation cleanup and
' finally GravarMD5NFE. The file path comes from RetornarCaminhoDoArquivo, which picks a folder
' from the service name and screen number.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios

Partial Public Class nfe

    Private Sub AtualizarDadosCabecalhoConsultaGoias(Ds_WebService As String, Nr_Tela_NFe As Integer)

        ' The parsed result feeds every later step, so a missing or unreadable file stops the
        ' method before any database write.
        Dim result = Mivorio.Empresarial.Negocios.Faturamento.NotaVenda.RetornoConsultaNfeConversaoServico.ParsearArquivo(RetornarCaminhoDoArquivo(Ds_WebService, Nr_Tela_NFe))

        ' Validation runs before any update. The CInt conversion means a status code that is not
        ' numeric text raises here, before the database is touched.
        Validar_Status_Retorno_NFe(CInt(result.CodigoStatus), result.Motivo)
        ' sql stays empty for screen numbers with no case below, such as 9, 17 or 18, so those
        ' screens skip the header update.
        Dim sql As String = ""

        Select Case Nr_Tela_NFe

            Case 0 ' frm_Outras_Notas
                ' Numeric values such as TpAmb are written bare, while text and dates are put
                ' inside single quotes as they come from the parsed result. The key comes from the
                ' form label's current text, so the form must be loaded and showing the right
                ' record.
                sql = $"UPDATE DBO.TBL_NOTAS_EMITIDAS 
                SET NR_AMBIENTE_NFE   = {result.TpAmb},
                    DS_VERSAO_NFE     = '{result.VerAplic}',
                    DT_PROTOCOLO_NFE  = '{result.DtProtocolo}',
                    NR_PROTOCOLO_NFE  = '{result.NumeroProtocolo}',
                    DS_DIGEST_VALUE_NFE = '{result.DigVal}'
                WHERE CD_NOTA = {frm_Outras_Notas.lbl_Cod.Text}"

            Case 1 ' frm_Notas_Faturamento
                sql = $"UPDATE DBO.TBL_NOTAS_FATURAMENTO 
                SET NR_AMBIENTE_NFE   = {result.TpAmb},
                    DS_VERSAO_NFE     = '{result.VerAplic}',
                    DT_PROTOCOLO_NFE  = '{result.DtProtocolo}',
                    NR_PROTOCOLO_NFE  = '{result.NumeroProtocolo}',
                    DS_DIGEST_VALUE_NFE = '{result.DigVal}'
                WHERE CD_LANCAMENTO = {frm_Notas_Faturamento.lbl_Cod.Text}"

            Case 2 ' frm_Pedidos_Faturamento_Agrupado
                sql = $"UPDATE DBO.TBL_NOTAS_FATURAMENTO 
                SET NR_AMBIENTE_NFE   = {result.TpAmb},
                    DS_VERSAO_NFE     = '{result.VerAplic}',
                    DT_PROTOCOLO_NFE  = '{result.DtProtocolo}',
                    NR_PROTOCOLO_NFE  = '{result.NumeroProtocolo}',
                    DS_DIGEST_VALUE_NFE = '{result.DigVal}'
                WHERE CD_LANCAMENTO = {frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text}"

            Case 6 ' frm_Notas_Faturamento_Dinamico
                sql = $"UPDATE DBO.TBL_NOTAS_FATURAMENTO 
                SET NR_AMBIENTE_NFE   = {result.TpAmb},
                    DS_VERSAO_NFE     = '{result.VerAplic}',
                    DT_PROTOCOLO_NFE  = '{result.DtProtocolo}',
                    NR_PROTOCOLO_NFE  = '{result.NumeroProtocolo}',
                    DS_DIGEST_VALUE_NFE = '{result.DigVal}'
                WHERE CD_LANCAMENTO = {frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text}"

            Case 8 ' frm_Notas_Faturamento
                ' Screen 8 writes to the same row as screen 1, but its file is read from the NFCom
                ' folder chosen by RetornarCaminhoDoArquivo.
                sql = $"UPDATE DBO.TBL_NOTAS_FATURAMENTO 
                SET NR_AMBIENTE_NFE   = {result.TpAmb},
                    DS_VERSAO_NFE     = '{result.VerAplic}',
                    DT_PROTOCOLO_NFE  = '{result.DtProtocolo}',
                    NR_PROTOCOLO_NFE  = '{result.NumeroProtocolo}',
                    DS_DIGEST_VALUE_NFE = '{result.DigVal}'
                WHERE CD_LANCAMENTO = {frm_Notas_Faturamento.lbl_Cod.Text}"

            Case 10 ' frm_Pedidos_Faturamento_Agrupado
                sql = $"UPDATE DBO.TBL_NOTAS_EMITIDAS 
                SET NR_AMBIENTE_NFE   = {result.TpAmb},
                    DS_VERSAO_NFE     = '{result.VerAplic}',
                    DT_PROTOCOLO_NFE  = '{result.DtProtocolo}',
                    NR_PROTOCOLO_NFE  = '{result.NumeroProtocolo}',
                    DS_DIGEST_VALUE_NFE = '{result.DigVal}'
                WHERE CD_NOTA = {frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text}"

            Case 13 '   frm_Outras_Notas_Dinamico
                sql = $"UPDATE DBO.TBL_NOTAS_EMITIDAS 
                SET NR_AMBIENTE_NFE   = {result.TpAmb},
                    DS_VERSAO_NFE     = '{result.VerAplic}',
                    DT_PROTOCOLO_NFE  = '{result.DtProtocolo}',
                    NR_PROTOCOLO_NFE  = '{result.NumeroProtocolo}',
                    DS_DIGEST_VALUE_NFE = '{result.DigVal}'
                WHERE CD_NOTA = {frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text}"

            Case 14 ' frm_Orcamentos
                sql = $"UPDATE DBO.TBL_NOTAS_FATURAMENTO 
                SET NR_AMBIENTE_NFE   = {result.TpAmb},
                    DS_VERSAO_NFE     = '{result.VerAplic}',
                    DT_PROTOCOLO_NFE  = '{result.DtProtocolo}',
                    NR_PROTOCOLO_NFE  = '{result.NumeroProtocolo}',
                    DS_DIGEST_VALUE_NFE = '{result.DigVal}'
                WHERE CD_LANCAMENTO = {frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text}"

            Case 15 '   frm_Orcamentos
                sql = $"UPDATE DBO.TBL_NOTAS_EMITIDAS 
                SET NR_AMBIENTE_NFE   = {result.TpAmb},
                    DS_VERSAO_NFE     = '{result.VerAplic}',
                    DT_PROTOCOLO_NFE  = '{result.DtProtocolo}',
                    NR_PROTOCOLO_NFE  = '{result.NumeroProtocolo}',
                    DS_DIGEST_VALUE_NFE = '{result.DigVal}'
                WHERE CD_NOTA = {frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text}"

            Case 16 ' frm_Notas_Faturamento_Simplificado

                sql = $"UPDATE DBO.TBL_NOTAS_FATURAMENTO 
                SET NR_AMBIENTE_NFE   = {result.TpAmb},
                    DS_VERSAO_NFE     = '{result.VerAplic}',
                    DT_PROTOCOLO_NFE  = '{result.DtProtocolo}',
                    NR_PROTOCOLO_NFE  = '{result.NumeroProtocolo}',
                    DS_DIGEST_VALUE_NFE = '{result.DigVal}'
                WHERE CD_LANCAMENTO = {frm_Notas_Faturamento_Simplificado.txt_Codigo.Text}"
            ' Unlisted screen numbers fall through with sql left empty.
            Case Else

        End Select
        ' Guards against running an empty command for screens that have no header update.
        If Not String.IsNullOrWhiteSpace(sql) Then
            _contextoBase.ExecutarComando(sql)
        End If

        ' Screen 18 is handled apart from the others: it gets no header update, and it stores the
        ' fixed code 101 instead of the parsed code, keyed by
        ' frm_Orcamentos_Balcao.Cod_LancamentoNFVenda.
        If Nr_Tela_NFe = 18 Then
            _contextoBase.ExecutarComando($"UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = 101 WHERE CD_LANCAMENTO = {frm_Orcamentos_Balcao.Cod_LancamentoNFVenda}")
        Else
            ' Same screen-to-table mapping as the header update. Here only CD_STATUS_NFE_RETORNO
            ' is set, from the parsed code.
            Select Case Nr_Tela_NFe

                Case 0 ' frm_Outras_Notas
                    _contextoBase.ExecutarComando($"UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_STATUS_NFE_RETORNO = {result.CodigoStatus} WHERE CD_NOTA = {frm_Outras_Notas.lbl_Cod.Text}")
                Case 1 ' frm_Notas_Faturamento
                    _contextoBase.ExecutarComando($"UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = {result.CodigoStatus} WHERE CD_LANCAMENTO = {frm_Notas_Faturamento.lbl_Cod.Text}")
                Case 2 ' frm_Pedidos_Faturamento_Agrupado
                    _contextoBase.ExecutarComando($"UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = {result.CodigoStatus} WHERE CD_LANCAMENTO = {frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text}")
                Case 6 '   frm_Notas_Faturamento_Dinamico
                    _contextoBase.ExecutarComando($"UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = {result.CodigoStatus} WHERE CD_LANCAMENTO = {frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text}")
                Case 8 '   frm_Notas_Faturamento
                    _contextoBase.ExecutarComando($"UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = {result.CodigoStatus} WHERE CD_LANCAMENTO = {frm_Notas_Faturamento.lbl_Cod.Text}")
                Case 10 '   frm_Pedidos_Faturamento_Agrupado
                    _contextoBase.ExecutarComando($"UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_STATUS_NFE_RETORNO = {result.CodigoStatus} WHERE CD_NOTA = {frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text}")
                Case 13 '   frm_Outras_Notas_Dinamico
                    _contextoBase.ExecutarComando($"UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_STATUS_NFE_RETORNO = {result.CodigoStatus} WHERE CD_NOTA = {frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text}")
                Case 14 '   frm_Orcamentos
                    _contextoBase.ExecutarComando($"UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = {result.CodigoStatus} WHERE CD_LANCAMENTO = {frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text}")
                Case 15 '   frm_Orcamentos
                    _contextoBase.ExecutarComando($"UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_STATUS_NFE_RETORNO = {result.CodigoStatus} WHERE CD_NOTA = {frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text}")
                Case 16 ' frm_Notas_Faturamento_Simplificado
                    _contextoBase.ExecutarComando($"UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = {result.CodigoStatus} WHERE CD_LANCAMENTO = {frm_Notas_Faturamento_Simplificado.txt_Codigo.Text}")

                Case Else
            End Select
        End If

        ' Runs after the return code is stored. It changes CD_STATUS only for screens 0, 1 and 16.
        AlterarStatusNotaDenegada(CInt(result.CodigoStatus), Nr_Tela_NFe)

        Dim msg = $"Situação Atual {result.CodigoStatus} {result.Motivo}"
        ' A message box appears only for a positive code on a screen outside the listed set. For
        ' example, code 100 on screen 1 shows nothing, because 100 is excluded. Code 204 on screen
        ' 0 is above 112, so a critical box appears unless _devolucaoRapida is set. Screen 2 never
        ' gets a box.
        If CDbl(result.CodigoStatus) > 0 AndAlso
            Not {2, 6, 10, 14, 15, 17, 18, 8, 9}.Contains(Nr_Tela_NFe) Then
            ' Codes from 1 to 112, other than 100 and 103, get an information box. Codes above 112
            ' get a critical box.
            If CDbl(result.CodigoStatus) <= 112 Then
                If Not {100, 103}.Contains(CInt(result.CodigoStatus)) Then
                    MsgBox(msg, MsgBoxStyle.Information, My.Application.Info.Title)
                End If
            Else
                If _devolucaoRapida = False Then
                    MsgBox(msg, MsgBoxStyle.Critical, My.Application.Info.Title)
                End If

            End If
        End If

        ' The message and code are kept in these members for callers whether or not a box was
        ' shown.
        Retorno_WS_Envio = msg
        Cd_Status_Retorno_WS_Envio = result.CodigoStatus
        AtualizarObservacaoNota(Ds_WebService, Nr_Tela_NFe)

        ' Called last, after every write this method makes to the row.
        GravarMD5NFE(Nr_Tela_NFe)
    End Sub
    ''' <summary>
    ''' Codes 301, 302 and 303 set CD_STATUS to 4. Any other code, or any screen other than 0, 1 or
    ''' 16, leaves the row untouched. This write goes through ConexaoBd.CnBanco, not _contextoBase.
    ''' </summary>
    Private Sub AlterarStatusNotaDenegada(retorno As Integer, Nr_Tela_NFe As Long)
        If {301, 302, 303}.Contains(retorno) Then
            Select Case Nr_Tela_NFe
                Case 0
                    ConexaoBd.CnBanco.Execute($"UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_STATUS = 4 WHERE CD_NOTA = {frm_Outras_Notas.lbl_Cod.Text}")
                Case 1, 16
                    ' Screens 1 and 16 share the table, and the key source is chosen inline:
                    ' screen 16 reads txt_Codigo from frm_Notas_Faturamento_Simplificado, screen 1
                    ' reads lbl_Cod.
                    ConexaoBd.CnBanco.Execute($"UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS = 4 WHERE CD_LANCAMENTO = {If(Nr_Tela_NFe = 16, frm_Notas_Faturamento_Simplificado.txt_Codigo.Text, frm_Notas_Faturamento.lbl_Cod.Text)}")
                Case Else
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Each If is checked separately, so one screen number can run more than one call. Screen 16
    ''' matches twice: once on TBL_NOTAS_FATURAMENTO through frm_Notas_Faturamento_Simplificado, and
    ''' once on TBL_NOTAS_EMITIDAS through frm_Orcamentos_Cancelar_Dados_Automaticos. Screens 8 and
    ''' 9 match none.
    ''' </summary>
    Private Sub GravarMD5NFE(nr_Tela_NFe As Long)

        If nr_Tela_NFe = 0 Then ' frm_Outras_Notas
            ' GravarMD5 takes a where clause built from the form key, then the table name, then an
            ' empty string.
            Procedures.GravarMD5($"CD_NOTA        = {frm_Outras_Notas.lbl_Cod.Text}", "TBL_NOTAS_EMITIDAS", "")
        End If

        If nr_Tela_NFe = 1 Then ' frm_Notas_Faturamento
            Procedures.GravarMD5($"CD_LANCAMENTO  = {frm_Notas_Faturamento.lbl_Cod.Text}", "TBL_NOTAS_FATURAMENTO", "")
        End If

        If nr_Tela_NFe = 16 Then ' frm_Notas_Faturamento_Simplificado
            Procedures.GravarMD5($"CD_LANCAMENTO = {frm_Notas_Faturamento_Simplificado.txt_Codigo.Text}", "TBL_NOTAS_FATURAMENTO", "")
        End If

        If nr_Tela_NFe = 2 Then ' frm_Pedidos_Faturamento_Agrupado
            Procedures.GravarMD5($"CD_LANCAMENTO  = {frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text}", "TBL_NOTAS_FATURAMENTO", "")
        End If

        If nr_Tela_NFe = 14 Then ' frm_Orcamentos
            Procedures.GravarMD5($"CD_LANCAMENTO = {frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text}", "TBL_NOTAS_FATURAMENTO", "")
        End If

        If nr_Tela_NFe = 6 Then '   frm_Notas_Faturamento_Dinamico
            Procedures.GravarMD5($"CD_LANCAMENTO  = {frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text}", "TBL_NOTAS_FATURAMENTO", "")
        End If

        If nr_Tela_NFe = 10 Then ' frm_Pedidos_Faturamento_Agrupado
            Procedures.GravarMD5($"CD_NOTA       = {frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text}", "TBL_NOTAS_EMITIDAS", "")
        End If

        If nr_Tela_NFe = 13 Then '   frm_Outras_Notas_Dinamico
            Procedures.GravarMD5($"CD_NOTA       = {frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text}", "TBL_NOTAS_EMITIDAS", "")
        End If

        If nr_Tela_NFe = 15 Then '   frm_Orcamentos
            Procedures.GravarMD5($"CD_NOTA       = {frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text}", "TBL_NOTAS_EMITIDAS", "")
        End If

        If nr_Tela_NFe = 16 Then ' frm_Notas_Faturamento_Simplificado | frm_Orcamentos_Cancelar_Dados_Automaticos
            Procedures.GravarMD5($"CD_NOTA       = {frm_Orcamentos_Cancelar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text}", "TBL_NOTAS_EMITIDAS", "")
        End If

        If nr_Tela_NFe = 17 Then ' frm_Notas_Faturamento_Simplificado | frm_Orcamentos_Cancelar_Dados_Automaticos
            Procedures.GravarMD5($"CD_LANCAMENTO = {frm_Orcamentos_Cancelar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text}", "TBL_NOTAS_FATURAMENTO", "")
        End If

        ' Screen 18 uses the same key as the status update above,
        ' frm_Orcamentos_Balcao.Cod_LancamentoNFVenda.
        If nr_Tela_NFe = 18 Then
            Procedures.GravarMD5($"CD_LANCAMENTO = {frm_Orcamentos_Balcao.Cod_LancamentoNFVenda}", "TBL_NOTAS_FATURAMENTO", "")
        End If

    End Sub
    Private Function RetornarCaminhoDoArquivoRetornoDaNfcom() As String
        ' Builds the same path that RetornarCaminhoDoArquivo gives for screens 8 and 9 outside the
        ' CCe and MDe cases.
        Return $"{My.Application.Info.DirectoryPath}\NFCom\Retorno_WS_{Variaveis.Codigo_Usuario}.xml"

    End Function
    ''' <summary>
    ''' The file name joins the application folder, a subfolder and the current user code, for
    ''' example ...\CCe\Retorno_WS_&lt;user&gt;.xml. The service name is matched exactly, so any
    ''' other spelling falls to Case Else.
    ''' </summary>
    Private Function RetornarCaminhoDoArquivo(Ds_WebService As String, Optional numeroTelaNfe As Long = 0) As String
        Select Case Ds_WebService
            Case "retEventoCCe"

                Return My.Application.Info.DirectoryPath & "\CCe\Retorno_WS_" & Variaveis.Codigo_Usuario & ".xml"
            Case "retEventoMDe"
                Return My.Application.Info.DirectoryPath & "\MDe\Retorno_WS_" & Variaveis.Codigo_Usuario & ".xml"
            Case Else
                ' With the default screen number of 0, or any number except 8 and 9, the NFe
                ' folder is used. Screens 8 and 9 read from NFCom.
                If numeroTelaNfe <> 8 And numeroTelaNfe <> 9 Then
                    Return My.Application.Info.DirectoryPath & "\NFe\Retorno_WS_" & Variaveis.Codigo_Usuario & ".xml"
                Else
                    Return My.Application.Info.DirectoryPath & "\NFCom\Retorno_WS_" & Variaveis.Codigo_Usuario & ".xml"
                End If
        End Select
    End Function

    ''' <summary>
    ''' Acts only when _dsMotivo holds text, a field set outside this method. It keys on
    ''' frm_Notas_Faturamento.lbl_Cod.Text whatever screen number is passed.
    ''' </summary>
    Private Sub AtualizarObservacaoNota(Ds_WebService As String, numeroTelaNfe As Long, Optional nfcom As Boolean = False)

        If Not String.IsNullOrEmpty(_dsMotivo) Then

            Dim dsObs As String = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)($"SELECT DS_OBS FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {frm_Notas_Faturamento.lbl_Cod.Text}")
            ' Cuts DS_OBS at the first "NOTA MS PREMIADA". For example, "ABC NOTA MS PREMIADA XYZ"
            ' becomes "ABC ", and text without the marker is kept as is.
            If dsObs IsNot Nothing AndAlso dsObs.Contains("NOTA MS PREMIADA") Then
                dsObs = dsObs.Substring(0, dsObs.IndexOf("NOTA MS PREMIADA")) '10/09/2023 - não deixava mandar mais de 1 email
            End If
            ' A null observation is written as an empty string, and single quotes are doubled so
            ' the text stays inside the SQL literal.
            RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando($"UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS =  '{If(dsObs, "").Replace("'", "''")}' WHERE CD_LANCAMENTO = {frm_Notas_Faturamento.lbl_Cod.Text}")
            ' GravarMD5 is called again after the observation changes, with the same key and
            ' table.
            Procedures.GravarMD5($"CD_LANCAMENTO = {frm_Notas_Faturamento.lbl_Cod.Text}", "TBL_NOTAS_FATURAMENTO", "")
        End If
    End Sub

End Class
