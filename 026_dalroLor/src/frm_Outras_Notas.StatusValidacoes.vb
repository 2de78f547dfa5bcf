' Holds the status display, pre-billing checks, printing, stock and integration helpers for the
' other-notes screen, working from the saved note code in lbl_Cod or txt_Codigo.
' AtualizarStatusNfe must run before AtualizarStatusLancamento, because the second one reads
' _statusNfe and shows an authorized note as closed. It also stores the raw status in
' _statusLancamento and the shown one in _statusLancamentoFicticio. Most X_ checks return True
' when billing must stop, usually after a message box. The print routines set frm_Chamou and
' Ds_Formula_Relatorio before calling Centra_Relatorio.
Imports System.Reflection
Imports Mivorio.Empresarial.Entities.Entidades
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento

Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

#Region "Status do Lançamento e da NF-e"

    ''' <summary>
    ''' Guarda o status da NF-e (código fora da enumeração vale NaoEnviada) e mostra "código - descrição".
    ''' </summary>
    Private Sub AtualizarStatusNfe(ByVal valorStatusNfe As Integer, ByVal descricaoStatusNfe As String)
        ' A code outside EStatusNfe is stored as NaoEnviada. The text then shows NaoEnviada's
        ' number next to the description passed in, which is used as given and not looked up.
        _statusNfe = If([Enum].IsDefined(GetType(EStatusNfe), valorStatusNfe), CType(valorStatusNfe, EStatusNfe), EStatusNfe.NaoEnviada)
        ed_Status_NFE.Text = $"{CInt(_statusNfe)} - {descricaoStatusNfe}"
    End Sub

    ''' <summary>
    ''' Acrescenta ao status da NF-e a data do protocolo de cancelamento, quando a NF-e foi enviada.
    ''' </summary>
    Private Sub AtualizarDescricaoStatusNfeDataCancelamento(ByVal dataProtocoloNfeCancelamento As String)
        ' The date is appended only when text is present and the status was not normalized to
        ' NaoEnviada. Each call appends again, so this should follow AtualizarStatusNfe, which
        ' rewrites the whole text first.
        If Not String.IsNullOrWhiteSpace(dataProtocoloNfeCancelamento) AndAlso _statusNfe <> EStatusNfe.NaoEnviada Then
            ed_Status_NFE.Text &= " - " & dataProtocoloNfeCancelamento
        End If
    End Sub

    ''' <summary>
    ''' Guarda o status gravado do lançamento e mostra o status exibido: com a NF-e autorizada o
    ''' lançamento aparece fechado. Zero deixa código e descrição em branco.
    ''' </summary>
    Private Sub AtualizarStatusLancamento(ByVal valorStatusLancamento As Integer)
        ' An unknown stored code becomes Indefinido before anything else reads it.
        Dim statusLancamento As EStatusLancamento = If([Enum].IsDefined(GetType(EStatusLancamento), valorStatusLancamento),
                                                       CType(valorStatusLancamento, EStatusLancamento), EStatusLancamento.Indefinido)
        ' Keeps the value as stored, before the NF-e override below. X_Documento_Importado reads
        ' this field, so an imported note is still caught after its NF-e is authorized.
        _statusLancamento = statusLancamento

        ' This depends on _statusNfe already holding the current note's NF-e status.
        If _statusNfe = EStatusNfe.Autorizada Then
            statusLancamento = EStatusLancamento.Fechada
        End If

        ' The shown status is kept apart from the stored one. Both fields differ only when the
        ' NF-e is authorized.
        _statusLancamentoFicticio = statusLancamento

        ' A status whose numeric value is zero blanks both the code box and the description label.
        If CInt(statusLancamento) = 0 Then
            ed_Status.Text = ""
            lbl_Status.Text = ""
        Else
            ed_Status.Text = CStr(CInt(statusLancamento))
            ' The description comes from TBL_STATUS by code. If the lookup yields Nothing, the
            ' label is left empty.
            lbl_Status.Text = CStr(If(Busca_Valor_Parametros("SELECT DS_STATUS FROM DBO.TBL_STATUS WHERE CD_STATUS = ?", CLng(statusLancamento)), ""))
        End If
    End Sub

    ''' <summary>O status digitado em ed_Status; Nothing quando o código não é um status conhecido.</summary>
    Private Function ObterStatusLancamento() As Integer?
        ' OrElse stops before CInt when the text is not numeric, so text such as "abc" returns
        ' Nothing instead of throwing. A number outside EStatusLancamento also returns Nothing.
        If Not IsNumeric(ed_Status.Text) OrElse Not [Enum].IsDefined(GetType(EStatusLancamento), CInt(ed_Status.Text)) Then Return Nothing
        Return CInt(ed_Status.Text)
    End Function

#End Region

#Region "Validações do Faturamento"

    ''' <summary>
    ''' True when the screen holds no saved code. The later checks that run CLng(lbl_Cod.Text) need
    ''' this check to have passed first.
    ''' </summary>
    Private Function X_Lancamento_Incompleto() As Boolean
        ' Sem código o documento não foi gravado.
        Return Not IsNumeric(lbl_Cod.Text)
    End Function

    ''' <summary>
    ''' Stops billing for imported documents, using the stored status rather than the shown one.
    ''' </summary>
    Private Function X_Documento_Importado() As Boolean
        If _statusLancamento = EStatusLancamento.Importado Then
            MsgBox("ATENÇÃO! DOCUMENTO IMPORTADO - IMPOSSÍVEL CONTINUAR.", vbExclamation + vbOKOnly, My.Application.Info.Title)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Covers only the non-NF-e path. There it warns and prints the note through Relatorio(0). The
    ''' NF-e path is left to X_Nota_Eletronica_Faturada.
    ''' </summary>
    Private Function X_Nota_Faturada(ByVal X_NFe As Boolean) As Boolean
        ' Documento já faturado: avisa e abre a impressão.
        If ConsultarStatusLancamentoDocumento() = EStatusLancamento.Faturado AndAlso Not X_NFe Then
            MsgBox("Atenção!. O Documento Atual já se Encontra Faturado.", vbInformation + vbOKOnly, My.Application.Info.Title)
            Relatorio(0)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' The silent counterpart of X_Nota_Faturada. It is True only when billing as NF-e and the
    ''' document status is Faturado.
    ''' </summary>
    Private Function X_Nota_Eletronica_Faturada(ByVal X_NFe As Boolean) As Boolean
        Return X_NFe AndAlso ConsultarStatusLancamentoDocumento() = EStatusLancamento.Faturado
    End Function

    ''' <summary>
    ''' Finalidade 2 (complementar), 3 (ajuste) e 4 (devolução) exigem um documento referenciado
    ''' (NF-e, nota de produtor ou cupom).
    ''' </summary>
    Private Function X_Finalidade_NFe_Referenciada(ByVal X_NFe As Boolean) As Boolean
        ' Finalidade 1, 5 or non-numeric text returns False without touching the database. Only 2,
        ' 3 and 4 go on to count the references.
        If Not X_NFe OrElse Not IsNumeric(txt_Finalidade_NFe.Text) OrElse CInt(txt_Finalidade_NFe.Text) < 2 OrElse CInt(txt_Finalidade_NFe.Text) > 4 Then Return False

        ' Needs a saved numeric code, so X_Lancamento_Incompleto must have passed.
        Dim Filtro As String = "CD_NOTA = " & CLng(lbl_Cod.Text)
        ' The three reference tables are summed, so one reference of any kind satisfies the rule.
        ' For example, 0 NF-e, 1 producer note and 0 coupons gives 1, which passes.
        If Busca_Count("DBO.TBL_NOTAS_EMITIDAS_NFE_REFERENCIADA", Filtro) + Busca_Count("DBO.TBL_NOTAS_EMITIDAS_NF_PRODUTOR_REFERENCIADO", Filtro) +
           Busca_Count("DBO.TBL_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS", Filtro) = 0 Then
            MsgBox("ATENÇÃO! Para a Finalidade da NF-e Informada é Obrigatório Referenciar a NF-e.", vbExclamation + vbOKOnly, My.Application.Info.Title)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Blocks a non-numeric or non-positive total. A total of 0 with finalidade 2 or 3 still
    ''' passes, but finalidade 4 (return) is blocked.
    ''' </summary>
    Private Function X_Documento_Sem_Valor() As Boolean
        If Not IsNumeric(ed_VlTotalNF.Text) OrElse CDbl(ed_VlTotalNF.Text) <= 0 Then
            ' Finalidade complementar ou ajuste pode sair sem valor.
            If IsNumeric(txt_Finalidade_NFe.Text) AndAlso (CInt(txt_Finalidade_NFe.Text) = 2 OrElse CInt(txt_Finalidade_NFe.Text) = 3) Then Return False
            MsgBox("Documento sem Valor para Faturamento.", vbExclamation + vbOKOnly, My.Application.Info.Title)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Counts the note's rows in TBL_NOTAS_EMITIDAS_ITENS. Zero items blocks billing.
    ''' </summary>
    Private Function X_Nota_Sem_Item() As Boolean
        If Busca_Count("TBL_NOTAS_EMITIDAS_ITENS", "CD_NOTA = " & CLng(lbl_Cod.Text)) = 0 Then
            MsgBox("Documento sem Itens para Faturamento.", vbExclamation + vbOKOnly, My.Application.Info.Title)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Only asks the user. Answering Yes continues with zero volumes, and only No stops billing and
    ''' moves focus to the field.
    ''' </summary>
    Private Function X_Quantidade_Volumes_Zerada() As Boolean
        ' Val reads leading digits and gives 0 for empty text, so a blank field counts as zero and
        ' "3 cx" counts as 3.
        If Val(txt_QtdeVolumes.Text) <= 0 Then
            If MsgBox("Quantidade de Volumes da Nota está Zerada." & vbNewLine & "Deseja Continuar?",
                      MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                txt_QtdeVolumes.Focus()
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' True when the external helper reports the document as authorized. The kind code "NFO", the
    ''' company and the screen's filial are passed with the note code.
    ''' </summary>
    Private Function X_Documento_Faturado_Sefaz() As Boolean
        ' Autorizado na SEFAZ mas ainda não processado no sistema.
        Return IsDocumentoFaturadoSefaz("NFO", lbl_Cod.Text, Codigo_Empresa, ed_Filial.Text)
    End Function

#End Region

#Region "Diversos"

    ''' <summary>
    ''' Um erro durante a devolução rápida encerra esse modo: a tela segue no lançamento como uma
    ''' nota comum.
    ''' </summary>
    Private Sub TrataErroDevolucaoRapida(ByVal ex As Exception)
        ' Does nothing outside quick-return mode. Otherwise it clears the flag before ending the
        ' loading indicator, so later code treats the screen as a normal note.
        If Not devolucaoRapida Then Exit Sub
        devolucaoRapida = False
        Loading_Fim(False)
    End Sub

    ''' <summary>True quando a entidade da nota está cadastrada como entidade pública.</summary>
    Private Function VerificaConfiguracaoEntidadePublica() As Boolean
        Try
            ' Guards the CInt below, so an empty or non-numeric entity simply means not public.
            If String.IsNullOrWhiteSpace(txt_Entidade.Text) OrElse Not IsNumeric(txt_Entidade.Text) Then Return False
            ' The repository is created on first use and kept in the field for later calls.
            If _entidadeRepositorio Is Nothing Then _entidadeRepositorio = New Mivorio.Empresarial.Repositorio.Cadastros.EntidadeRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
            Dim entidade = _entidadeRepositorio.ObterEntidade(CInt(txt_Entidade.Text))
            ' An entity that is not found counts as not public.
            Return entidade IsNot Nothing AndAlso entidade.EntidadePublica = TipoEntidadePublica.Sim
        Catch ex As Exception
            ' Errors are reported and the function falls through to False.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Lê a série da nota: com digitação retroativa o número do documento pode ser digitado.
    ''' </summary>
    Private Sub Verifica_Serie_NF()
        Try
            ' Cleared first so that a flag from a previously chosen series does not carry over
            ' when the new series has no active row.
            X_Digitacao_Retroativa = False
            If IsNumeric(txt_SerieNF.Text) AndAlso IsNumeric(ed_Filial.Text) Then
                Dim Retroativa As Object = Busca_Valor_Parametros("SELECT X_DIGITACAO_RETROATIVA FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = ? AND CD_FILIAL = ? AND CD_EMPRESA = ? AND X_ATIVO = 1",
                                                                  CLng(txt_SerieNF.Text), CLng(ed_Filial.Text), CLng(Codigo_Empresa))
                ' No active row for the series, filial and company leaves the flag False.
                X_Digitacao_Retroativa = Retroativa IsNot Nothing AndAlso CBool(Retroativa)
            End If

            ' This method only ever enables ed_Documento. When neither condition holds it leaves
            ' the field's state as it was.
            If X_Digitacao_Retroativa OrElse FormaEmissaoTerceiros Then
                ed_Documento.Enabled = True
                ed_Documento.BackColor = System.Drawing.SystemColors.Window
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Mostra em Rotulo a descrição (Campo_Descricao de Tabela) do código digitado em Campo;
    ''' Filtro, quando dado, entra na condição.
    ''' </summary>
    Private Sub BuscarNome(ByVal Campo As Control, ByVal Rotulo As Control, ByVal Tabela As String, ByVal Campo_Descricao As String,
                           ByVal Campo_Codigo As String, ByVal Filtro As String)
        ' A non-numeric code clears the label instead of querying.
        If Not IsNumeric(Campo.Text) Then
            Rotulo.Text = ""
            Exit Sub
        End If
        ' The condition is the code equality plus the raw Filtro text. For example, "15", "CD_X"
        ' and "X_ATIVO = 1" give "CD_X = 15 AND X_ATIVO = 1".
        Rotulo.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, Campo_Descricao, Tabela,
                                         Campo_Codigo & " = " & CLng(Campo.Text) & If(String.IsNullOrWhiteSpace(Filtro), "", " AND " & Filtro), "", "")
    End Sub


    ''' <summary>
    ''' Imprime a nota do lançamento no relatório de outras notas da filial (DS_NOME_NOTA_OUTRAS).
    ''' Comando 0 é a nota e 1 o romaneio.
    ''' </summary>
    Private Sub Relatorio(ByVal Comando As Long)
        Try
            ' Without a saved note there is nothing to print, so both commands return silently.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' The report name is read for Codigo_Filial, not for the filial typed in ed_Filial.
            Dim Ds_Nome_Nota As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "DS_NOME_NOTA_OUTRAS", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & CStr(Codigo_Filial), "", "")
            ' A blank name stops both commands, including the romaneio, even though it uses a
            ' fixed report file.
            If Trim(Ds_Nome_Nota) = "" Then
                MsgBox("Relatório de Nota Fiscal não Configurado!" & vbNewLine & "Verifique o Nome do Relatório Configurado no [Cadastro de Filiais e/ou Cadastro de Séries].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            frm_Chamou = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The print settings dialog has already opened here. Any Comando other than 0 or 1
            ' prints nothing after it.
            Select Case Comando
                Case 0
                    Variaveis.Ds_Formula_Relatorio = "{SRE_NOTAS_EMITIDAS.CD_NOTA} = " & lbl_Cod.Text
                    ' The note report receives the note code as its last argument, while the
                    ' romaneio below passes 0.
                    Centra_Relatorio(Ds_Nome_Nota, "DADOS DA NOTA FISCAL.", "Relatório de Nota Fiscal", Nothing, "", CInt(lbl_Cod.Text))
                Case 1 'Romaneio
                    Variaveis.Ds_Formula_Relatorio = "{SRE_NOTAS_EMITIDAS.CD_NOTA} = " & lbl_Cod.Text
                    Centra_Relatorio("rel_Notas_Emitidas_Romaneio.lay", "ROMANEIO - OUTRAS NOTAS.", "Relatório Romaneio de Outras Notas", Nothing, "", 0)
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Desconto da forma de pagamento da nota: origem 1 (forma de pagamento digitada) aplica o
    ''' desconto sugerido; com X_Verifica_Valor os limites de valor e percentual são conferidos e,
    ''' acima deles, o desconto pede autorização.
    ''' </summary>
    Private Sub Get_Verifica_Percentual_Desconto_FrPagto(ByVal Pr_Desconto As String, Optional ByVal X_Verifica_Valor As Boolean = False, Optional ByVal origem As Integer = 0)
        Dim TbForma_Pagamento As ADODB.Recordset

        Try
            ' Without a numeric payment form code nothing is checked and the status bar is not
            ' changed.
            If Not IsNumeric(txt_FrPagto.Text) Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Desconto Forma de Pagamento."
            Application.DoEvents()

            ' Only payment forms marked X_SOMENTE_VENDA = 1 are found. Any other form skips every
            ' discount rule, though the status bar still ends at "Pronto."
            TbForma_Pagamento = Executar_Consulta("SELECT VL_MAXIMO_DESCONTO, PR_MAXIMO_DESCONTO, PR_DESCONTO_SUGERIDO, VL_MINIMO_VENDA_PERMITIR_DESCONTO " &
                                                  "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = ? AND (X_SOMENTE_VENDA = 1)", CLng(txt_FrPagto.Text))
            With TbForma_Pagamento
                If .RecordCount > 0 Then

                    ' The minimum-sale rule applies only when the minimum is above zero and some
                    ' percent or value discount was given. With minimum 100, products 80 and
                    ' discount 5, the discount is zeroed.
                    If CDbl(.Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value) > 0 AndAlso (Val(Pr_Desconto) > 0 Or Val(txt_VlDesconto.Text) > 0) Then
                        If Val(ed_VlProdutos.Text) < CDbl(.Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value) Then
                            MsgBox("DESCONTO NÃO PERMITIDO!" & vbNewLine &
                                   "VALOR DE VENDA INFERIOR AO MINIMO PERMITIDO!" & vbNewLine &
                                   "Total Produtos: " & Format(Val(ed_VlProdutos.Text), "Standard") & vbNewLine &
                                   "Valor Mínimo de Venda: " & Format(CDbl(.Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value), "Standard"), vbExclamation + vbOKOnly, My.Application.Info.Title)
                            Me.txt_VlDesconto.Text = 0
                            ' Closed here because the exit below skips the later Close. The status
                            ' bar also keeps the searching message on this path.
                            .Close()
                            Formata_Campos()
                            Exit Sub
                        End If
                    End If

                    ' For origin 1, a positive suggested percent replaces the one passed in and
                    ' recomputes the value. Products 200 with 5% give a discount of 10.
                    If origem = 1 AndAlso CDbl(.Fields("PR_DESCONTO_SUGERIDO").Value) > 0 Then
                        Pr_Desconto = .Fields("PR_DESCONTO_SUGERIDO").Value
                        txt_VlDesconto.Text = CDbl(ed_VlProdutos.Text) * (CDbl(Pr_Desconto) / 100)
                    End If

                    ' Once credit has been authorized, the limits are not checked again.
                    If Not X_Autorizou_Credito AndAlso X_Verifica_Valor Then
                        Dim Acima_Limite As Boolean = False
                        ' The value limit takes precedence. The percent limit is checked only when
                        ' no value limit is configured, so with limits of 50 and 10% only the 50
                        ' counts.
                        If CDbl(.Fields("VL_MAXIMO_DESCONTO").Value) > 0 Then
                            If Val(txt_VlDesconto.Text) > CDbl(.Fields("VL_MAXIMO_DESCONTO").Value) Then
                                MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine &
                                       "Valor Máximo de Desconto Configurado: " & .Fields("VL_MAXIMO_DESCONTO").Value, vbExclamation, My.Application.Info.Title)
                                Acima_Limite = True
                            End If
                        ElseIf CDbl(.Fields("PR_MAXIMO_DESCONTO").Value) > 0 Then
                            ' For origin 1 this compares the suggested percent that was set above.
                            If Val(Pr_Desconto) > CDbl(.Fields("PR_MAXIMO_DESCONTO").Value) Then
                                MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine &
                                       "Percentual Máximo de Desconto Configurado: " & .Fields("PR_MAXIMO_DESCONTO").Value, vbExclamation, My.Application.Info.Title)
                                Acima_Limite = True
                            End If
                        End If

                        ' Over the limit, the authorization form decides. Refusal zeros the
                        ' discount and marks the field with an error, while approval clears the
                        ' mark.
                        If Acima_Limite Then
                            frm_Chamou = Me.Name & "_Desconto"
                            Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                            If Not X_Autorizou_Credito Then
                                Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "O Valor de Desconto Informado não está Autorizado para a Forma de Pagamento Atual.")
                                txt_VlDesconto.Text = 0
                                txt_VlDesconto.Focus()
                            Else
                                Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto)
                            End If
                        End If
                    End If
                    Formata_Campos()
                End If
                .Close()
            End With
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Fatura o documento atual como nota fiscal, com ou sem NF-e (X_NFSe não se aplica a outras
    ''' notas).
    ''' </summary>
    Private Sub Documento_NotaFiscal(ByVal X_NFe As Boolean, ByVal X_NFSe As Boolean)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configurações do Formulário."
            Application.DoEvents()

            ' Always bills with the code 1 and the NF-e choice. X_NFSe is not passed on.
            Documento_Fatura(1, X_NFe)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Movimenta o estoque de cada item da nota: origem 2 nas operações de entrada e 43 nas de
    ''' saída, na data de emissão; itens com lote recalculam também o estoque do lote.
    ''' </summary>
    Private Function Atualizar_Estoque() As Boolean
        Atualizar_Menu_Status("Aguarde... Atualizando Estoque.")
        Try
            ' The join yields one row per item, each carrying the header's operation, date, filial
            ' and company.
            Dim Rst As ADODB.Recordset = Executar_Consulta("SELECT TIPO_DOCUMENTO.CD_OPERACAO, CABECALHO.CD_NOTA, ITEM.CD_ID, ITEM.CD_LOTE, CABECALHO.DT_EMISSAO, " &
                                                           "CABECALHO.CD_FILIAL, CABECALHO.CD_EMPRESA, ITEM.CD_MATERIAL " &
                                                           "FROM DBO.TBL_NOTAS_EMITIDAS AS CABECALHO " &
                                                           "INNER JOIN DBO.TBL_TIPO_DOCUMENTOS AS TIPO_DOCUMENTO ON CABECALHO.CD_TIPODOCUMENTO = TIPO_DOCUMENTO.CD_TIPODOCUMENTO " &
                                                           "INNER JOIN DBO.TBL_NOTAS_EMITIDAS_ITENS AS ITEM ON CABECALHO.CD_NOTA = ITEM.CD_NOTA " &
                                                           "WHERE CABECALHO.CD_NOTA = ?", CLng(lbl_Cod.Text))
            While Not Rst.EOF
                ' CD_OPERACAO 2 is sent as 43, and any other operation is sent as 2. The emission
                ' date goes as six-digit year, month and day text.
                ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & Rst.Fields("CD_EMPRESA").Value & ", " & If(Rst.Fields("CD_OPERACAO").Value = 2, 43, 2) & ", " &
                                          Rst.Fields("CD_NOTA").Value & ", " & Rst.Fields("CD_ID").Value & ", '" & Format(Rst.Fields("DT_EMISSAO").Value, "yyMMdd") & "', " &
                                          Rst.Fields("CD_FILIAL").Value & ", " & Rst.Fields("CD_MATERIAL").Value)
                ' The lot stock is recalculated only for items whose lot code is numeric. A null
                ' lot skips it.
                If IsNumeric(Rst.Fields("CD_LOTE").Value) Then
                    ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & Rst.Fields("CD_LOTE").Value & ", " & Rst.Fields("CD_MATERIAL").Value)
                End If
                Rst.MoveNext()
            End While
            Rst.Close()
        Catch Ex As Exception
            ' Any failure is logged and reported as False. Calls already executed for earlier
            ' items are not undone here.
            Gravar_Historico_Erros(Ex.Message, Me.Name)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>A espécie (DS_ESPECIE_NF) da série da nota; vazia sem série.</summary>
    Private Function RetornarEspecieNotaFiscal() As String
        ' The series is looked up by code alone, unlike Verifica_Serie_NF, which also filters
        ' filial, company and active status.
        If Not IsNumeric(txt_SerieNF.Text) Then Return ""
        Return Trim(CStr(If(Busca_Valor_Parametros("SELECT DS_ESPECIE_NF FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = ?", CLng(txt_SerieNF.Text)), "")))
    End Function

    ''' <summary>O documento Sintegra (CD_SINTEGRA) da série da nota; vazio sem série ou sem documento.</summary>
    Private Function RetornarCodigoSintegra() As String
        ' Same lookup as the species, returning CD_SINTEGRA. If the lookup yields Nothing, the
        ' result is empty text.
        If Not IsNumeric(txt_SerieNF.Text) Then Return ""
        Return Trim(CStr(If(Busca_Valor_Parametros("SELECT CD_SINTEGRA FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = ?", CLng(txt_SerieNF.Text)), "")))
    End Function

    ''' <summary>Os comandos de NF-e ficam ativos só com a licença de NF-e.</summary>
    Private Sub Verifica_Personalizacao_NFE()
        Try
            ' All six NF-e buttons follow the one license flag compared with the text "True".
            Dim Licenca As Boolean = X_Nfe_Licenca = "True"
            btn_NFE.Enabled = Licenca
            btn_NFe_VisualizarXML.Enabled = Licenca
            btn_Consulta_ReciboNFE.Enabled = Licenca
            btn_ConsultaNFE.Enabled = Licenca
            btn_Carta_Correcao_Eletronica.Enabled = Licenca
            btn_DisponibilizarArquivoXMLNFeViaFTP.Enabled = Licenca
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Pesquisa do tipo de documento da nota.</summary>
    Private Sub btn_TipoDoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_TipoDoc.Click
        Try
            ' frm_Nome records this form as the caller before the type search opens.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqTipo_Documentos, "frm_Tipo_Documentos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Os tipos de operação com ente público que o campo aceita.</summary>
    Private Sub btnTipoOperacao_Click(sender As Object, e As EventArgs) Handles btnTipoOperacao.Click
        ' Shows a fixed list of the accepted codes 1 to 4, with nothing read or written.
        MsgBox(
            "1 - Fornecimento com pagamento posterior" & vbCrLf & "2 - Recebimento do pagamento com fornecimento já realizado" & vbCrLf &
            "3 - Fornecimento com pagamento já realizado" & vbCrLf & "4 - Recebimento do pagamento com fornecimento posterior",
                MsgBoxStyle.Information, My.Application.Info.Title)
    End Sub

    ''' <summary>Antes de imprimir, grava um lançamento novo ou oferece gravar o que está em edição.</summary>
    Private Function Preparar_Impressao() As Boolean
        ' A new note is saved first. Printing continues only if the save left a numeric code.
        If Not IsNumeric(lbl_Cod.Text) Then
            Gravar(0)
            Return IsNumeric(lbl_Cod.Text)
        End If
        ' The save is offered only to users with edit permission while the record is in edit mode
        ' (Editar disabled). Answering No prints without saving.
        If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso Not btn_Editar.Enabled Then
            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Gravar(0)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Etiquetas da nota: a quantidade pedida ao usuário (até 9999) vai para
    ''' TMP_NOTAS_FISCAIS_ETIQUETAS (os dados de SEL_NOTAS_EMITIDAS_ETIQUETAS) e é impressa.
    ''' </summary>
    Private Sub Relatorio_Etiqueta()
        Try
            If Not Preparar_Impressao() Then Exit Sub

            ' This user's old label rows are cleared before the quantity prompt, so cancelling
            ' leaves none for the user.
            Executar_Consulta("DELETE FROM DBO.TMP_NOTAS_FISCAIS_ETIQUETAS WHERE CD_USUARIO = ?", CLng(Codigo_Usuario))

            Dim Ws_Qtde As String = InputBox("Digite a Quantidade de Etiquetas : ", "Quantidade: ", "1")
            ' Non-numeric, zero or negative input cancels without a message.
            If Not IsNumeric(Ws_Qtde) OrElse CDbl(Ws_Qtde) <= 0 Then Exit Sub
            If CDbl(Ws_Qtde) > 9999 Then
                MsgBox("O Máximo de Etiquetas Permitida é [9999].", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            Loading_Inicia(False)
            Const Colunas As String = "CD_ENTIDADE, DS_FANTASIA_ENTIDADE, NR_DDD_ENTIDADE, DS_ENTIDADE, NR_TELEFONE_ENTIDADE, CD_ITEM, CD_MATERIAL, DS_MATERIAL, DT_EMISSAO, NR_DOCUMENTO, " &
                                      "DS_FILIAL, DS_LOGOMARCA_FILIAL, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, DS_LETRA_FILIAL, NR_CEP_FILIAL, NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_CPFCNPJ_FILIAL, " &
                                      "NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, DS_LETRA_ENTIDADE, NR_CEP_ENTIDADE, NR_NUMERO_ENTIDADE, " &
                                      "DS_COMPLEMENTO_ENTIDADE, NR_CPFCNPJ_ENTIDADE, NR_IE_ENTIDADE, DS_CIDADE_ENTIDADE, DS_UF_ENTIDADE, DS_GRUPO, DS_SUBGRUPO"
            ' CInt(CDbl) rounds, so "2.6" gives 3 passes. Each pass copies every view row for the
            ' note, so 3 labels of a note with 2 rows insert 6 rows.
            For i As Integer = 1 To CInt(CDbl(Ws_Qtde))
                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados das Etiquetas."
                Application.DoEvents()
                Executar_Consulta("INSERT INTO DBO.TMP_NOTAS_FISCAIS_ETIQUETAS (CD_LANCAMENTO, CD_USUARIO, " & Colunas & ") " &
                                  "SELECT CD_NOTA, ?, " & Colunas & " FROM DBO.SEL_NOTAS_EMITIDAS_ETIQUETAS WHERE CD_NOTA = ?",
                                  CLng(Codigo_Usuario), CLng(lbl_Cod.Text))
            Next
            Loading_Fim(False)

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            frm_Chamou = Me.Name & "_Etiqueta"
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            Ds_Formula_Relatorio = "{TMP_NOTAS_FISCAIS_ETIQUETAS.CD_LANCAMENTO} = " & CLng(lbl_Cod.Text)
            Centra_Relatorio("rel_Etiqueta_Nota_Fiscal.lay", "ETIQUETA NOTA FISCAL.", "Etiqueta Nota Fiscal", Nothing, "", 0)
        Catch ex As Exception
            ' Ends the loading indicator here too, because an error inside the loop skips the
            ' normal Loading_Fim.
            Loading_Fim(False)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Espelho da nota (sem valor fiscal) do lançamento atual.</summary>
    Private Sub Relatorio_Conferencia()
        Try
            If Not Preparar_Impressao() Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            frm_Chamou = Me.Name & "_Conferencia"
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            Ds_Formula_Relatorio = "{SEL_NOTAS_EMITIDAS.CD_NOTA} = " & CLng(lbl_Cod.Text)
            Centra_Relatorio("rel_Notas_Emitidas_Conferencia.lay", "NOTA FISCAL.", "Espelho da Nota Fiscal - SEM VALOR FISCAL")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Romaneio da nota, ao fechar a DANFE, quando o usuário confirma.</summary>
    Private Sub ImprimirRomaneio()
        ' Asks only when the note has a saved code, then prints through Relatorio(1).
        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
        If MsgBox("Deseja Imprimir o Romaneio?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Atenção") <> MsgBoxResult.Yes Then Exit Sub
        Relatorio(1)
    End Sub

    ''' <summary>
    ''' Envia a nota aberta ao e-Doc (como a tela de outras notas dinâmica faz por nota): valida a
    ''' integração e o cliente, gera os anexos e prepara o envio para cada e-mail do cliente; sem
    ''' problema, a nota fica marcada como integrada.
    ''' </summary>
    Private Sub EnviarEDoc()
        Try
            Dim servicoEdoc As New Mivorio.Empresarial.Servico.IntegracaoEDoc

            ' Stops with guidance when the filial and user have no integration data or token.
            If Not servicoEdoc.ValidarUrlIntegracao(Variaveis.Codigo_Filial, Variaveis.Codigo_Usuario) Then
                MsgBox("Informe os dados de integração e o token do usuário para efetuar a integração dos documentos.", MsgBoxStyle.Information, "Atenção")
                Exit Sub
            End If

            ' Both codes must be numeric. A failure here falls into the generic message at the
            ' end.
            Dim codigoLancamento As Integer = CInt(txt_Codigo.Text)
            Dim codigoCliente As Integer = CInt(txt_Entidade.Text)
            Dim resultado As New System.Text.StringBuilder
            ' An empty result from the client validation means the client could not be set up,
            ' which is reported below.
            Dim clienteEdoc = servicoEdoc.ValidarClienteEdoc(codigoCliente, dadosIntegracao)

            If clienteEdoc <> "" Then
                Dim informacoesNota = ObterInformacoesOutrasNotas(codigoLancamento)
                GerarAnexosEnvioEdoc(codigoLancamento, informacoesNota, configuracoesEmpresa, "")

                ' E-mails may be separated by commas or semicolons. "a@x,b@y" makes two
                ' recipients, each trimmed, and the note's name without hyphens goes with each.
                For Each item In informacoesNota.email.Replace(",", ";").Split(";"c)
                    Dim usuario As New Mivorio.Empresarial.Servico.DocumentosEdoc.UsuarioEdoc
                    usuario.Email = Trim(item)
                    usuario.Nome = informacoesNota.nome.Replace("-", "")
                    resultado.Append(servicoEdoc.PrepararArquivosEnvio(dadosIntegracao, clienteEdoc, codigoLancamento, Variaveis.Codigo_Filial, codigoCliente, usuario, "", Nothing, "", ""))
                Next

                ' Success is judged from the collected text. When no returned message contains the
                ' note code, the note is marked as integrated and its MD5 is recorded.
                If Not resultado.ToString.Contains(codigoLancamento) Then
                    Executar_Consulta("UPDATE DBO.TBL_NOTAS_EMITIDAS SET X_INTEGRADO_EDOC = 1 WHERE CD_NOTA = ?", CLng(codigoLancamento))
                    GravarMD5(String.Format("CD_NOTA = {0}", codigoLancamento), "TBL_NOTAS_EMITIDAS", "")
                End If
            Else
                resultado.AppendLine(String.Format("Nota {0} | Problema ao cadastrar o cliente, verifique a inscrição federal e token de acesso.", codigoLancamento))
            End If

            ' Any collected text, including the client error, is shown in one message.
            If resultado.Length > 0 Then
                MsgBox(String.Format("Ocorreram alguns problemas ao integrar a nota:{0}{1}", Environment.NewLine, resultado.ToString), MsgBoxStyle.Information, "Atenção")
            End If
        Catch ex As Exception
            ' Every exception shows the same configuration message, without details.
            MsgBox("Houve um erro ao tentar cadastrar os documentos no Edoc, verifique os dados de configuração.", MsgBoxStyle.Information, "Atenção")
        End Try
    End Sub

    ''' <summary>
    ''' Pesquisa de entidades (código e descrição); com filtroFilial, só as da filial atual. O código
    ''' escolhido volta pela pesquisa.
    ''' </summary>
    Private Sub ChamarTelaPesquisaEntidades(filtroFilial As Boolean)
        frm_Nome = Me.Name
        ' Cleared first so that, after the modal search closes, it holds only what this search
        ' chose.
        Codigo_Pesquisado = Nothing

        Dim Parametros As New ParametrosPesquisa
        Parametros.tituloFormulario = "Pesquisa de Entidades"
        Parametros.AdicionarColunaGrid("Codigo", "CD_ENTIDADE", False, 300, True, False, DataGridViewContentAlignment.NotSet)
        Parametros.AdicionarColunaGrid("Descrição", "DS_ENTIDADE", False, 1100, True, True, DataGridViewContentAlignment.NotSet)
        Parametros.tabelaPesquisa = "TBL_ENTIDADES"
        ' With filtroFilial, only entities of Codigo_Filial are listed. Otherwise all of them are.
        Parametros.sqlPesquisa = $"SELECT CD_ENTIDADE, DS_ENTIDADE FROM TBL_ENTIDADES {If(filtroFilial, $"WHERE CD_FILIAL = {CLng(Codigo_Filial)}", "")}"

        Dim frmPesquisaGrid As New frmPesquisaPadraoPraticagem(Parametros, 0)
        frmPesquisaGrid.ShowDialog()
    End Sub

    ''' <summary>
    ''' O lançamento (entidade, forma de pagamento, produtos e desconto da tela) para a validação da
    ''' forma de pagamento; o serviço de validação fica em _lancamentoValidacoes.
    ''' </summary>
    Private Function PreencherObjetoValidarFormaPagamento() As Mivorio.Empresarial.Entities.Faturamento.Parametros.RetornoValidacaoFormaPagamento
        Dim _lancamento = New Mivorio.Empresarial.Entities.Faturamento.NotaFiscal.NotaFiscal
        ' Val turns empty or bad text into 0 for both values, and a non-numeric entity or note
        ' code becomes 0.
        _lancamento.ValorDesconto = CDec(Val(txt_VlDesconto.Text))
        _lancamento.CodigoEntidade = If(IsNumeric(txt_Entidade.Text), CInt(txt_Entidade.Text), 0)
        _lancamento.ValorMateriais = CDec(Val(ed_VlProdutos.Text))
        _lancamento.CodigoEmpresa = Codigo_Empresa
        _lancamento.CodigoFilial = Codigo_Filial
        ' Unlike the other fields, the payment code goes through Convert.ToInt32, so txt_FrPagto
        ' must hold an integer.
        _lancamento.CodigoFormaPagamento = Convert.ToInt32(txt_FrPagto.Text)
        _lancamento.Codigo = If(IsNumeric(txt_Codigo.Text), Convert.ToInt32(txt_Codigo.Text), 0)

        ' Each call replaces _lancamentoValidacoes with a service built on the same note object
        ' that the result returns.
        _lancamentoValidacoes = New Mivorio.Empresarial.Negocios.Faturamento.LancamentoFormaPagamentoValidacoesServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia,
                                                                                                                     Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.NotaFiscal, _lancamento)

        Dim retorno As New Mivorio.Empresarial.Entities.Faturamento.Parametros.RetornoValidacaoFormaPagamento
        retorno.Lancamento = _lancamento
        retorno.OrigemPagamento = Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.NotaFiscal
        retorno.CodigoUsuarioLogado = Codigo_Usuario
        ' The operation is always Inclusao, even when the screen holds a saved code.
        retorno.Operacao = Mivorio.Empresarial.Entities.Faturamento.Enumeradores.OperacaoLancamento.Inclusao
        Return retorno
    End Function

    ''' <summary>
    ''' Relê as marcas do tipo de documento da nota (importação, estoque futuro, crédito de IPI,
    ''' contranota, busca de forma de pagamento e carteira, rateio, frete de origem e entrega
    ''' futura) sem mexer nos campos da tela.
    ''' </summary>
    Private Sub Get_Dados_Tipo_Documento()
        ' A non-numeric type or a type missing for the company leaves every flag at its previous
        ' value.
        If Not IsNumeric(txt_TipoDoc.Text) Then Exit Sub

        Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT X_NOTA_IMPORTACAO, X_ESTOQUE_FUTURO, X_CREDITO_IPI, X_CONTRA_NOTA_PRODUTOR, X_BUSCAR_FORMA_PAGAMENTO_ENTIDADE, " &
                                                      "X_BUSCAR_CARTEIRA_ENTIDADE, X_VALOR_UNITARIO_RATEIO, X_ZERAR_FRETE_DOCUMENTO_ORIGEM, NR_TIPO_ENTREGA_FUTURA " &
                                                      "FROM DBO.SEL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = ? AND CD_EMPRESA = ?", CLng(txt_TipoDoc.Text), CLng(Codigo_Empresa))
        If Not Rs.EOF Then
            X_Nota_Importacao = Marca(Rs, "X_NOTA_IMPORTACAO")
            X_Estoque_Futuro = Marca(Rs, "X_ESTOQUE_FUTURO")
            X_Credito_IPI = Marca(Rs, "X_CREDITO_IPI")
            X_Contra_Nota = Marca(Rs, "X_CONTRA_NOTA_PRODUTOR")
            X_Buscar_Forma_Pagamento = Marca(Rs, "X_BUSCAR_FORMA_PAGAMENTO_ENTIDADE")
            X_Buscar_Carteira = Marca(Rs, "X_BUSCAR_CARTEIRA_ENTIDADE")
            X_Valor_Unitario_Rateio = Marca(Rs, "X_VALOR_UNITARIO_RATEIO")
            X_Zerar_Frete_Documento_Origem = Marca(Rs, "X_ZERAR_FRETE_DOCUMENTO_ORIGEM")
            NrTipoEntrega = CInt(Val(Rs.Fields("NR_TIPO_ENTREGA_FUTURA").Value))
            ' Future delivery is on whenever the delivery type number is above zero.
            X_Entrega_Futura = NrTipoEntrega > 0
        End If
        Rs.Close()
    End Sub

    ''' <summary>As configurações do tipo de documento valem para o faturamento que começa.</summary>
    Private Sub Carrega_Configuracao_Tipo_Documento()
        ' Only rereads the type flags through Get_Dados_Tipo_Documento.
        Get_Dados_Tipo_Documento()
    End Sub

    ''' <summary>
    ''' Reads one flag column. Nothing or DBNull gives False, and any other value goes through
    ''' CBool, so 1 gives True and 0 gives False.
    ''' </summary>
    Private Shared Function Marca(ByVal Rs As ADODB.Recordset, ByVal Campo As String) As Boolean
        Dim Valor As Object = Rs.Fields(Campo).Value
        Return Valor IsNot Nothing AndAlso Not IsDBNull(Valor) AndAlso CBool(Valor)
    End Function

    ''' <summary>A série da nota precisa estar ativa para faturar.</summary>
    Private Function X_Confirmar_Faturar_Lancamento(ByVal X_Reprocessar_Faturamento As Boolean) As Boolean
        ' Unlike the X_ checks above, this returns True to go on. A False from
        ' Valida_Serie_Inativa marks the series field and blocks billing.
        If Not Valida_Serie_Inativa(txt_SerieNF.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Série Inativa, selecione outra.")
            MsgBox("Não é Possível Faturar pois a série selecionada esta inativa!", vbOKOnly + vbExclamation, My.Application.Info.Title)
            Return False
        End If
        Return True
    End Function

    ''' <summary>Algum item da nota está sem CFOP.</summary>
    Private Function X_Material_Sem_CFOP() As Boolean
        Atualizar_Menu_Status("Aguarde... Verificando CFOP's.")
        ' Returns the negation of the CFOP lookup over the note's items, so True means billing
        ' must stop.
        Return Not Busca_CFOP_Lancamento("TBL_NOTAS_EMITIDAS_ITENS", "CD_NOTA = " & CLng(lbl_Cod.Text))
    End Function

    ''' <summary>Avisa quais produtos da nota estão inativos no cadastro.</summary>
    Private Sub X_Alerta_Produto_Inativo()
        Dim Inativos As New System.Text.StringBuilder
        ' Lists the note's items whose material is inactive. This only warns and never blocks
        ' billing.
        Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT I.CD_MATERIAL, M.DS_MATERIAL FROM DBO.TBL_NOTAS_EMITIDAS_ITENS I " &
                                                      "INNER JOIN DBO.TBL_MATERIAIS M ON M.CD_MATERIAL = I.CD_MATERIAL WHERE I.CD_NOTA = ? AND M.X_ATIVO = 0",
                                                      CLng(lbl_Cod.Text))
        Do While Not Rs.EOF
            Inativos.AppendLine(Rs.Fields("CD_MATERIAL").Value & " - " & Rs.Fields("DS_MATERIAL").Value)
            Rs.MoveNext()
        Loop
        Rs.Close()
        If Inativos.Length > 0 Then
            MsgBox("ATENÇÃO! Produtos Inativos no Documento:" & vbNewLine & Inativos.ToString, vbExclamation + vbOKOnly, My.Application.Info.Title)
        End If
    End Sub

    ''' <summary>
    ''' Acrescenta às observações da nota os dados do transportador de redespacho (nome, endereço,
    ''' cidade/UF, IE e CNPJ), como a tela de outras notas dinâmica faz.
    ''' </summary>
    Private Sub Atualiza_Observacoes_Transportador_Redespacho()
        Try
            ' Needs a transporter code above zero and a saved note. Otherwise it does nothing.
            If Not IsNumeric(txt_Transportador_Redespacho.Text) OrElse CLng(txt_Transportador_Redespacho.Text) <= 0 OrElse Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador Redespacho."
            Application.DoEvents()

            Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT DS_ENTIDADE, DS_ENDERECO, NR_NUMERO, DS_CIDADE, DS_UF, NR_IE, NR_CPFCNPJ FROM DBO.SEL_ENTIDADES WHERE CD_ENTIDADE = ?",
                                                          CLng(txt_Transportador_Redespacho.Text))
            If Not Rs.EOF Then
                Dim Ds_Obs As String = ""
                ' Null fields are skipped along with their separators. A full row gives
                ' "Transportador Redespacho - NAME,ADDRESS, NUMBER, CITY/UF, IE, CNPJ".
                If Not IsDBNull(Rs.Fields("DS_ENTIDADE").Value) Then Ds_Obs &= "Transportador Redespacho - " & Rs.Fields("DS_ENTIDADE").Value & ","
                If Not IsDBNull(Rs.Fields("DS_ENDERECO").Value) Then Ds_Obs &= Rs.Fields("DS_ENDERECO").Value & ", "
                If Not IsDBNull(Rs.Fields("NR_NUMERO").Value) Then Ds_Obs &= Rs.Fields("NR_NUMERO").Value & ", "
                If Not IsDBNull(Rs.Fields("DS_CIDADE").Value) Then Ds_Obs &= Rs.Fields("DS_CIDADE").Value & "/"
                If Not IsDBNull(Rs.Fields("DS_UF").Value) Then Ds_Obs &= Rs.Fields("DS_UF").Value & ", "
                If Not IsDBNull(Rs.Fields("NR_IE").Value) Then Ds_Obs &= Rs.Fields("NR_IE").Value & ", "
                If Not IsDBNull(Rs.Fields("NR_CPFCNPJ").Value) Then Ds_Obs &= Rs.Fields("NR_CPFCNPJ").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações do Lançamento."
                Application.DoEvents()
                ' The choice depends on the observations box on screen. When it is blank, DS_OBS
                ' is overwritten. Otherwise the text is appended after a space, so each call
                ' appends again.
                If Trim(txt_OBS.Text) = "" Then
                    Executar_Consulta("UPDATE DBO.TBL_NOTAS_EMITIDAS SET DS_OBS = ? WHERE CD_NOTA = ?", Ds_Obs, CLng(lbl_Cod.Text))
                Else
                    Executar_Consulta("UPDATE DBO.TBL_NOTAS_EMITIDAS SET DS_OBS = ISNULL(DS_OBS, '') + ' ' + ? WHERE CD_NOTA = ?", Ds_Obs, CLng(lbl_Cod.Text))
                End If
                ' The note's MD5 is recorded again after DS_OBS changes, as after the integration
                ' update.
                GravarMD5($"CD_NOTA = {CLng(lbl_Cod.Text)}", "TBL_NOTAS_EMITIDAS", "")
            End If
            Rs.Close()
        Catch vErro As Exception
            Trata_Erros(vErro.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>O tipo de documento da nota atualiza a ficha técnica (X_ATUALIZA_FICHA_TECNICA).</summary>
    Private Function IsAtualizarFichaTecnica() As Boolean
        If Not IsNumeric(txt_TipoDoc.Text) Then Return False
        Dim Atualiza As Object = Busca_Valor_Parametros("SELECT X_ATUALIZA_FICHA_TECNICA FROM DBO.TBL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = ?", CLng(txt_TipoDoc.Text))
        ' No value for the type gives False.
        Return Atualiza IsNot Nothing AndAlso CBool(Atualiza)
    End Function

    ''' <summary>
    ''' Avisa quando o número de ordem de compra da nota já está em outra nota da mesma entidade.
    ''' </summary>
    Private Sub Verifica_Ordem_Compra()
        Try
            ' A blank order number returns before the error mark below is cleared.
            If Trim(txt_NrOrdemCompra.Text) = "" Then Exit Sub
            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando OC Outros Lançamentos."
                Application.DoEvents()
                ' The current note is excluded by its code, and a new note uses 0 so that every
                ' match counts.
                Dim Cod_Lancamento As Object = Busca_Valor_Parametros("SELECT TOP 1 CD_NOTA FROM DBO.TBL_NOTAS_EMITIDAS WHERE NR_ORDEM_COMPRA = ? AND CD_ENTIDADE = ? AND CD_NOTA <> ?",
                                                                      Trim(txt_NrOrdemCompra.Text), CLng(txt_Entidade.Text), If(IsNumeric(lbl_Cod.Text), CLng(lbl_Cod.Text), 0L))
                If Cod_Lancamento IsNot Nothing Then
                    MsgBox("Ordem de Compra já Informado em Outro Lançamento!" & vbCrLf & "Código Lançamento: " & Cod_Lancamento, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If
            End If
            ' The field's error mark is cleared even after a duplicate warning. The warning never
            ' blocks the entry.
            Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
