' Adds NFS-e and DANFE actions to the billing form: downloading the service-invoice PDF through an
' integration service, previewing a DANFE or RPS rebuilt from stored XML, validating a
' public-entity operation code, removing kardex rows, checking a service order's other notes and
' adjusting ISS retention on service items. Most actions read the current note code from
' txt_Codigo or lbl_Cod, and both must refer to the same note. They also share _contexto and the
' Variaveis globals. The order of calls matters: status checks run before the PDF download, and
' the XML existence check and the temporary DANFE data generation must both finish before a report
' layout is opened.
Imports System.IO
Imports Ninject
Imports Mivorio.Empresarial.Negocios.ReimpressaoDanfe

Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form


    Private Sub VisualizarPDFNFSeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VisualizarPDFNFSeToolStripMenuItem.Click

        ' Only the configuration value 3 continues; any other value leaves silently without a
        ' message.
        If _configuracaoNfse.UtilizaApi <> 3
            Exit Sub
        End If

        ' The guard shows its own warning for an invalid selection, a missing note or a disallowed
        ' status, so this handler just stops.
        If PermiteDownaloadArquivosTecnoSpeed() = False
            Exit Sub
        End If

        Dim servico = New Mivorio.Empresarial.Negocios.Integracoes.TecnoSpeed.TecnoSpeedServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, _contexto)
        ' The note code, the session id and True are passed to the download. The returned bytes
        ' are used here only to test their length.
        Dim pdf = servico.CriarTecnoSpeedNfseRequisicoes.BaixarPdf(CInt(txt_Codigo.Text), Variaveis.Sessao_ID, True)

        ' The note is read again so its Codigo and IdRetornoTecnoSpeed can form the file name
        ' shown to the user, e.g. NFSE_15_abc.pdf under RelatoriosPDF in the application base
        ' directory.
        Dim notaFiscal = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.NotaFiscal)(Function(x) x.Codigo = txt_Codigo.Text).FirstOrDefault()

        ' An empty result shows no message, so a failed download ends without any feedback from
        ' this method.
        If pdf.Length > 0
            MsgBox($"PDF baixado com Sucesso.{Environment.NewLine}Arquivo encontra-se em {AppDomain.CurrentDomain.BaseDirectory}RelatoriosPDF\NFSE_{notaFiscal.Codigo}_{notaFiscal.IdRetornoTecnoSpeed}.pdf", MsgBoxStyle.Information, My.Application.Info.Title)
        End If

    End Sub

    Private Function PermiteDownaloadArquivosTecnoSpeed() As Boolean

        ' The numeric check also keeps the note lookup and the later CInt conversion from running
        ' on an empty or non-numeric selection.
        If Not IsNumeric(txt_Codigo.Text) Then
            MsgBox("Selecione uma nota antes de tentar baixar os arquivos.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Return False
        End If

        Dim notaFiscal = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.NotaFiscal)(Function(x) x.Codigo = txt_Codigo.Text).FirstOrDefault()

        If notaFiscal Is Nothing Then
            MsgBox("Nota Fiscal não encontrada!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Return False
        End If

        ' Only Autorizado and AutorizadoComCartaDeCorrecao pass. Every other status is reported by
        ' its enum name and blocks both PDF and XML downloads.
        If notaFiscal.StatusNfse <> Mivorio.Empresarial.Entities.Faturamento.Enumeradores.StatusNfse.Autorizado AndAlso notaFiscal.StatusNfse <> Mivorio.Empresarial.Entities.Faturamento.Enumeradores.StatusNfse.AutorizadoComCartaDeCorrecao
            MsgBox($"Status da NFS-e não permite obter PDF ou XML. Status: {notaFiscal.StatusNfse.ToString()}", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Return False
        End If

        Return True
    End Function

    Private Sub ReimpressaoDanfeXMLToolStripMenuItem_Click(sender As Object, e As EventArgs) _
                                                           Handles ReimpressaoDanfeXMLToolStripMenuItem.Click

        Try

            ' Any exception from the preview is reported through Trata_Erros with the handler's
            ' own method name added.
            PreVisualizarDanfeViaXml()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + Chr(13) + Chr(10) + "Natureza do Evento: " +
                                   System.Reflection.MethodBase.GetCurrentMethod().Name,
                                   Me.Name, Nothing)
        End Try

    End Sub

    Private Sub PreVisualizarDanfeViaXml()
        Try
            ' lbl_Cod is the launch code used for data generation and the report filter, while the
            ' XML check reads txt_Codigo, so both labels must hold the same note.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            If Not VerificaSeExisteXMLGerado() Then
                MessageBox.Show("Não foi possível localizar o XML da Nota!", My.Application.Info.Title,
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            ' The temporary TMP_NFE_DANFE rows must be written before the report runs, because the
            ' formula below filters them by this launch and by Variaveis.Codigo_Usuario, the same
            ' user passed during generation.
            GerarDadosDanfeAtravesDoXml(CInt(lbl_Cod.Text))

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."

            ' DoEvents lets the status bar text repaint before the slower report setup continues.
            Application.DoEvents()

            ' The caller name gets the suffix _Pre_Danfe_XML and is stored as global state before
            ' the print configuration form is centered.
            Variaveis.frm_Chamou = Me.Name & "_Pre_Danfe_XML"

            'Manda para o form de impressão quais são os parâmetros para o relatório Projetado.
            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            'Busca a fórmula para ser utilizada para imprimir.
            Variaveis.Ds_Formula_Relatorio = "" & "{TMP_NFE_DANFE.CD_LANCAMENTO} = " & lbl_Cod.Text & _
                                             " And " & "{TMP_NFE_DANFE.CD_USUARIO} = " & Variaveis.Codigo_Usuario

            ' An empty SQL string is passed, so the report relies only on the selection formula
            ' set above.
            Dim X_Sql As String = ""

            Dim Opcoes As New Opcoes_Relatorio With {
                .X_Impressao_Rapida = False,
                .X_Solicitar_Envio_Email = False
            }

            ' The layout is chosen in priority order: the NFS-e series flag gives the RPS layout,
            ' model "62" gives the DanfeCom portrait layout, and otherwise
            ' X_Gera_Danfe_Paisagem_Retrato 0 gives portrait while any other value gives
            ' landscape.
            If X_Serie_NFSE Then
                Procedures.Centra_Relatorio("rel_RPS_Publica_Xml.lay", "RPS.", "Relatório de RPS", Opcoes, X_Sql, 0)
            ElseIf lbl_Cod_Modelo.Text = "62" Then
                Procedures.Centra_Relatorio("rel_DanfeCom_retrato.lay",
                                            "Danfe - Documento Auxiliar de Venda.",
                                            "Documento Auxiliar de Venda", Opcoes, X_Sql, 0)
            Else
                If X_Gera_Danfe_Paisagem_Retrato = 0 Then
                    Procedures.Centra_Relatorio("rel_DanfeRetrato.lay",
                                                "Danfe - Documento Auxiliar de Venda.",
                                                "Documento Auxiliar de Venda", Opcoes, X_Sql, 0)
                Else
                    Procedures.Centra_Relatorio("rel_DanfePaisagem.lay",
                                                "Danfe - Documento Auxiliar de Venda.",
                                                "Documento Auxiliar de Venda", Opcoes, X_Sql, 0)
                End If
            End If

            Cursor.Current = Cursors.Default

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + Chr(13) + Chr(10) + "Natureza do Evento: " +
                                   System.Reflection.MethodBase.GetCurrentMethod().Name,
                                   Me.Name, Nothing)
        End Try
    End Sub

    Private Function VerificaSeExisteXMLGerado() As Boolean

        ' XML is accepted from three sources in order: non-empty Xml bytes, then non-empty
        ' XmlRequisicao bytes, then a signed file under the application directory. For key K, that
        ' file is NFe\Assinadas\K-nfe_sign.xml.
        Dim notaFiscal = _buscaFaturamentoServico.ObterNotaFiscal(CInt(txt_Codigo.Text))

        If((Not IsNothing(notaFiscal.Xml) AndAlso notaFiscal.Xml.Length > 0) OrElse (Not IsNothing(notaFiscal.XmlRequisicao) AndAlso notaFiscal.XmlRequisicao.Length > 0)) Then
            Return True
        End If

        If File.Exists(My.Application.Info.DirectoryPath + String.Format("\NFe\Assinadas\{0}-nfe_sign.xml", notaFiscal.ChaveEletronica)) Then
            Return True
        End If

        Return False
    End Function

    Private Sub GerarDadosDanfeAtravesDoXml(ByVal codigoLancamento As Integer)

        Dim notaFiscal = _buscaFaturamentoServico.ObterNotaFiscal(codigoLancamento)
        Dim xml As XDocument = Nothing

        ' These sources follow the same priority as VerificaSeExisteXMLGerado. When none applies,
        ' xml stays Nothing and no DANFE data is generated, with no message.
        If (Not IsNothing(notaFiscal.Xml) AndAlso notaFiscal.Xml.Length > 0) Then
            xml = Mivorio.Empresarial.Utilitarios.UtilitarioXml.CarregarXmlDeBytes(notaFiscal.Xml)
        ElseIf (Not IsNothing(notaFiscal.XmlRequisicao) AndAlso notaFiscal.XmlRequisicao.Length > 0) Then
            xml = Mivorio.Empresarial.Utilitarios.UtilitarioXml.CarregarXmlDeBytes(notaFiscal.XmlRequisicao)
        ElseIf File.Exists(My.Application.Info.DirectoryPath + "\NFe\Assinadas\" + notaFiscal.ChaveEletronica + "-nfe_sign.xml") Then
            xml = Mivorio.Empresarial.Utilitarios.UtilitarioXml.CarregarXmlDeBytes(File.ReadAllBytes(My.Application.Info.DirectoryPath + String.Format("\NFe\Assinadas\{0}-nfe_sign.xml", notaFiscal.ChaveEletronica)))
        End If

        If Not IsNothing(xml) Then _reimpressaoDanfeServico.GeraDadosDanfeAtravesXml(xml, codigoLancamento, Variaveis.Codigo_Usuario)

    End Sub

    Private Sub btn_DetalhamentoInformacaoExterior_Click(sender As Object, e As EventArgs) Handles btn_DetalhamentoInformacaoExterior.Click
        ' A non-numeric launch code skips opening the detail form.
        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

        ' The form name is stored globally before the detail form, resolved from the IoC kernel,
        ' is centered.
        Variaveis.frm_Nome = Me.Name
        Procedures.Centra_Detalhamento(Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of frmDetalhamentoInformacaoExterior)(), 0)
    End Sub

    Private Sub ImportarXMLNFSeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportarXMLNFSeToolStripMenuItem.Click

        ' Localizar runs once Centra_Pesquisa returns from showing the import form.
        Procedures.Centra_Pesquisa(frm_Importar_NFSe, "", False, False)

        Localizar()

    End Sub

    Private Function VerificaConfiguracaoEntidadePublica() As Boolean

        Try

            ' The result is True only when the client entity exists and its EntidadePublica is
            ' Sim.
            Dim _entidade = _entidadeRepositorio.ObterEntidade(txt_Cliente.Text)

            If _entidade IsNot Nothing AndAlso _entidade.EntidadePublica = Mivorio.Empresarial.Entities.Entidades.TipoEntidadePublica.Sim Then
                Return True
            Else
                Return False

            End If

        Catch ex As Exception
            ' After an error is reported, the function reaches End Function without a Return, so
            ' it yields the Boolean default, False.
            Procedures.Trata_Erros(ex.Message + Chr(13) + Chr(10) + "Natureza do Evento: " +
                                   System.Reflection.MethodBase.GetCurrentMethod().Name,
                                   Name, Nothing)
        End Try


    End Function

    Private Sub CarregarTipoOperacaoEntePublico()

        ' Keys are matched as exact strings, so "3" is valid while "03" or " 3" are rejected as
        ' invalid codes.
        Dim operacoes = New Dictionary(Of String, String) From {
                {"1", "Fornecimento com pagamento posterior"},
                {"2", "Recebimento do pagamento com fornecimento já realizado"},
                {"3", "Fornecimento com pagamento já realizado"},
                {"4", "Recebimento do pagamento com fornecimento posterior"},
                {"5", "Fornecimento e recebimento do pagamento concomitante"}
            }

        If operacoes.ContainsKey(txtTipoOperacao.Text) Then

            ' For a valid code the description is shown in upper case, and the error icon is
            ' cleared by sending an empty message.
            lblTipoOperacao.Visible = True
            lblTipoOperacao.Text = operacoes(txtTipoOperacao.Text).ToUpper()

            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtTipoOperacao, "", ErrorIconAlignment.MiddleLeft)

        Else
            lblTipoOperacao.Visible = False
            lblTipoOperacao.Text = ""
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtTipoOperacao, "Código inválido!", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txtTipoOperacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtTipoOperacao.Validating
        ' When the field is disabled, validation is skipped, so the error icon never appears on a
        ' field the user cannot edit.
        If txtTipoOperacao.Enabled Then CarregarTipoOperacaoEntePublico()
    End Sub

    Private Sub btnTipoOperacao_Click(sender As Object, e As EventArgs) Handles btnTipoOperacao.Click

        ' This list repeats the dictionary in CarregarTipoOperacaoEntePublico, so any change to
        ' the codes must be made in both places.
        MsgBox("1 - Fornecimento com pagamento posterior" & vbNewLine &
                "2 - Recebimento do pagamento com fornecimento já realizado" & vbNewLine &
                "3 - Fornecimento com pagamento já realizado" & vbNewLine &
                "4 - Recebimento do pagamento com fornecimento posterior" & vbNewLine &
                "5 - Fornecimento e recebimento do pagamento concomitante", MsgBoxStyle.Information, My.Application.Info.Title)

    End Sub

    Private Sub DeletarKardexLancamento(ByVal origem As Integer, ByVal lancamento As Integer)

        ' One WHERE clause on origin and launch is shared by four deletes, each sent as a separate
        ' Execute call on CnBanco.
        Dim condicao = " WHERE CD_ORIGEM = " & origem & " AND CD_LANCAMENTO = " & lancamento

        CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO" & condicao)
        CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE" & condicao)
        CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES" & condicao)
        CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO" & condicao)

    End Sub

    Private Function OsTemOutraNotaEmitida(ByVal codigoOrdemServico As Integer) As Boolean

        ' CD_STATUS is looked up twice, once through the entry service-order column and once
        ' through the service-order column. A status of 2 in either lookup makes the result True.
        Dim codigo_Status1 As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_NOTAS_EMITIDAS", "CD_ORDEM_SERVICO_ENTRADA = " & codigoOrdemServico, "", "")
        Dim codigo_Status2 As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_NOTAS_EMITIDAS", "CD_ORDEM_SERVICO = " & codigoOrdemServico, "", "")
        Return CDbl(codigo_Status1) = 2 OrElse CDbl(codigo_Status2) = 2

    End Function

    Private Sub AlterarRetencoes()
        Dim servico As Decimal
        Dim iss As Decimal
        Dim vl_Iss_Calculado As Decimal
        Dim vl_Nota As Decimal
        Dim issTotalRetido As Decimal
        Dim codigoItemRetencao As Integer

        Dim servicos = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.NotaFiscalServico)(Function(x) x.CodigoLancamento = txt_Codigo.Text).ToList()

        ' State 1 is the ADO open state, and the recordset is closed first so Open can be called
        ' again.
        If TbNotaFaturamentoItens.State = 1 Then TbNotaFaturamentoItens.Close()

        Loading_Principal(True)

        Dim codigoLancamento As Integer = CInt(Me.txt_Codigo.Text)

        Dim Sql As String = String.Format("SELECT * FROM TBL_NOTAS_FATURAMENTO_SERVICOS WHERE CD_LANCAMENTO = {0}", codigoLancamento)
        ' A dynamic cursor with pessimistic locking opens every service item of the launch.
        TbNotaFaturamentoItens.Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

        ' With no service items, the loading indicator is ended here before leaving early.
        If TbNotaFaturamentoItens.RecordCount = 0 Then
            Loading_Fim(False)
            Exit Sub

        End If

        If TbNotaFaturamentoItens.RecordCount > 0 Then
            TbNotaFaturamentoItens.MoveFirst()

            While Not TbNotaFaturamentoItens.EOF
                ' An item counts only when both its material and the note's client have
                ' X_RETEM_ISS set.
                If CBool(Funcoes.Busca_Campo_Tabela("", "", "X_RETEM_ISS", "TBL_MATERIAIS", String.Format("CD_MATERIAL = {0}", TbNotaFaturamentoItens.Fields("CD_SERVICO").Value), "", "")) AndAlso CBool(Funcoes.Busca_Campo_Tabela("", "", "X_RETEM_ISS", "TBL_ENTIDADES", String.Format("CD_ENTIDADE = {0}", CLng(Me.txt_Cliente.Text)), "", "")) Then
                    ' Calcula Valores
                    iss = CDec(TbNotaFaturamentoItens.Fields("AL_ISS").Value)
                    ' The ISS owed is rebuilt from rate and base. For example, AL_ISS 5 on a
                    ' VL_BASE_ISS of 200 adds 10 to vl_Nota.
                    vl_Nota += (iss / 100) * CDec(TbNotaFaturamentoItens.Fields("VL_BASE_ISS").Value)
                    servico += TbNotaFaturamentoItens.Fields("VL_BASE_ISS").Value
                    issTotalRetido += TbNotaFaturamentoItens.Fields("VL_ISS_RETIDO").Value
                    vl_Iss_Calculado += TbNotaFaturamentoItens.Fields("VL_ISS").Value
                End If

                TbNotaFaturamentoItens.MoveNext()
            End While

            ' The item with the highest VL_ISS_RETIDO among all items of the launch, not only the
            ' retaining ones, receives any adjustment.
            codigoItemRetencao = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)($"SELECT TOP(1) CD_ITEM FROM TBL_NOTAS_FATURAMENTO_SERVICOS WHERE CD_LANCAMENTO = {codigoLancamento} ORDER BY VL_ISS_RETIDO DESC")
        End If

        TbNotaFaturamentoItens.Close()

        ' Verifica Valor Calculado
        vl_Nota = Math.Round(vl_Nota, 2)

        ' In effect, the adjustment runs when the summed retained ISS differs from the summed
        ' VL_ISS of the retaining items.
        If issTotalRetido <> issTotalRetido OrElse issTotalRetido <> vl_Iss_Calculado OrElse vl_Iss_Calculado <> issTotalRetido AndAlso issTotalRetido > 0 Then
            ' For example, a computed 10.00 against 9.97 retained gives 0.03, which is added to
            ' the chosen item, while a negative difference lowers its retention.
            Dim retencao = vl_Nota - issTotalRetido
            If retencao > 0 Then
                ' Commas are replaced with dots so a decimal comma from the current culture still
                ' forms a valid SQL number. In SQL Server, VL_ISS_RETIDO on the right side of SET
                ' is the pre-update value, so VL_ISS ends equal to the new retained amount.
                CnBanco.Execute(String.Format("UPDATE DBO.TBL_NOTAS_FATURAMENTO_SERVICOS SET VL_ISS_RETIDO = VL_ISS_RETIDO + {0}, VL_ISS =VL_ISS_RETIDO + {1} WHERE (CD_LANCAMENTO = {2}) AND (CD_ITEM = {3}) ", retencao.ToString().Replace(",", "."), retencao.ToString().Replace(",", "."), codigoLancamento, codigoItemRetencao))
            Else
                CnBanco.Execute(String.Format("UPDATE DBO.TBL_NOTAS_FATURAMENTO_SERVICOS SET VL_ISS_RETIDO = VL_ISS_RETIDO + {0}, VL_ISS = VL_ISS_RETIDO + {1} WHERE (CD_LANCAMENTO = {2}) AND (CD_ITEM = {3}) ", retencao.ToString().Replace(",", "."), retencao.ToString().Replace(",", "."), codigoLancamento, codigoItemRetencao))
            End If

            ' SP_TOTAL_NOTAS_FATURAMENTO runs for the launch only after an item has been updated.
            CnBanco.Execute(String.Format("    EXEC SP_TOTAL_NOTAS_FATURAMENTO {0}", codigoLancamento))
        End If

        ' This ends the loading indicator started before the query on the path that found items.
        Loading_Fim(False)

    End Sub

End Class
