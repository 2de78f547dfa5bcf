' Handles the events of the incoming purchase invoice form for the freight, destination supplier
' and status lookups, the plate field, and buttons that open related screens, generate financial
' records, cancel the entry or finalize it. Each lookup field works the same way on Validating:
' numeric text opens a client-side ADODB recordset on the shared connection CnBanco, copies the
' description into the label beside the field, and sets or clears a message on
' frm_Principal.ErrorProvider, while other text clears the label. Buttons that open other screens
' set shared values such as frm_Nome, frm_Chamou or Codigo_Pesquisado around the call. Several
' handlers end with Localizar() so the form shows the entry again. The async handlers await the
' transmission and cancellation services before the local finishing or reload steps run.
Imports System.ComponentModel
Imports System.Reflection
Imports ADODB
Imports dalroLor.ConexaoBd
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Consultas.Entidades
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.Repositorio.Compras
Imports Mivorio.Empresarial.Utilitarios.Enums.Compras
Imports Mivorio.Empresarial.Utilitarios.Enums.Fiscais
Imports Mivorio.Empresarial.Utilitarios.Enums.Integracoes
Imports Mivorio.MercosMobile
Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Empty text sets the required error, text equal to txt_DescCampo skips every check, numeric
    ''' text is looked up in TBL_FRETES, and any other text clears the label and sets the required
    ''' error. Only an unknown numeric code cancels validation and keeps focus in the box; empty or
    ''' non-numeric text shows the error but lets focus leave.
    ''' </summary>
    Private Sub txt_Frete_Validating(sender As Object, e As CancelEventArgs) Handles txt_Frete.Validating
        Try
            If txt_Frete.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                lbl_Frete.Text = ""
            ElseIf txt_Frete.Text = txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(txt_Frete.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Frete."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim TbFrete As New Recordset
                With TbFrete
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count, which the
                    ' branch below depends on; a server-side cursor can report -1.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The text is already known to be numeric, but CLng still throws when the
                    ' value is too large for a Long, and the Catch block reports it instead.
                    Dim strSQL As String

                    'PESQUISA CADASTRO DE FRETE
                    strSQL = "SELECT DS_FRETE FROM DBO.TBL_FRETES WHERE CD_FRETE = " & CLng(txt_Frete.Text)

                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Name, 0, TbFrete, strSQL)

                    strSQL = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Nenhum Registro com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the freight box until a code that exists is
                        ' entered.
                        e.Cancel = True
                    Else
                        lbl_Frete.Text = .Fields("DS_FRETE").Value
                        ' An empty message is passed once the lookup succeeds, replacing any error
                        ' left from an earlier failed attempt.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    TbFrete = Nothing
                End With

            Else
                lbl_Frete.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome is set to this form's name plus "_Frete" before the generic search opens, so it
    ''' carries the form-and-field key while the search is shown.
    ''' </summary>
    Private Sub btn_Frete_Click(sender As System.Object, e As System.EventArgs) Handles btn_Frete.Click
        Try
            frm_Nome = Me.Name & "_Frete"
            Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Stops at once if Set_Registro_Bloqueado returns True. A new entry, with no numeric code in
    ''' lbl_Cod, is saved first, and the handler stops if the save left no numeric code. An existing
    ''' entry is saved only if the user may alter records, btn_Editar is disabled and the user
    ''' confirms. The withheld tax screen then opens and the entry is reloaded.
    ''' </summary>
    Private Sub btn_ImpostoRetido_Click(sender As System.Object, e As System.EventArgs) Handles btn_ImpostoRetido.Click
        Try

            If Set_Registro_Bloqueado(True, 1, TbNFEntrada, Me) Then Exit Sub
            'GRAVA CASO ESTEJA INCLUINDO
            If Not IsNumeric(lbl_Cod.Text) Then
                ' SALVA
                Gravar(0)
                'Se ocorreu erro ao Gravar novo registro, Sai da Sub sem Continuar
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                'VERIFICA PERMISSAO PARA GRAVAR CASO SEJA EDICAO
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    'SALVA CASO O USUARIO MUDOU ALGUM DADO DO REGISTRO E QUISER GRAVAR ANTES DE SEGUIR PARA IMPOSTOS RETIDOS
                    If btn_Editar.Enabled = False Then If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Gravar(0)
                End If
            End If
            'MONTA TELA DE IMPOSTOS RETIDOS
            Centra_Detalhamento(frm_NotaFiscal_Entrada_Imposto_Retido, 4)
            ' Localizar runs after the detail screen call, with Codigo_Pesquisado set to this
            ' entry's code.
            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Chamou records this form as the caller before the label screen opens as an MDI child of
    ''' frm_Principal.
    ''' </summary>
    Private Sub btn_EmitirEtiquetasMateriais_Click(sender As System.Object, e As System.EventArgs) Handles btn_EmitirEtiquetasMateriais.Click
        frm_Chamou = Me.Name
        CentraMDIFilho(frm_Principal, frm_Materiais_Etiquetas, 0)
    End Sub

    Private Sub btn_ImprimirLancamentoAtual_Click(sender As Object, e As EventArgs) Handles btn_ImprimirLancamentoAtual.Click
        Relatorio()
    End Sub

    ''' <summary>
    ''' Both print buttons run the same Relatorio routine.
    ''' </summary>
    Private Sub btn_ImprimirNotaLiquidacao_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_Nota_Liquidacao.Click
        Relatorio()
    End Sub

    Private Sub txt_Fornecedor_Destino_EnabledChanged(sender As Object, e As EventArgs) Handles txt_Fornecedor_Destino.EnabledChanged

    End Sub
    Private Sub txt_Fornecedor_Destino_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Fornecedor_Destino.GotFocus
        ComFocus(Me, txt_Fornecedor_Destino, "Código do Fornecedor Destino.", 1)
    End Sub
    Private Sub txt_Fornecedor_Destino_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Fornecedor_Destino.LostFocus
        SemFocus(Me, txt_Fornecedor_Destino, 1)
    End Sub
    ''' <summary>
    ''' The typed character's code goes through Numeros, and the code it returns replaces the key.
    ''' </summary>
    Private Sub txt_Fornecedor_Destino_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Fornecedor_Destino.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Fornecedor_Destino_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Fornecedor_Destino.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the supplier search the same way the
            ' button does.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Fornecedor_Destino_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Numeric text matches either CD_ENTIDADE or the document number cleaned by
    ''' LIMPAR_CNPJ_ALFANUMERICO. Typing 42 finds entity 42 or any entity whose cleaned document
    ''' number is "42", and the box is then rewritten with the matching entity's code. When several
    ''' rows match, the fields are read from the first row.
    ''' </summary>
    Private Sub txt_Fornecedor_Destino_Validating(sender As Object, e As CancelEventArgs) Handles txt_Fornecedor_Destino.Validating
        Try
            If IsNumeric(txt_Fornecedor_Destino.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Fornecedor."
                Application.DoEvents()

                Dim TbFornecedor As New Recordset
                With TbFornecedor
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Dim strSQL As String

                    'PESQUISA CADASTRO DE FORNECEDOR
                    strSQL = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " & CLng(txt_Fornecedor_Destino.Text) & " OR DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '" & txt_Fornecedor_Destino.Text.Replace("'", "''") & "')"

                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Name, 0, TbFornecedor, strSQL)

                    strSQL = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor_Destino, "Nenhum Registro com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Replaces the typed value with the entity code, so a value entered as a
                        ' document number leaves the box holding the code.
                        txt_Fornecedor_Destino.Text = .Fields("CD_ENTIDADE").Value
                        lbl_Fornecedor_Destino.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor_Destino, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    TbFornecedor = Nothing
                End With

            Else
                lbl_Fornecedor_Destino.Text = ""
                ' For empty or non-numeric text, whether the field is required depends on
                ' txt_Sintegra: codes 9, 10 and 11 always set the error, codes 57 and 8 set it
                ' only when X_Obrigatorio_Fornecedor_57_8 is True, and every other code clears it.
                ' No branch here cancels validation, so focus can leave the box.
                Select Case txt_Sintegra.Text
                    Case 9, 10, 11
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor_Destino, "Código do Fornecedor é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    Case 57, 8
                        If X_Obrigatorio_Fornecedor_57_8 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor_Destino, "Código do Fornecedor de Destino é Obrigatório Segundo as Configurações de Compra.",
                                          Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        End If
                    Case Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor_Destino, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End Select
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' NameOf passes the literal text "frm_Fornecedor" to the entity search.
    ''' </summary>
    Private Sub btn_Fornecedor_Destino_Click(sender As System.Object, e As System.EventArgs) Handles btn_Fornecedor_Destino.Click
        Try
            frm_Nome = Me.Name & "_Fornecedor_Destino"
            Centra_Pesquisa(frm_PesqEntidades, NameOf(frm_Fornecedor), False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each step can stop the finalize. It stops when ObterOrdensCompraPendentesLancamentoEntrada
    ''' returns True for this entry. Otherwise it transmits pending NFE cancellation requests, then
    ''' checks transmissions and then cancellations. Each check's result goes to
    ''' MostrarNotificacaoErrosTransmissao, and a False return stops the handler.
    ''' Finaliza_Lancamento runs only after every step has passed.
    ''' </summary>
    Private Async Sub btn_Finalizar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Finalizar.Click
        If ObterOrdensCompraPendentesLancamentoEntrada(CLng(txt_Codigo.Text)) Then
            Return
        End If
        Dim acbrAdm As New ACBrAdmAction
        Await acbrAdm.TransmiteSolicitacoesCancelamentos(TiposDocumentos.NFE)

        If Not MostrarNotificacaoErrosTransmissao(Await VerificarTransmitirModelos()) Then
            Return
        End If
        If Not MostrarNotificacaoErrosTransmissao(Await VerificarCancelamentoModelos()) Then
            Return
        End If

        Call Finaliza_Lancamento()
    End Sub

    Private Sub ed_Status_GotFocus(sender As System.Object, e As System.EventArgs) Handles ed_Status.GotFocus
        ComFocus(Me, ed_Status, "Código do Status.", 1)
    End Sub

    Private Sub ed_Status_LostFocus(sender As System.Object, e As System.EventArgs) Handles ed_Status.LostFocus
        SemFocus(Me, ed_Status, 1)
    End Sub

    Private Sub ed_Status_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Status.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Unlike the freight and supplier lookups, an unknown status code shows an error without
    ''' cancelling validation. Non-numeric text clears both the label and the error.
    ''' </summary>
    Private Sub ed_Status_Validating(sender As Object, e As CancelEventArgs) Handles ed_Status.Validating
        Try
            If IsNumeric(ed_Status.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
                Application.DoEvents()

                Dim Tb As New Recordset
                With Tb
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Dim strSQL As String

                    'PESQUISA CADASTRO DE STATUS
                    strSQL = "SELECT CD_STATUS, DS_STATUS FROM DBO.TBL_STATUS WHERE CD_STATUS = " & CLng(ed_Status.Text)

                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Name, 0, Tb, strSQL)

                    strSQL = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "Nenhum Status com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    Else
                        lbl_Status.Text = .Fields("DS_STATUS").Value
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Tb = Nothing
                End With

            Else
                lbl_Status.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' After confirmation, the entry's CD_STATUS is set to 5 in the database first. The ISS
    ''' cancellation and the integration cancellation are awaited next. Linked purchase orders are
    ''' cancelled after that, and the entry is reloaded last.
    ''' </summary>
    Private Async Sub btn_CancelaNF_Click(sender As Object, e As EventArgs) Handles btn_CancelaNF.Click

        If MsgBox("Confirma Cancelamento da Nota Fiscal de Entrada?",
                  vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
            frm_Principal.st_Status.Text = "Aguarde... Cancelando Nota Fiscal de Entrada."
            Application.DoEvents()

            ' Cancela Nota Fiscal
            If Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Name, "X_FATURA_AVULSA", "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "CD_ENTRADA = " & CLng(txt_Codigo.Text), "", "") = True Then
                ' Busca_Campo_Tabela reads X_FATURA_AVULSA for this CD_ENTRADA. Entries where it
                ' is True also get X_ATIVO = 0, while other entries change only their status.
                ConexaoBd.CnBanco.Execute("UPDATE TBL_COMPRAS_NOTAFISCAL_ENTRADA SET CD_STATUS = 5, X_ATIVO = 0 WHERE CD_ENTRADA = " & CLng(txt_Codigo.Text))
            Else
                ConexaoBd.CnBanco.Execute("UPDATE TBL_COMPRAS_NOTAFISCAL_ENTRADA SET CD_STATUS = 5 WHERE CD_ENTRADA = " & CLng(txt_Codigo.Text))
            End If
            Await justoGateway.ExecutarCancelamentoIssNF(Convert.ToInt64(txt_Codigo.Text), EFatorGerador.NotaEntrada)

            Await TransmitirCancelamentosSiga()
            CancelaOrdensCompraVinculadas()
            ' Reloading comes after every cancellation step, so the form shows the updated status.
            Codigo_Pesquisado = CLng(txt_Codigo.Text) : Localizar()
        End If
    End Sub

    ''' <summary>
    ''' CInt limits the code to the Integer range, so a larger value throws OverflowException here.
    ''' </summary>
    Private Sub CancelaOrdensCompraVinculadas()

        _comprasServico.CancelarOrdensCompraVinculada(CInt(txt_Codigo.Text))

    End Sub

    ''' <summary>
    ''' Saves the movement for this entry and returns early when GravarSiga gives Nothing. Otherwise
    ''' it transmits the saved movement together with a fixed text that names the operation.
    ''' </summary>
    Private Async Function TransmitirIntegracoesApiSiga() As Task

        Dim transmissaoNotas = New TransmissaoNotasEntradaSigaService()

        Dim movimentacaoGravada = Await transmissaoNotas.GravarSiga(CInt(txt_Codigo.Text))
        If movimentacaoGravada Is Nothing Then
            Return
        End If

        Await transmissaoNotas.TransmitirIntegracao(movimentacaoGravada, "Compras.TransmitirIntegracaoSiga(MovimentacaoGravadaSiga movimentacaoGravadaSiga)")
    End Function

    ''' <summary>
    ''' Resolves the cancellation service through Provider.Obter, then awaits its transmission for
    ''' this entry's code along with the name from GetCurrentMethod.
    ''' </summary>
    Private Async Function TransmitirCancelamentosSiga() As Task

        Dim cancelamentoNotaEntradaSigaService = Provider.Obter(Of ICancelamentoNotaEntradaSigaService)()

        Await cancelamentoNotaEntradaSigaService.TransmitirIntegracao(CInt(txt_Codigo.Text),
                                                                      MethodBase.GetCurrentMethod().Name)
    End Function

    ''' <summary>
    ''' Builds a new two-item list each call, holding EntradaAutomatica and Devolucao.
    ''' </summary>
    Private Function ObterTiposMovimentacoesSigaNotaEntrada() As List(Of EOrigemMovimentacaoAgrotoxicoIntegracao)
        Return {EOrigemMovimentacaoAgrotoxicoIntegracao.EntradaAutomatica,
                EOrigemMovimentacaoAgrotoxicoIntegracao.Devolucao}.ToList()
    End Function
    ''' <summary>
    ''' CD_TIPO_PAGAMENTO of the chosen payment form decides the path. For type 1 with no parcels
    ''' and no day settings, the user is warned, and the default button is No. Parcels are generated
    ''' when none exist. Type 0 then goes to Gera_Caixa and any other type to Gera_Contas_APagar. A
    ''' failed step exits before the success message.
    ''' </summary>
    Private Sub btn_Gerar_Financeiro_Click(sender As System.Object, e As System.EventArgs) Handles btn_Gerar_Financeiro.Click
        Try

            'ENCERRA SE O USUARIO DESISTIR DE GERAR
            If MsgBox("Confirma Gerar Financeiro do Lançamento Atual?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Gerando Financeiro."
            Application.DoEvents()

            'VERIFICACAO SE PRECISA GERAR PARCELAS INCLUSO PRA CASO SEJA FINANCEIRO AVULSO 07/10/2006
            If Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Name, "CD_TIPO_PAGAMENTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & CLng(txt_FrPagto.Text), "", "") = 1 Then
                If Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS", "CD_ENTRADA = " & CLng(lbl_Cod.Text)) <= 0 Then
                    If Busca_Count("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS", "CD_FORMA_PAGAMENTO = " & CLng(txt_FrPagto.Text)) <= 0 Then
                        If MsgBox("Atenção!!! A Forma de Pagamento Utilizada não Configurada para Gerar Parcelas Financeiras." & vbNewLine & vbNewLine & "Confirma Continuar Lançamento?", vbQuestion + vbYesNo + vbCritical + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
                    End If
                End If
            End If

            ' When VerificarGerarRetidos returns True, the existing parcels are deleted, so the
            ' count check below sees zero and rebuilds them.
            If VerificarGerarRetidos(CInt(lbl_Cod.Text)) Then _buscarComprasServico.DeletarParcelasNotaEntrada(CInt(lbl_Cod.Text))

            'GERA AS PARCELAS
            If Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS", "CD_ENTRADA = " & CLng(lbl_Cod.Text)) <= 0 Then
                If Not Documento_Gera_Parcelas(Nothing) Then Exit Sub
            End If
            'GERA AS CONTAS A PAGAR
            If Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Name, "CD_TIPO_PAGAMENTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & CLng(txt_FrPagto.Text), "", "") = 0 Then
                If Not Gera_Caixa(lbl_Cod.Text, txt_FrPagto.Text) Then Exit Sub
            Else
                If Not Gera_Contas_APagar(lbl_Cod.Text, txt_FrPagto.Text, txt_Carteira.Text, txt_Fornecedor.Text, False) Then Exit Sub
            End If

            ' Type 1 must end with at least one parcel. If the count is still zero after
            ' generation, the handler stops before reporting success.
            If Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Name, "CD_TIPO_PAGAMENTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & CLng(txt_FrPagto.Text), "", "") = 1 Then
                If Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS", "CD_ENTRADA = " & CLng(lbl_Cod.Text)) <= 0 Then
                    MsgBox("Parcelas Financeiras não foram Geradas!" & vbNewLine & "Verifique o detalhamento de Parcelas. Processo não Pode Continuar.", vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            MsgBox("Dados Financeiros Gerados com Sucesso.", vbInformation, My.Application.Info.Title)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the import screen and reloads the entry, then scans its items. If any item has
    ''' X_GERAR_IMPOSTOS_RETIDOS True, the withheld tax screen opens so the user sees it right after
    ''' importing.
    ''' </summary>
    Private Sub btn_Importar_Dados_Click(sender As System.Object, e As System.EventArgs) Handles btn_Importar_Dados.Click
        frm_Chamou = Me.Name
        Centra_Detalhamento(frm_Importar_Lancamentos, 0)
        Localizar()

        Dim strSQL As String = String.Empty

        ' VERIFICA SE EXISTEM ITENS QUE PODEM GERAR RETIDOS
        Dim Tb_IMPOSTO As New Recordset

        If IsNumeric(txt_Codigo.Text) Then
            With Tb_IMPOSTO
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                strSQL = "SELECT X_GERAR_IMPOSTOS_RETIDOS FROM dbo.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = " & CLng(txt_Codigo.Text)

                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_IMPOSTO, strSQL)

                strSQL = String.Empty

                If .RecordCount > 0 Then
                    ' Exit Do stops at the first flagged item, since one is enough to open the
                    ' screen.
                    .MoveFirst()
                    Do While Not .EOF
                        'SE EXISTIR ALGUM ITEM QUE PODE GERAR RETIDO MONTA TELA PARA EVITAR QUE O USUARIO ESQUEÇA DE GERAR
                        If .Fields("X_GERAR_IMPOSTOS_RETIDOS").Value = True Then
                            frm_Nome = "GERAR_RETIDOS"
                            Exit Do
                        End If
                        .MoveNext()
                    Loop
                End If
            End With
        End If

        ' The test reads the shared frm_Nome, so it passes whenever that field holds
        ' "GERAR_RETIDOS", whether the loop above set it or it was set earlier.
        If frm_Nome = "GERAR_RETIDOS" Then Centra_Detalhamento(frm_NotaFiscal_Entrada_Imposto_Retido, 4)

    End Sub

    Private Sub btn_Copiar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Copiar.Click
        Copiar_Registro()
    End Sub

    Private Sub txt_Placa_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Placa.GotFocus
        ComFocus(Me, txt_Placa, "Número da Placa - Veículo Transportador.", 1)
    End Sub
    Private Sub txt_Placa_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Placa.LostFocus
        SemFocus(Me, txt_Placa, 1)
    End Sub
    ''' <summary>
    ''' Each typed key is replaced by what Letras returns for it with the False argument.
    ''' </summary>
    Private Sub txt_Placa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Placa.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

End Class
