' Event handlers and helpers for the service-invoice (NFS-e) billing form. Field handlers record
' problems on frm_Principal's shared ErrorProvider, and FormClosing checks that provider before it
' lets the form close. The detail buttons first save the note through Gravar when it has no
' numeric code, open a child screen, and then reload the note with Localizar. Issuing starts in
' btn_NFE_Click and runs through Documento_NFSE, which builds the document, saves the note, and
' generates, signs and sends the XML according to _configuracaoNfse.UtilizaApi. It then reads the
' returned error code and message, and on success sets status 2 and writes installments and
' boletos. State passes through the Variaveis module (frm_Nome, frm_Chamou, Codigo_Pesquisado) and
' through the ed_Status text, where 2 means already invoiced.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Entities.Usuarios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.Empresarial.Utilitarios.Extensions
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class

Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form

    Private Sub txt_Documento_LostFocus(sender As Object, e As System.EventArgs) Handles ed_Documento.LostFocus
        Call Procedures.SemFocus(Me, ed_Documento, 1)
    End Sub
    ''' <summary>
    ''' ComFocus and SemFocus come in pairs across this form: ComFocus runs on entry and receives
    ''' the hint text to show, and SemFocus runs on exit with the same control.
    ''' </summary>
    Private Sub txt_DtEmissao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtEmissao.GotFocus
        Call Procedures.ComFocus(Me, txt_DtEmissao, "Data de Emissão.")
    End Sub
    Private Sub txt_DtEmissao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtEmissao.LostFocus
        Call Procedures.SemFocus(Me, txt_DtEmissao, 1)
    End Sub
    ''' <summary>
    ''' An empty date only sets an error on the shared provider without cancelling, so focus can
    ''' still leave; the pending error then blocks closing through Verifica_ErrorProvider in
    ''' FormClosing.
    ''' </summary>
    Private Sub txt_DtEmissao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao.Validating
        Try
            If txt_DtEmissao.Text = "" Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.")
            Else
                ' Text made only of spaces gets past the empty check above but fails this one, so
                ' it runs no validation at all.
                If Trim(txt_DtEmissao.Text) <> "" Then
                    ' A date that Format_Data rejects cancels validation, which keeps focus in the
                    ' field; the user cannot leave it until the text parses.
                    If Funcoes.Format_Data(txt_DtEmissao, txt_DtEmissao.Text) = False Then
                        e.Cancel = True
                    Else
                        ' Unless X_Digitacao_Retroativa allows back-dated entry, the typed date
                        ' must equal the value from Busca_DataHora_Servidor(1), so the check
                        ' follows the server clock rather than the workstation clock. A mismatch
                        ' is only flagged on the provider and is not cancelled.
                        If Not X_Digitacao_Retroativa AndAlso (CDate(txt_DtEmissao.Text) <> Funcoes.Busca_DataHora_Servidor(1)) Then
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data não pode ser diferente da Data Atual.")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Only users whose TbPermissoes row has X_Alterar true are checked. A disabled btn_Editar is
    ''' read as an edit in progress, which triggers the save prompt.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_NFSe_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore, My.Application.Info.Title)
                        ' Cancel stops the close; Yes saves with Gravar(0); No clears the shared
                        ' error marks and, when the MDI parent is the one closing, disposes this
                        ' form right away.
                        Case MsgBoxResult.Cancel : e.Cancel = True : Exit Sub
                        Case MsgBoxResult.Yes : Call Gravar(0)
                        Case MsgBoxResult.No
                            Call frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Call Me.Dispose()
                    End Select
                End If
                ' This runs after every prompt result, including a save, so any error still on the
                ' provider keeps the form open.
                e.Cancel = Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_VlDesconto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlDesconto.GotFocus
        Call Procedures.ComFocus(Me, txt_VlDesconto, "Valor do Desconto.")
    End Sub
    Private Sub txt_VlDesconto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlDesconto.KeyPress
        ' Verifica_Itens(True) can swallow the key first; only when it lets the key through is the
        ' header discount checked against the item discounts total Vl_Desconto_Itens.
        e.Handled = Verifica_Itens(True)
        If e.Handled = False Then e.Handled = Funcoes.Validar_Desconto_Cabecalho_Item(Vl_Desconto_Itens)
        ' NumerosD rewrites the typed character based on the current text of the focused control.
        ' This runs even when Handled is already True, so KeyChar is replaced either way.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_VlDesconto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlDesconto.LostFocus
        Call Procedures.SemFocus(Me, txt_VlDesconto, 1)
    End Sub
    Private Sub txt_VlDesconto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlDesconto.Validating
        Try
            ' Work is done only when the text differs from Variaveis.txt_DescCampo; leaving the
            ' field with that value unchanged skips the reformatting and the item-discount reset.
            If txt_VlDesconto.Text <> Variaveis.txt_DescCampo Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "")
                Call Formata_Campos()
                ' Zerar_Desconto_Cabecalho_Item receives the new header discount, the item
                ' discount total and the note code, so it can reconcile the two kinds of discount
                ' for this note.
                Call Funcoes.Zerar_Desconto_Cabecalho_Item(txt_VlDesconto.Text, Vl_Desconto_Itens, lbl_Cod.Text, 0)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_VlDesconto_TextChanged(ByVal sender As Object, e As System.EventArgs) Handles txt_VlDesconto.TextChanged
        ' This flag is raised by any text change, including changes made by code such as
        ' Formata_Campos, and not only by typing.
        X_Alterou_Valores = True
    End Sub
    ''' <summary>
    ''' One handler serves both the installment-detail button and the multiple-payment-forms button;
    ''' both open the same payments screen.
    ''' </summary>
    Private Sub btn_Detalhamento_Parcelas_Click(sender As Object, e As System.EventArgs) Handles btn_Detalhamento_Parcelas.Click, btnFormasMultiplasPagamento.Click
        Try

            ' A note without a numeric code has never been saved, so it is saved first. If the
            ' code is still not numeric after Gravar (the save failed or was refused), the method
            ' stops, because the view model below needs CInt of that code.
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                ' For a saved note being edited by a user with alter permission, the user chooses
                ' whether pending edits are saved before the payments screen reads the stored
                ' note.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If
            End If
            Variaveis.frm_Nome = Me.Name

            ' The payments view model is tied to the NotaFiscalFaturamento origin and keyed by the
            ' current company, branch, note code and user, so it works on the stored rows of this
            ' note.
            Dim pagamentosViewModel = New PagamentosViewModel(OrigemPagamento.NotaFiscalFaturamento, CInt(Variaveis.Codigo_Empresa), CInt(Variaveis.Codigo_Filial), CInt(lbl_Cod.Text), CInt(Variaveis.Codigo_Usuario), RepositorioBaseEmpresarial.ObterInstancia, True)
            IntegracaoWindowsForms.ChamarTela(Of PagamentosViewModel)(frm_Principal.boot, pagamentosViewModel, "Integração ecommerce")

            ' Codigo_Pesquisado is set to this note's code just before Localizar, which refreshes
            ' the form after the payments screen returns.
            Variaveis.Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Call Localizar()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Detalhamento_Servicos_Click(sender As Object, e As System.EventArgs) Handles btn_Detalhamento_Servicos.Click
        Try

            ' This uses the same save-first guard as the payments button, because the services
            ' screen also needs a stored note code.
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If
            End If
            ' Both frm_Nome and frm_Chamou are set before the services detail form opens, giving
            ' it the name of this form as its caller.
            Variaveis.frm_Nome = Me.Name : Variaveis.frm_Chamou = "frm_Notas_Faturamento_NFSe"
            Call Procedures.Centra_Detalhamento(frm_Notas_Faturamento_Servicos)
            Variaveis.Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Call Localizar()
            Dim e1 As New CancelEventArgs
            ' After reloading, costs are detailed automatically only when the reloaded total is
            ' positive, the cost button is enabled and X_Detalhar_Custos_Automatico is on. e1 is a
            ' new CancelEventArgs, built only to match the signature of the click handler.
            If ed_VlTotalNF.Text > 0 Then
                If btn_Custos.Enabled = True Then
                    If X_Detalhar_Custos_Automatico = True Then
                        Call btn_Custos_Click(Me, e1)
                    End If
                End If
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_OBS_GotFocus(sender As Object, e As System.EventArgs) Handles txt_OBS.GotFocus
        Call Procedures.ComFocus(Me, txt_OBS, "Observações Gerais.", 1)
    End Sub
    Private Sub txt_OBS_LostFocus(sender As Object, e As System.EventArgs) Handles txt_OBS.LostFocus
        Call Procedures.SemFocus(Me, txt_OBS, 1)
    End Sub
    Private Sub txt_OBS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            ' Ctrl combinations and Enter (13) are ignored, so only the configured search key
            ' Variaveis.Cd_Campo_Pesq opens the standard search in message mode.
            If e.Modifiers = Keys.Control Then Exit Sub
            If e.KeyCode <> 13 Then
                If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                    ' frm_Nome receives this form's name plus "_Mensagem" before the search form
                    ' opens with the "frm_Mensagem" search.
                    Variaveis.frm_Nome = Me.Name & "_Mensagem" : Call Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Mensagem")
                End If
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Nota_Click(sender As Object, e As System.EventArgs) Handles btn_Nota.Click
        Try
            ' The checks run in a fixed order: entity billing block, service items, positive
            ' total, and then the cash register. Each failed check ends the click before
            ' Documento_NotaFiscal runs.
            If Funcoes.validarVendaEntidade(txt_Cliente.Text) Then
                MsgBox(String.Format("Bloquear Faturamento NF ativado no cadastro da entidade: {0}", txt_Cliente.Text), MsgBoxStyle.Information, "Atenção")
                Return
            End If

            If Not Faturamento_Servicos.Validar_Itens_Servico_NF(lbl_Cod.Text) Then
                Exit Sub
            End If

            ' The total field text is compared with zero through an implicit numeric conversion; a
            ' zero or negative total stops the process.
            If ed_VlTotalNF.Text <= 0 Then
                MsgBox("Lançamento Atual Igual a 0 (Zero). Processo não pode ser Realizado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' The open cash-register history is looked up for the current user with 0 as the
            ' second argument; Nothing means no open register was found.
            Dim historicoCaixa = _financeiroRepositorio.ObterHistoricoCaixa(New Usuario() With {.Codigo = CInt(Variaveis.Codigo_Usuario)}, 0)

            ' The cash register matters only for users with a checking account
            ' (CodigoContaCorrente > 0). Users without one go straight to the document, whatever
            ' the register state.
            Dim possuiContaCorrente = _repositorioUsuario.ObterUsuario(Integer.Parse(Variaveis.Codigo_Usuario.ToString)).CodigoContaCorrente > 0
            If possuiContaCorrente Then
                ' When no register is open, answering Yes opens one through
                ' CadastrarHistoricoCaixa and continues. Answering No reaches the ElseIf below and
                ' returns without issuing.
                If historicoCaixa Is Nothing AndAlso MsgBox(RetornarTextoAberturaCaixa(), MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    CadastrarHistoricoCaixa()
                ElseIf historicoCaixa Is Nothing Then
                    Return
                End If
            End If

            Call Documento_NotaFiscal()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Function RetornarTextoAberturaCaixa() As String
        ' AppendLine adds a line break after each sentence, so the prompt is two lines followed by
        ' a trailing break.
        Dim sb As New StringBuilder()
        sb.AppendLine("Não foi encontrado um Caixa em Aberto")
        sb.AppendLine("Deseja realizar a Abertura do Caixa?")
        Return sb.ToString()
    End Function

    Private Sub CadastrarHistoricoCaixa()
        ' The new register opens now with no closing date and a closing value of 0. Its opening
        ' value comes from ObterValorAberturaCaixa for the same user.
        Dim historico As New Mivorio.Empresarial.Entities.Financeiro.HistoricoCaixa() With {.CodigoUsuario = CInt(Variaveis.Codigo_Usuario),
                                                                                            .DataAbertura = Date.Now(),
                                                                                            .DataFechamento = Nothing,
                                                                                            .ValorAbertura = _financeiroRepositorio.ObterValorAberturaCaixa(CInt(Variaveis.Codigo_Usuario)),
                                                                                            .ValorFechamento = 0}

        _financeiroRepositorio.CadastrarEntidade(historico)
    End Sub
    Private Sub ed_Status_GotFocus(sender As Object, e As System.EventArgs) Handles ed_Status.GotFocus
        Call Procedures.ComFocus(Me, ed_Status, "Código do Status.", 1)
    End Sub
    Private Sub ed_Status_LostFocus(sender As Object, e As System.EventArgs) Handles ed_Status.LostFocus
        Call Procedures.SemFocus(Me, ed_Status, 1)
    End Sub
    Private Sub ed_Status_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ed_Status.Validating
        Try
            ' Only a numeric code is looked up. Any other text, including empty, clears the label
            ' and the error, so a blank status is accepted.
            If IsNumeric(ed_Status.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
                Application.DoEvents()
                Dim _tbLocalizar As New ADODB.Recordset
                With _tbLocalizar
                    ' CursorLocation 3 is ADO's client-side cursor, which lets RecordCount give
                    ' the real row count used below.
                    .ActiveConnection = ConexaoBd.CnBanco : .CursorLocation = 3
                    Dim sql As String = "SELECT CD_STATUS, DS_STATUS FROM DBO.TBL_STATUS WHERE CD_STATUS = " & ed_Status.Text
                    Call Procedures.Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, _tbLocalizar, sql)
                    sql = String.Empty
                    ' An unknown code leaves the previous description in lbl_Status and only marks
                    ' the field with an error.
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "Nenhum Status com este Código")
                    Else
                        lbl_Status.Text = .Fields("DS_STATUS").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "")
                    End If
                    .Close()
                End With
                _tbLocalizar = Nothing
            Else
                lbl_Status.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "")
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub


    Private Sub btn_CancelaNF_Click(sender As Object, e As System.EventArgs) Handles btn_CancelaNF.Click
        Call Documento_Cancela()
    End Sub

    ''' <summary>
    ''' When X_Somente_Gerar_Dados is True, only the document data is built and its XML to send is
    ''' placed in retorno.Mensagem. Nothing is validated, saved, signed or sent. When it is False,
    ''' the note is validated and saved, then the XML is generated or sent, signed, transmitted, and
    ''' the response processed. Results reach the user through message boxes and saved state; the
    ''' returned Boolean stays False on every path.
    ''' </summary>
    Private Async Function Documento_NFSE(X_Somente_Gerar_Dados As Boolean) As Task(Of Boolean)
        Try
            'Variaveis Frequentes
            Dim X_Gravar As Boolean = False, X_Duplicata As Boolean
            Dim dsEndereco, dsNumero, dsComplemento As String


            ' The status text is compared numerically; any status of 2 or higher means the note
            ' was already invoiced and blocks the whole process.
            If ed_Status.Text >= 2 Then
                MsgBox("Não é permitido realizar o Processo, Nota já foi Faturada.", MsgBoxStyle.Exclamation, My.Application.Info.Title) : Exit Function
            End If

            frm_Principal.st_Status.Text = "Preparando Objeto NFSe."
            Application.DoEvents()

            ' The configuration is reloaded on each call into the _configuracaoNfse field.
            ' btn_NFE_Click reads that field before calling here, so it sees the value from an
            ' earlier load.
            _configuracaoNfse = _repositorioNota.ObterConfiguracoes(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Variaveis.Local_Servidor)
            Dim conexaoDoc As CLS_Nfse = New CLS_Nfse

            Dim filial = _repositorioFiliais.ObterFilial(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
            Dim notaFaturamento = _repositorioNota.ObterNotaPorEmpresaFilial(lbl_Cod.Text, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
            conexaoDoc.Documento = New Documentos()

            ' The address variables are passed first to getDadosTomador and, on the full path,
            ' also to BuscaEnderecoTmg, before the document builders receive them.
            Dim dadosTomador = getDadosTomador(notaFaturamento.TipoRegistroEntidade, txt_Cliente.Text, dsEndereco, dsNumero, dsComplemento)

            If X_Somente_Gerar_Dados Then

                Dim valorDesconto As Double = 0
                ' An empty discount field counts as 0; otherwise the text is converted with
                ' ToDecimal.
                If txt_VlDesconto.Text <> "" Then valorDesconto = ToDecimal(txt_VlDesconto.Text)

                conexaoDoc.Documento = GetDadosDocumento(filial, notaFaturamento.Serie, ed_Documento.Text,
                                                        notaFaturamento.DataEntradaSaida, dadosTomador, valorDesconto,
                                                         dsEndereco, dsNumero, dsComplemento)
                ' In data-only mode the Boolean result of GetDadosServicos is not checked, unlike
                ' on the full path below.
                conexaoDoc.GetDadosServicos(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, lbl_Cod.Text)
                conexaoDoc.dadosIntegracao.cd_TipoRegistroEntidade = notaFaturamento.TipoRegistroEntidade
            Else
                ' These validations can each abort the full path with no further message from this
                ' method: document number format, additional data for the entity type, then the
                ' recipient address lookup with type "2".
                If Format_Documento(ed_Documento, ed_Documento.Text) = False Then Exit Function
                If ValidaDadosAdicionais(notaFaturamento.TipoRegistroEntidade) = False Then Exit Function

                If Not BuscaEnderecoTmg(txt_Cliente.Text, "2", dsEndereco, dsNumero, dsComplemento) Then Exit Function

                Dim rpsModelo As String
                Dim rpsSerie As String

                ' Municipality code 3502804 gets a fixed RPS model "98" and series "A" and is
                ' built with GetDadosDocumentoItaqua, which takes no document number. Every other
                ' code uses the note's series and the number in ed_Documento.
                If filial.CodigoMunicipio = 3502804 Then
                    rpsModelo = "98"
                    rpsSerie = "A"

                    conexaoDoc.Documento = GetDadosDocumentoItaqua(filial, rpsModelo, rpsSerie, notaFaturamento.DataEntradaSaida,
                                                           dadosTomador, IIf(txt_VlDesconto.Text <> "", ToDecimal(txt_VlDesconto.Text), 0),
                                                         dsEndereco, dsNumero, dsComplemento)
                Else
                    conexaoDoc.Documento = GetDadosDocumento(filial,
                                                            notaFaturamento.Serie,
                                                             ed_Documento.Text,
                                                             notaFaturamento.DataEntradaSaida,
                                                             dadosTomador,
                                                             IIf(txt_VlDesconto.Text <> "", ToDecimal(txt_VlDesconto.Text), 0),
                                                             dsEndereco, dsNumero, dsComplemento)
                End If

                ' The full path needs the service lines; without them nothing is saved or sent.
                If Not conexaoDoc.GetDadosServicos(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, lbl_Cod.Text) Then
                    MsgBox("Não foi possível obter os dados dos serviços.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Function
                End If

                Dim numeroNFSE = ""
                If Not X_Somente_Gerar_Dados Then
                    ' The stored NFS-e number is read for every full run, but it is required only
                    ' for municipality 3502804. The checks below and after the save both enforce
                    ' it.
                    numeroNFSE = _repositorioNota.ObterNumeroNFSE(lbl_Cod.Text)

                    If conexaoDoc.Documento.CodigoMunicipio = 3502804 Then

                        If String.IsNullOrWhiteSpace(numeroNFSE) Then
                            MsgBox("Nota fiscal Itaqua sem o valor da tag NUMERONFSE!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Exit Function
                        End If

                        ' When the integration data has no order code, the note is updated with
                        ' its own code in the first and third arguments and the stored NFS-e
                        ' number in the second.
                        If String.IsNullOrWhiteSpace(conexaoDoc.Documento.dadosIntegracao.cd_Pedido) Then
                            _repositorioNota.AtualizarNota(lbl_Cod.Text, numeroNFSE, lbl_Cod.Text)
                        End If
                    End If
                End If

                'Verificando se Nota já foi Gravada. 
                If ed_Status.Text <> "2" Then
                    frm_Principal.st_Status.Text = "Salvando Nota de Faturamento."

                    ' Saving happens before any XML is generated, so a later failure leaves the
                    ' note saved but not marked as status 2.
                    Call Gravar(0)

                    ' dadosBoletoAutomaticoNuemeroNfse does nothing unless ed_Status reads 2 at
                    ' this point.
                    Call dadosBoletoAutomaticoNuemeroNfse()

                    Call Faturamento_Servicos.Grava_Itens_Servico_NF(lbl_Cod.Text)
                    ' X_Gravar decides later whether the status is set to 2 and whether
                    ' installments and boletos are written. It is cleared again on any send
                    ' failure.
                    X_Gravar = True
                End If

                ' Only 3502804 sends with the NFS-e number stored for the note; other codes have
                ' none yet.
                If conexaoDoc.Documento.CodigoMunicipio = 3502804 AndAlso String.IsNullOrWhiteSpace(numeroNFSE) Then
                    MsgBox("Não foi possível obter o Número da NFSe.", MsgBoxStyle.Critical, My.Application.Info.Title)
                    Exit Function
                End If
            End If

            Dim x As New cls_Certificado()
            Dim retorno As New NFSERetorno

            If Not X_Somente_Gerar_Dados Then
                frm_Principal.st_Status.Text = "Gerando XML NFSe."

                Select Case _configuracaoNfse.UtilizaApi
                    Case ETipoApiNfse.Integra.ToInt
                        ' The Integra API sends straight away and returns the result. Every other
                        ' API first generates the XML here and is signed and sent further down.
                        retorno = Await conexaoDoc.EnviarNFSeIntegraNota()
                    Case Else
                        retorno = GerarXmlNFSe(conexaoDoc, X_Somente_Gerar_Dados)
                        ' Generation can report no error while the response carries a <Codigo>
                        ' starting with "E"; VerificarErro turns that case into ERRO_GERACAO so it
                        ' is handled as a failure.
                        If retorno.Erro = ERRO_NFSE.NAO_INFORMADO AndAlso VerificarErro(retorno) Then retorno.Erro = ERRO_NFSE.ERRO_GERACAO
                End Select

                ' The encrypted XML is stored for the note on every full run, including runs whose
                ' result is an error.
                _repositorioNota.GravarXmlNfse(filial, lbl_Cod.Text, retorno.XmlCriptografado)
            Else
                retorno.Mensagem = conexaoDoc.Documento.XmlEnviar
            End If

            If retorno.Erro = ERRO_NFSE.NAO_INFORMADO Then

                Select Case _configuracaoNfse.UtilizaApi
                    Case ETipoApiNfse.Integra.ToInt
                        'nada
                    Case Else

                        'verificação de erro de retorno API Itaqua
                        If conexaoDoc.Documento.CodigoMunicipio = 3502804 Then
                            If retorno.XmlConsulta.Contains("<Codigo>") Then
                                ' The text from the first <Codigo> up to its closing tag is taken.
                                ' For example, "<r><Codigo>E12</Codigo>" gives temp =
                                ' "<Codigo>E12</Codigo>" and ret = "E12"; its first character is
                                ' "E", so the run fails with temp as the message, which the Catch
                                ' logs and rethrows.
                                Dim temp = retorno.XmlConsulta.Remove(0, retorno.XmlConsulta.IndexOf("<Codigo>"))
                                Dim ret = temp.Remove(temp.IndexOf("</Codigo>")).Replace("<Codigo>", "")

                                If ret(0) = "E" Then
                                    Throw New InvalidOperationException(temp)
                                End If
                            End If
                        End If

                        If X_Somente_Gerar_Dados Then Return False

                        frm_Principal.st_Status.Text = "Formatando XML NFSe."
                        Application.DoEvents()

                        Dim doc As New Documentos()

                        ' Signing works on the original document together with the encrypted XML
                        ' and places the result in a new Documentos wrapper. Only that wrapper is
                        ' written out and sent.
                        doc.Documento = AplicarAssinaturaDigitalNota(conexaoDoc.Documento, retorno.XmlCriptografado)

                        ' Before sending, the signed XML is written through Grava_NFSE_Controle
                        ' with mode "D" into Archives\TEMP, then saved through
                        ' GravarXmlNotaFiscal.
                        Call x.Grava_NFSE_Controle("D", "Archives\TEMP", doc.Documento.XmlEnviar)

                        GravarXmlNotaFiscal(doc.Documento.XmlEnviar)

                        GC.Collect()

                        frm_Principal.st_Status.Text = "Enviando XML NFSe."

                        retorno = Nothing

                        ' WebService4PdfOficinal uses the asynchronous send; every other API uses
                        ' the synchronous cls_Certificado.EnviarDocumento.
                        Select Case _configuracaoNfse.UtilizaApi
                            Case ETipoApiNfse.WebService4PdfOficinal.ToInt
                                retorno = Await doc.EnviarDocumentosAssincrono()
                            Case Else
                                retorno = cls_Certificado.EnviarDocumento(doc)
                        End Select
                End Select
            End If

            Select Case retorno.Erro
                ' A homologation result only shows its message. Control then goes on to the save
                ' block, and status 2 is written if X_Gravar is still True.
                Case ERRO_NFSE.AMBIENTE_HOMOLOGACAO
                    MsgBox(retorno.Mensagem, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Case ERRO_NFSE.ERRO_GERACAO,
                     ERRO_NFSE.ERRO_ENVIO
                    ' Generation and send errors clear X_Gravar and stop, so the note keeps its
                    ' pre-send status. Erro values not listed in this Select skip straight to the
                    ' save block.
                    X_Gravar = False
                    MsgBox(retorno.Mensagem, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Function
                Case ERRO_NFSE.NAO_INFORMADO
                    ' The protocol is parsed from the message according to the municipality and
                    ' stored at once if found. The same value is stored again in the success
                    ' branch below.
                    Dim protocolo As String = ObterProtocoloNfse(retorno.Mensagem, conexaoDoc.Documento.CodigoMunicipio)

                    If Not String.IsNullOrWhiteSpace(protocolo) Then
                        Dim nota = _repositorioNota.GravarProtocoloNota(Integer.Parse(lbl_Cod.Text),
                                                                         Variaveis.Codigo_Empresa,
                                                                         Variaveis.Codigo_Filial,
                                                                         protocolo)
                    End If

                    Select Case _configuracaoNfse.UtilizaApi
                        Case ETipoApiNfse.WebService4PdfOficinal.ToInt
                            ' For WebService4PdfOficinal, any non-null message that lacks
                            ' _codigoNotaConcluida marks the import as failed, with
                            ' CodigoStatusFalha and the extracted return text, then shows that
                            ' text and stops. A null message skips this check.
                            If retorno.Mensagem IsNot Nothing AndAlso
                               Not retorno.Mensagem.Contains(_codigoNotaConcluida) Then

                                _repositorioNota.ReprovarImportacaoNotaFaturamento(
                                    Integer.Parse(lbl_Cod.Text),
                                    ConstantesWebService4PdfOficinal.CodigoStatusFalha,
                                    Me.GetTextoRetornoEnvio(retorno.Mensagem),
                                    Variaveis.Codigo_Empresa,
                                    Variaveis.Codigo_Filial
                                )


                                MsgBox(Me.GetTextoRetornoEnvio(retorno.Mensagem), MsgBoxStyle.Critical)
                                Return False
                            End If
                    End Select

                    If X_Somente_Gerar_Dados Then Exit Function

                    Dim filialntfe = _repositorioFiliais.ObterFilial(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
                    Dim caminhoLogo = cls_Certificado.ObterCaminhoLogo(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)

                    Select Case _configuracaoNfse.UtilizaApi
                        Case ETipoApiNfse.Jesuino.ToInt
                            ' With Jesuino and code 3550308, the original return XML is saved and
                            ' the message is replaced by the success constant, so the success
                            ' branch below always runs for that combination.
                            If conexaoDoc.Documento.CodigoMunicipio = 3550308 AndAlso
                               retorno IsNot Nothing Then

                                ''Salva xml original Retorno
                                retorno.salvarXmlEspecifico()
                                retorno.Mensagem = cls_Certificado.NOTA_FATUCAO_SUCESSO
                            End If
                    End Select


                    ' Success needs both the success text in the message and X_Gravar True. Any
                    ' other result goes to the duplicate and error handling in the Else branch.
                    If retorno.Mensagem.Contains(cls_Certificado.NOTA_FATUCAO_SUCESSO) AndAlso X_Gravar = True Then

                        Dim nota = _repositorioNota.GravarProtocoloNota(lbl_Cod.Text, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, protocolo)

                        'contorna obter número NFSe = Retorno Campinas
                        Select Case conexaoDoc.Documento.CodigoMunicipio
                            Case 3509502 'Camp
                                If X_Gravar Then
                                    ' For code 3509502 the NFS-e number is read from XmlConsulta.
                                    ' When a number is found, it is stored and control jumps to
                                    ' the padraoCampinas label to write the PDF. When none is
                                    ' found, the user sees the divergent-format warning and no PDF
                                    ' is written.
                                    Dim numeroNFe As String = cls_Certificado.NumeroNfseCampinas(retorno.XmlConsulta)
                                    If Not String.IsNullOrWhiteSpace(numeroNFe) Then
                                        Call _repositorioNota.AtualizaNumeroNFSE(numeroNFe.ToInt, lbl_Cod.Text)
                                        GoTo padraoCampinas
                                    End If

                                    MsgBox("Formato da resposta divergente.", vbOKOnly, My.Application.Info.Title)
                                Else
padraoCampinas:                     cls_Certificado.Grava_Local_PDF_NFSE(caminhoLogo, retorno.XmlConsulta, filialntfe.CodigoMunicipio, _repositorioNota.ObterNumeroNFSE(lbl_Cod.Text))
                                End If
                            Case Else
                                ' Code 3550308 prints its PDF from the return object using the
                                ' branch address and contact fields. All other codes write the PDF
                                ' from the message, the stored NFS-e number and the note's access
                                ' key.
                                If conexaoDoc.Documento.CodigoMunicipio = 3550308 AndAlso
                                   retorno IsNot Nothing Then

                                    retorno.PrintPDF(filialntfe.xLgr, filialntfe.Bairro, filialntfe.xMun, filialntfe.UF, filialntfe.IE, filialntfe.Fone)

                                Else
                                    cls_Certificado.Grava_Local_PDF_NFSE(caminhoLogo, retorno.Mensagem, filialntfe.CodigoMunicipio, _repositorioNota.ObterNumeroNFSE(lbl_Cod.Text),,, notaFaturamento.ChaveAcesso)
                                End If
                        End Select

                        If conexaoDoc.Documento.CodigoMunicipio = 3502804 Then
                            ' After the PDF, the sent XML is stored for code 3502804 through
                            ' InserirConteudoXmlItaqua, run inside
                            ' Displose.UtilizarEDisposeTemporario.
                            Displose.UtilizarEDisposeTemporario(Sub() cls_Certificado.InserirConteudoXmlItaqua(lbl_Cod.Text, conexaoDoc.Documento.XmlEnviar))
                        End If

                    Else
                        'Verifica se é Duplicata, se for, então irá gravar o Protocolo 
                        If cls_Certificado.MensagemDe_NfseDuplicada(retorno.Mensagem, conexaoDoc.Documento.CodigoMunicipio) OrElse retorno.codigo IsNot Nothing AndAlso retorno.codigo.Equals("D") Then

                            ' A duplicate counts as already issued: X_Gravar is forced True so the
                            ' status, installment and boleto block below still runs. X_Duplicata
                            ' is passed on to Gravar_Boleto.
                            X_Duplicata = True : X_Gravar = True
                            'Obtem NFSe a partir Campo RPS

                            cls_Certificado.Obter_Num_NFSe_Email(conexaoDoc, retorno, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, cls_Certificado.NFSE_RAZAOSOCIAL_TOMADOR)

                            ' Obter_Num_NFSe_Email is expected to fill Rps.Numero on the document.
                            ' That number is then stored as the note's NFS-e number.
                            Call _repositorioNota.AtualizaNumeroNFSE(conexaoDoc.Documento.Rps.Numero, lbl_Cod.Text)

                            ' "Código: D" Descrição: Continuar Processo Padrão
                            ' "Código: R" Descrição: Erro não fica retido no XML, mas Cliente tem que arrumar 

                            If conexaoDoc.Documento.CodigoMunicipio = 3502804 Then
                                ' Only code 3502804 shows the detailed description to the user;
                                ' the others just record it through Gravar_Descricao_Detalhada.
                                Dim Wk_Descricao_Detalhada As String = ""
                                Call Gravar_Descricao_Detalhada(retorno.Mensagem, conexaoDoc.Documento.CodigoMunicipio, Wk_Descricao_Detalhada)
                                MsgBox(Wk_Descricao_Detalhada, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Else
                                Call Gravar_Descricao_Detalhada(retorno.Mensagem, conexaoDoc.Documento.CodigoMunicipio, Nothing)
                            End If
                        Else
                            If Not String.IsNullOrWhiteSpace(retorno.Mensagem) Then

                                Dim Wk_Descricao_Detalhada As String = ""
                                Call Gravar_Descricao_Detalhada(retorno.Mensagem, conexaoDoc.Documento.CodigoMunicipio, Wk_Descricao_Detalhada)

                                'INTEGRA NOTA
                                Select Case _configuracaoNfse.UtilizaApi
                                    Case ETipoApiNfse.Integra.ToInt
                                        ' With Integra, the detailed description replaces the raw
                                        ' message before it is shown.
                                        retorno.Mensagem = Wk_Descricao_Detalhada
                                    Case Else

                                End Select

                                MsgBox(retorno.Mensagem, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Else
                                ' An empty message with no success text is treated as issued: the
                                ' PDF is written from retorno.xml and the success text is shown.
                                ' Both outcomes of this branch clear X_Gravar and stop before
                                ' status 2 is saved.
                                cls_Certificado.Grava_Local_PDF_NFSE(caminhoLogo, retorno.xml, filialntfe.CodigoMunicipio, _repositorioNota.ObterNumeroNFSE(lbl_Cod.Text))
                                MsgBox(cls_Certificado.NOTA_FATUCAO_SUCESSO, MsgBoxStyle.Information, My.Application.Info.Title)
                            End If
                            X_Gravar = False : Exit Function
                        End If
                    End If
            End Select

            frm_Principal.st_Status.Text = "Gravando Lançamento de Faturamento."
            Application.DoEvents()

            If X_Gravar = True Then
                Dim Wk_Grava_Boleto As Boolean = True

                'Grava Status como Faturado
                ed_Status.Text = 2 : Call Gravar(Wk_Grava_Boleto)

                ' Programação de Boletos 
                Call Grava_Parcela_Conta_Receber()
                ' The status is set to 2 again after the installments are written, so the field
                ' reads 2 for the boleto and email steps that follow.
                ed_Status.Text = 2

                ' ** Enviar para o Email Cadastrado. **
                X_Gravar_Boleto_Email = X_EnviarEmail_NFSE

                Const wk_UF_NFe_Comentada As String = ""
                Const sql_NFe As String = ""
                Dim Wk_Nr_NF As Long = 0

                ' On this path the UF, SQL and number arguments specific to NF-e are passed as
                ' empty strings and 0.
                Call Gravar_Boleto(X_Duplicata, False, sql_NFe, lbl_Cod.Text, Wk_Nr_NF, wk_UF_NFe_Comentada, X_Gravar_Boleto_Email, X_AlterouCarteira)

                Call _repositorioNota.AtualizaECF("")

                ' Only code 3550308 copies the form's dadosIntegracao into the document before
                ' saving the PDF through Gravar_Nota_Fiscal_PDF.
                If conexaoDoc.Documento.CodigoMunicipio = 3550308 Then
                    conexaoDoc.Documento.dadosIntegracao = dadosIntegracao
                    cls_Certificado.Gravar_Nota_Fiscal_PDF(conexaoDoc.Documento)
                End If

                Call Verifica_Envia_Email(conexaoDoc.Documento.CodigoMunicipio, "NFSE")

                'integracao via HC - rotina para envio do arquivo xml via hc
                If conexaoDoc.Documento IsNot Nothing Then
                    ' When a document exists, its sent XML is also added through
                    ' DocumentoEntidade.AdicionarArquivoByDocumento.
                    Mivorio.PequenasEmpresas.IntegracaoNps.DocumentoEntidade.AdicionarArquivoByDocumento(conexaoDoc.Documento.XmlEnviar)
                End If
            End If

            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()

        Catch ex As Exception
            ' Errors are written to the log database and rethrown, so the caller's handler
            ' (btn_NFE_Click) is the one that shows them.
            Call Procedures.Grava_Erro(Variaveis.X_Database_Log, ConexaoBd.CnBanco_Log, ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
            Throw ex
        End Try
    End Function

    Private Function VerificarErro(retorno As NFSERetorno) As Boolean
        ' A response with no <Codigo> tag, or with no XmlConsulta at all, counts as no error. When
        ' the tag exists, only the first character of its content decides; for example
        ' "<Codigo>E4</Codigo>" returns True and "<Codigo>A1</Codigo>" returns False.
        If retorno.XmlConsulta IsNot Nothing AndAlso retorno.XmlConsulta.Contains("<Codigo>") Then
            Dim temp = retorno.XmlConsulta.Remove(0, retorno.XmlConsulta.IndexOf("<Codigo>"))
            Dim ret = temp.Remove(temp.IndexOf("</Codigo>")).Replace("<Codigo>", "")
            Return If(ret(0) = "E", True, False)
        End If
        Return False
    End Function

    Private Function ObterNumeroDocumento(xml As String, cdRaisMunicipio As Int32) As String
        Try
            Dim retorno As String = String.Empty

            ' A number is extracted only for code 3502804 when a <COD> tag is present. For example
            ' "<r><COD>123</COD></r>" yields "123"; every other case yields an empty string. If an
            ' exception occurs, it is reported and the function returns Nothing.
            If Not String.IsNullOrWhiteSpace(xml) Then
                If cdRaisMunicipio = 3502804 AndAlso xml.Contains("<COD>") Then
                    retorno = xml.Remove(0, xml.IndexOf("<COD>"))
                    retorno = retorno.Remove(retorno.IndexOf("</COD>")).Replace("<COD>", "")
                End If
            End If

            Return retorno
        Catch ex As Exception
            Call Procedures.Trata_Erros(Funcoes.TratarErroRetornoCertificadoDigital(ex.Message) & vbNewLine & "Natureza do Evento: " &
                MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function

    Private Sub dadosBoletoAutomaticoNuemeroNfse()
        ' Runs only when the status reads 2. The wallet's agreement comes from txt_Carteira, where
        ' Val turns non-numeric text into 0.
        If ed_Status.Text = 2 Then
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Convênio Boleto/Carteira."
            Application.DoEvents()

            Dim Wk_Convenio As String = Funcoes.Busca_Campo_Tabela(MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_CONVENIO", "TBL_FINANCEIRO_CARTEIRA", "CD_CARTEIRA = " & CLng(Val(txt_Carteira.Text)))
            ' frm_Chamou is set with the "_Boleto_Automatico" suffix even when no agreement is
            ' found and no boleto is generated.
            Variaveis.frm_Chamou = Me.Name & "_Boleto_Automatico"
            If IsNumeric(Wk_Convenio) Then
                'Integracao com o boleto
                If Funcoes.Busca_Campo_Tabela(MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_NUMERO_NFSE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & lbl_Cod.Text) <> "" Then
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Nosso Número." : Application.DoEvents()
                    Dim Wk_Nr_Nosso_Numero As String = Funcoes.Busca_Campo_Tabela(MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_NOSSO_NUMERO_INI", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & Wk_Convenio)
                    Dim conexao As New jalneMex.Conexao
                    ' The connection object receives the main form's status bar, error provider,
                    ' images and menu, along with the database connections, login, report server
                    ' settings and proxy, so the boleto routine runs with the same context as this
                    ' form.
                    With conexao
                        .X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE_Principal = X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE
                        .Ds_Usuario = frm_Principal.st_Usuario.Text
                        .Ds_Periodo = frm_Principal.st_Periodo.Text
                        .Ds_UF = frm_Principal.st_UF.Text
                        .st_Status_Principal = frm_Principal.st_Status
                        .Tag_Exportacao = ""
                        .frm_Pai_Principal = frm_Principal
                        .CnBanco_Principal = ConexaoBd.CnBanco
                        .CnBanco_Log_Principal = ConexaoBd.CnBanco_Log
                        .X_Database_Log_Principal = Variaveis.X_Database_Log
                        .Codigo_Empresa_Principal = Variaveis.Codigo_Empresa
                        .Codigo_Filial_Principal = Variaveis.Codigo_Filial
                        .Codigo_Usuario_Principal = Variaveis.Codigo_Usuario
                        .ErrorProvider_Principal = frm_Principal.ErrorProvider
                        .img_Menus_Principal = frm_Principal.img_Menus
                        .sta_Menu_Principal = frm_Principal.sta_Menu
                        .Loading_Principal = frm_Principal.Loading
                        .User_DB_Principal = ConexaoBd.User_DB
                        .Senha_DB_Principal = ConexaoBd.Senha_DB
                        .Ds_Database_Name_Principal = Variaveis.Ds_DatabaseName_Relatorio
                        .Ds_Server_Name_Principal = Variaveis.Ds_ServerName_Relatorio
                        .frm_Chamou_Principal = Variaveis.frm_Chamou
                        .Proxy_Principal = Get_Proxy()
                        Call New jalneMex.Boleto(conexao).Gerar_Boleto_Bancario(Wk_Convenio, Wk_Nr_Nosso_Numero, 1, False, True, Me.Name, lbl_Cod.Text, 0, , True, )
                    End With
                End If
            End If
        End If
    End Sub

    Private Async Sub btn_NFE_Click(sender As Object, e As System.EventArgs) Handles btn_NFE.Click
        Try

            ' FocusNfe and SimplNfe configurations are refused at once with the discontinued-API
            ' message. This check uses _configuracaoNfse as loaded before this click.
            If {ETipoApiNfse.FocusNfe, ETipoApiNfse.SimplNfe}.Contains(_configuracaoNfse.UtilizaApi) Then
                MsgBox(RetornarTextoApiDescontinuada, vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If Funcoes.validarVendaEntidade(txt_Cliente.Text) Then
                MsgBox(String.Format("Bloquear Faturamento NF ativado no cadastro da entidade: {0}", txt_Cliente.Text), MsgBoxStyle.Information, "Atenção")
                Return
            End If

            If Not Faturamento_Servicos.Validar_Itens_Servico_NF(lbl_Cod.Text) Then
                Exit Sub
            End If

            ' Documento_NFSE(False) runs the full process; any exception it rethrows is caught by
            ' this handler and shown.
            Dim retornoBool = Await Documento_NFSE(False)

            ' An automatic EDoc send happens only when ed_Status_NFE starts with "100" and
            ' dadosIntegracao has integrarAutomaticamente set. A null dadosIntegracao makes the ?.
            ' test Nothing, which counts as False.
            If Mid(ed_Status_NFE.Text, 1, 3) = "100" AndAlso (dadosIntegracao?.integrarAutomaticamente = True) Then
                EnviarEDoc()
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & NameOf(btn_NFE_Click), Me.Name)
        End Try
    End Sub
    Public Function Verifica_Forma_Pagamento(Cd_Forma_Pagamento As Long) As Boolean
        Dim Campo_Retorno As Boolean = False
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Parcelas."
            Application.DoEvents()
            Dim _tbLocalizar As New ADODB.Recordset
            With _tbLocalizar
                .ActiveConnection = ConexaoBd.CnBanco : .CursorLocation = 3
                Dim sql As String = "SELECT CD_TIPO_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & Cd_Forma_Pagamento
                Call Procedures.Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, _tbLocalizar, sql)
                sql = String.Empty
                ' Returns True only when the payment form's CD_TIPO_PAGAMENTO is 0. If no row
                ' matches, reading the field raises an error, which the handler reports before
                ' returning False.
                If _tbLocalizar.Fields("CD_TIPO_PAGAMENTO").Value = 0 Then Campo_Retorno = True Else Campo_Retorno = False
                .Close()
            End With
            _tbLocalizar = Nothing
            ' The status bar is reset to "Pronto." only on success; after an error it keeps
            ' "Aguarde... Verificando Parcelas."
            frm_Principal.st_Status.Text = "Pronto."
            Return Campo_Retorno
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name) : Return Campo_Retorno
        End Try
    End Function
    Private Sub btn_Duplicata_Click(sender As Object, e As System.EventArgs) Handles btn_Duplicata.Click
        Try
            ' The duplicata report needs both a numeric document number and status 2; Or evaluates
            ' both conditions before deciding.
            If Not IsNumeric(ed_Documento.Text) Or (ed_Status.Text <> 2) Then
                MsgBox("Lançamento Atual ainda não foi Faturado. Processo não pode ser Realizado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Call Relatorio_Duplicata()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

End Class
