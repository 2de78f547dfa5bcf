' Handles the keys, focus and validation for the observation, status and document-type fields, and
' the button that issues the note. Enter in the observation field and the note button both save
' through Gravar(0). They treat a numeric lbl_Cod as the key of a saved note, and a non-numeric
' one as an unsaved record, and they re-read it after saving to see whether the save worked.
' Before Documento_NotaFiscal runs, the note button checks the carrier, checks for pending
' registrations, saves and collects a return reason. Document-type validation reads the type's row
' into form-level flags, fills default fields and enables or disables the controls that depend on
' it.
Imports System.ComponentModel
Imports ADODB
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Cadastros
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.DocumentoEntrada
Imports Mivorio.Empresarial.Entities.Faturamento.OutrasNotas
Imports Mivorio.Empresarial.Repositorio.Faturamento
Imports Mivorio.Empresarial.Repositorio.Faturamento.ItemLancamento
Imports Mivorio.Empresarial.Repositorio.Faturamento.OutrasNotas.Contratos
Imports Mivorio.Empresarial.Servicos.Faturamento.DevolucaoOperacao
Imports Mivorio.Empresarial.Servicos.Faturamento.NotaFiscal
Imports Mivorio.Empresarial.Servicos.Faturamento.OutrasNotas.Contratos
Imports Mivorio.Empresarial.Servicos.Faturamento.Vendas
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports Mivorio.SuporteOnline
Imports Mivorio.Empresarial.Entities.Faturamento.OutrasNotas.Inutilizacao
Imports Mivorio.Empresarial.Repositorio.Faturamento.OutrasNotas.Inutilizacao
Imports calviFen.DeclaracaoImportacao.Interop.Classes
Imports Mivorio.Empresarial.IntegracaoDUIMP

Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form


    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus

        SemFocus(Me, txt_OBS, 1)

    End Sub

    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown

        Try
            ' When only Control is held, the key is left to the control's default handling, so
            ' Control+Enter never saves or moves focus.
            If e.Modifiers = Keys.Control Then
                Return
            End If

            If e.KeyCode = Keys.Enter Then

                ' Suppressing the key press keeps the Enter character out of the text box.
                e.SuppressKeyPress = True

                ' For an unsaved record, Gravar(0) runs without asking. lbl_Cod is then checked
                ' again, and the handler stops if it is still not numeric, so focus does not move
                ' on and item entry is not offered.
                If Not IsNumeric(lbl_Cod.Text) Then
                    Gravar(0)
                    If Not IsNumeric(lbl_Cod.Text) Then
                        Exit Sub
                    End If
                Else
                    ' An existing record is offered for saving only when the permission row allows
                    ' changes and btn_Editar is disabled. No is the default button here, and
                    ' answering No still continues to the Tab and the items prompt.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If btn_Editar.Enabled = False Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            End If
                        End If
                    End If
                End If

                ' Keys.Return and Keys.Enter share one value, so inside the Enter branch this test
                ' is always true and focus always advances.
                If e.KeyCode = Keys.Return Or e.KeyCode = Keys.Space Then
                    SendKeys.Send("{TAB }")
                End If

                ' Item entry is offered only while btn_Salvar is disabled. The click handler is
                ' reused by passing the key arguments as plain EventArgs.
                If btn_Salvar.Enabled = False Then
                    If MsgBox("Deseja Informar os Itens?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        btn_Detalhamento_Itens_Click(Me, e)
                    End If
                End If

            ElseIf e.KeyCode = Cd_Campo_Pesq Then

                ' frm_Nome is set to this form's name plus "_Mensagem" before the standard search
                ' form opens, so the search key here looks up messages.
                frm_Nome = Me.Name & "_Mensagem"
                Call Centra_Pesquisa(frm_PesqPadrao, "frm_Mensagem", False, False)

            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Each gate below that ends issuing makes the button visible again before leaving. The order
    ''' matters: carrier check, pending-registration check, save, then the mandatory return reason,
    ''' and only then the note itself.
    ''' </summary>
    Private Sub btn_Nota_Click(sender As Object, e As EventArgs) Handles btn_Nota.Click

        ' Hidden while issuing, and shown again after the note is emitted or whenever issuing
        ' stops early.
        btn_Nota.Visible = False

        ' txt_Codigo is passed as the launch code and txt_Transportador as the carrier code.
        If Not ValidarTransportadora(txt_Codigo.Text, txt_Transportador.Text) Then
            btn_Nota.Visible = True
            Exit Sub
        End If

        ControlarEdicaoCamposFormaEmissaoTerceiros()

        ' This gate also stops issuing when its check throws, because the function then returns
        ' False.
        If Not ValidaRegistroRotinaArmamento() Then
            btn_Nota.Visible = True
            Exit Sub
        End If

        ' Same save pattern as the observation field. Here, though, answering No to "Salvar
        ' Registro?" cancels issuing, and Yes is the default button.
        If Not IsNumeric(lbl_Cod.Text) Then

            Gravar(0)
            If Not IsNumeric(lbl_Cod.Text) Then
                btn_Nota.Visible = True
                Exit Sub
            End If

        Else
            If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    Else
                        btn_Nota.Visible = True
                        Exit Sub
                    End If
                End If
            End If
        End If

        Dim Ds_Motivo_Atual As String = ""

        ' The saved reason is read from the note's row. If the note already has one, the prompt
        ' below is skipped, so the reason is asked for at most once per note. With a non-numeric
        ' lbl_Cod, the reason stays empty.
        If IsNumeric(lbl_Cod.Text) Then

            Ds_Motivo_Atual = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_MOTIVO_DEVOLUCAO", "TBL_NOTAS_EMITIDAS", "CD_NOTA = " & lbl_Cod.Text, "", "")

        End If

        If Trim(Ds_Motivo_Atual) = "" Then

            If IsNumeric(txt_TipoDoc.Text) Then
                ' The prompt appears only when the document type marks the return reason as
                ' mandatory. The chosen text is read from Ds_Motivo_Devolucao after
                ' Centra_Pesquisa_Sem_Maximizar returns. An empty value stops issuing.
                If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_OBRIGATORIO_INSERIR_MOTIVO_DEVOLUCAO", "SEL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & txt_TipoDoc.Text, "", "") = True Then

                    frm_Nome = Me.Name & "_Devolucao"
                    Call Centra_Pesquisa_Sem_Maximizar(frm_PesqNFe_Motivos_Cancelamento)

                    If Trim(Ds_Motivo_Devolucao) = "" Then

                        MsgBox("O Tipo de Documento Exige que Seja Informado um Motivo!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        btn_Nota.Visible = True
                        Exit Sub

                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Gravando Motivo ."
                    ' DoEvents lets the status bar repaint before the database update runs.
                    Application.DoEvents()

                    ' Single quotes are doubled so the reason stays inside the SQL literal; for
                    ' example, D'AGUA is sent as 'D''AGUA'. GravarMD5 is then called for the same
                    ' CD_NOTA row, right after the update.
                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET DS_MOTIVO_DEVOLUCAO = '" & Replace(Ds_Motivo_Devolucao, "'", "''") & "' WHERE CD_NOTA = " & lbl_Cod.Text)
                    GravarMD5(String.Format("CD_NOTA = {0}", lbl_Cod.Text), "TBL_NOTAS_EMITIDAS", "")

                End If
            End If
        End If

        ' The button comes back after issuing whatever Documento_NotaFiscal did. The follow-up
        ' steps below run on this path every time.
        Documento_NotaFiscal(False, False)
        btn_Nota.Visible = True

        ' Generating a sales note is offered only when the document type enables it and the launch
        ' status is Faturado once issuing is done.
        If _outrasNotasRepositorio.BuscarTipoDocumento(txt_TipoDoc.Text).GeraNotaVendaProdutoIndustrializado AndAlso _statusLancamento = Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.Faturado Then
            ExibirGeracaoNotaVenda()
        End If

        ' Purchase-order status is updated at the end of every path that reaches issuing.
        AtualizarStatusOrdensCompraFaturamentoNota()

    End Sub

    ''' <summary>
    ''' Returns True when no carrier is given. Otherwise it asks the sales-note service whether
    ''' controlled material is being carried without a licence for this launch, under the
    ''' OutrasNotas origin. If the check throws, the error is reported and True is returned, so
    ''' issuing goes on.
    ''' </summary>
    Private Function ValidarTransportadora(codigoLancamento As String, codigoTransportadora As String) As Boolean
        Try

            If String.IsNullOrWhiteSpace(codigoTransportadora) Then
                Return True
            End If

            Dim existeProdutoControlado =
                _notaFiscalVendaServico.ValidarExisteMaterialControladoTransporteSemLicenca(codigoLancamento,
                                                                                             codigoTransportadora,
                                                                                             Mivorio.Empresarial.Negocios.Fcp.Enum.OrigemLancamento _
                                                                                                 .OutrasNotas)

            If existeProdutoControlado Then
                MsgBox(
                    "A nota possui produto controlado!" & vbNewLine &
                    "Verifique se possui licença liberada nos dados adicionais do cadastro de transportadores.",
                    MsgBoxStyle.Exclamation, My.Application.Info.Title)

                ' Setting the function name and then exiting returns False, which blocks issuing.
                ValidarTransportadora = False
                Exit Function
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Returns True only when the service returns an empty message; VB also treats Nothing as equal
    ''' to "", so Nothing counts as empty too. A non-empty message is shown and False is returned.
    ''' After an exception, the Boolean default False is returned, which also blocks issuing.
    ''' </summary>
    Private Function ValidaRegistroRotinaArmamento() As Boolean
        Try
            Dim mensagemRegistroPendente As String =
                    _outrasNotasServico.RetornaMensagemRegistroPendente(txt_TipoDoc.Text,
                                                                        txt_Codigo.Text)

            If mensagemRegistroPendente = "" Then
                Return True
            End If

            MsgBox(mensagemRegistroPendente, vbInformation, "Atenção")
            Return False

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Function

    Private Sub ed_Status_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Status.GotFocus

        ComFocus(Me, ed_Status, "Código do Cliente.", 1)

    End Sub

    Private Sub ed_Status_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Status.LostFocus

        SemFocus(Me, ed_Status, 1)

    End Sub

    Private Sub ed_Status_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Status.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub


    Private Sub ed_Status_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Status.Validating

        Try

            ' An unknown code yields no value. The status is then updated with 0 and the error
            ' icon is shown, while a match clears the icon. Validation is never cancelled, so
            ' focus can leave even with an invalid code.
            Dim statusLancamento = ObterStatusLancamento()
            AtualizarStatusLancamento(If(statusLancamento, CType(0, Int32)))

            Provider_Erro(frm_Principal.ErrorProvider, ed_Status, If(Not statusLancamento.HasValue, "Nenhum Status com este Código", ""), ErrorIconAlignment.MiddleLeft)

        Catch ex As System.Exception
            TratarException(ex, System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_TipoDoc_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TipoDoc.GotFocus

        ComFocus(Me, txt_TipoDoc, "Código da Operação - Tipo de Documento.", 1)

    End Sub

    Private Sub txt_TipoDoc_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TipoDoc.LostFocus

        SemFocus(Me, txt_TipoDoc, 1)

    End Sub

    Private Sub txt_TipoDoc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_TipoDoc.KeyDown

        Try

            ' The search key opens the same lookup as the document-type button, passing the key
            ' arguments through as EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_TipoDoc_Click(sender, e)

            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try

    End Sub

    Private Sub txt_TipoDoc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_TipoDoc.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_TipoDoc_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_TipoDoc.Validating

        Dim Cd_TipoDoc As String

        Try

            If txt_TipoDoc.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Only a numeric code is put into the SQL. Any other text clears the labels and shows
            ' the required-field error, but focus is still allowed to leave.
            If IsNumeric(txt_TipoDoc.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Documento."
                Application.DoEvents()

                Dim TbTipoDoc As New Recordset

                With TbTipoDoc
                    .ActiveConnection = CnBanco
                    ' A cursor location of 3 is the client-side cursor, so RecordCount gives the
                    ' real row count for the check below.
                    .CursorLocation = 3

                    ' The lookup is limited to the current company and to active document types,
                    ' so an inactive type is treated like a missing one.
                    Cd_TipoDoc = "SELECT NR_FINALIDADE_NFE, CD_TIPODOCUMENTO, X_ZERAR_FRETE_DOCUMENTO_ORIGEM, " & _
                                 " DS_TIPODOCUMENTO, X_BUSCAR_FORMA_PAGAMENTO_ENTIDADE, X_BUSCAR_CARTEIRA_ENTIDADE, CD_SERIE_NF, " & _
                                 "DS_SERIE_NF, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_CARTEIRA, DS_FORMA_PAGAMENTO, CD_OPERACAO, X_CONTRA_NOTA_PRODUTOR, " & _
                                 "X_CUPOM_REFERENCIADO, X_NOTA_EXPORTACAO, X_NOTA_IMPORTACAO, X_ESTOQUE_FUTURO, " & _
                                 "X_CREDITO_IPI, X_VALOR_UNITARIO_RATEIO, CD_MENSAGEM, DS_MENSAGEM, NR_TIPO_ENTREGA_FUTURA, NR_FINALIDADE_NFCOM, NR_TIPO_FINALIDADE_NFE" & _
                                 " FROM DBO.SEL_TIPO_DOCUMENTOS" & _
                                 " WHERE CD_TIPODOCUMENTO = " & txt_TipoDoc.Text & _
                                 " AND CD_EMPRESA = " & Codigo_Empresa & _
                                 " AND X_ATIVO = 1"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbTipoDoc, Cd_TipoDoc)
                    Cd_TipoDoc = String.Empty

                    ' Cancelling keeps focus in the box until a valid code is entered. The issuing
                    ' buttons are not hidden on this path.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "Nenhum Tipo de Documento com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_TipoDoc.Text = .Fields("DS_TIPODOCUMENTO").Value
                        X_Nota_Importacao = .Fields("X_NOTA_IMPORTACAO").Value
                        X_Estoque_Futuro = .Fields("X_ESTOQUE_FUTURO").Value
                        X_Credito_IPI = .Fields("X_CREDITO_IPI").Value
                        X_Contra_Nota = .Fields("X_CONTRA_NOTA_PRODUTOR").Value
                        X_Buscar_Forma_Pagamento = .Fields("X_BUSCAR_FORMA_PAGAMENTO_ENTIDADE").Value
                        X_Buscar_Carteira = .Fields("X_BUSCAR_CARTEIRA_ENTIDADE").Value
                        X_Valor_Unitario_Rateio = .Fields("X_VALOR_UNITARIO_RATEIO").Value
                        X_Zerar_Frete_Documento_Origem = .Fields("X_ZERAR_FRETE_DOCUMENTO_ORIGEM").Value

                        ' A default overwrites its field only when the type supplies a value. A
                        ' null column leaves what was already on the form.
                        If IsNumeric(.Fields("CD_CARTEIRA").Value) Then
                            txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                        End If

                        If Not IsDBNull(.Fields("DS_CARTEIRA").Value) Then
                            lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                        End If

                        If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then
                            txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                        End If

                        If Not IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) Then
                            lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                        End If

                        If IsNumeric(.Fields("CD_SERIE_NF").Value) Then
                            txt_SerieNF.Text = .Fields("CD_SERIE_NF").Value
                        End If

                        If Not IsDBNull(.Fields("DS_SERIE_NF").Value) Then
                            lbl_SerieNF.Text = .Fields("DS_SERIE_NF").Value
                        End If

                        If IsNumeric(.Fields("CD_MENSAGEM").Value) Then
                            txt_OBSSped.Text = .Fields("CD_MENSAGEM").Value
                        End If

                        If Not IsDBNull(.Fields("DS_MENSAGEM").Value) Then
                            lbl_OBSSped.Text = .Fields("DS_MENSAGEM").Value
                        End If

                        If IsNumeric(.Fields("NR_FINALIDADE_NFE").Value) Then
                            ' A stored purpose of 0 is shown as 1 and other values are copied
                            ' as-is; for example, 0 gives 1 and 2 stays 2.
                            txt_Finalidade_NFe.Text = If(.Fields("NR_FINALIDADE_NFE").Value = 0, 1, .Fields("NR_FINALIDADE_NFE").Value)
                        End If

                        Get_Cupom_Referenciado()

                        ' The complemented-note panel is shown only for purpose 2. The purpose
                        ' handler is then called with this event's arguments, so it can also
                        ' cancel this validation.
                        Me.pnlNotaComplementada.Visible = (CDbl(Me.txt_Finalidade_NFe.Text) = 2)
                        txt_Finalidade_NFe_Validating(Me, e)

                        If IsNumeric(.Fields("NR_TIPO_FINALIDADE_NFE").Value) Then
                            ' The stored number is used directly as the combo position. The NFCom
                            ' purpose is applied only while its panel is visible.
                            Me.cmbTipoNotaFinalidade.SelectedIndex = .Fields("NR_TIPO_FINALIDADE_NFE").Value
                        End If

                        If IsNumeric(.Fields("NR_FINALIDADE_NFCOM").Value) Then
                            If pnlFinalidadeNFCom.Visible Then Me.cmbFinalidadeNFCom.SelectedIndex = .Fields("NR_FINALIDADE_NFCOM").Value
                        End If

                        NrTipoEntrega = .Fields("NR_TIPO_ENTREGA_FUTURA").Value
                        ' Any delivery type above zero marks the note as future delivery.
                        X_Entrega_Futura = IIf(NrTipoEntrega > 0, True, False)

                        If X_Contra_Nota = True Then
                            btn_ReferenciarNF_Produtor_Rural.Enabled = True
                        Else
                            btn_ReferenciarNF_Produtor_Rural.Enabled = False
                        End If

                        ' For future stock, the arrival buttons are enabled and the departure date
                        ' and time are cleared and locked. The ButtonFace background marks them as
                        ' locked, and the else branch restores them.
                        If .Fields("X_ESTOQUE_FUTURO").Value = True Then
                            btn_Informar_Chegada_Mercadoria.Enabled = True
                            btn_Estornar_Chegada_Mercadoria.Enabled = True
                            txt_DtSaida.Enabled = False
                            txt_Hora_Saida.Enabled = False
                            lab_DtSaida.Enabled = False
                            lab_Hora_Saida.Enabled = False
                            txt_DtSaida.Text = ""
                            txt_Hora_Saida.Text = ""
                            txt_DtSaida.BackColor = System.Drawing.SystemColors.ButtonFace
                            txt_Hora_Saida.BackColor = System.Drawing.SystemColors.ButtonFace
                        Else
                            btn_Informar_Chegada_Mercadoria.Enabled = False
                            btn_Estornar_Chegada_Mercadoria.Enabled = False
                            txt_DtSaida.Enabled = True
                            txt_Hora_Saida.Enabled = True
                            lab_DtSaida.Enabled = True
                            lab_Hora_Saida.Enabled = True
                            txt_DtSaida.BackColor = System.Drawing.SystemColors.Window
                            txt_Hora_Saida.BackColor = System.Drawing.SystemColors.Window
                        End If

                        ' Boarding place and state are editable only for export notes; for other
                        ' notes they are cleared and locked.
                        If .Fields("X_NOTA_EXPORTACAO").Value = True Then
                            txt_Local_Embarque.Enabled = True
                            txt_UF_Embarque.Enabled = True
                            lab_Local_Embarque.Enabled = True
                            lab_UF_Embarque.Enabled = True
                            txt_UF_Embarque.BackColor = System.Drawing.SystemColors.Window
                            txt_Local_Embarque.BackColor = System.Drawing.SystemColors.Window
                        Else
                            txt_UF_Embarque.Text = ""
                            txt_Local_Embarque.Text = ""
                            txt_Local_Embarque.Enabled = False
                            txt_UF_Embarque.Enabled = False
                            lab_Local_Embarque.Enabled = False
                            lab_UF_Embarque.Enabled = False
                            txt_UF_Embarque.BackColor = System.Drawing.SystemColors.ButtonFace
                            txt_Local_Embarque.BackColor = System.Drawing.SystemColors.ButtonFace
                        End If

                        HabilitaCamposFinalidadeConsumo(Cod_Tipo_Empresa, BuscarUsoConsumo(Me.txt_TipoDoc.Text))

                        ' Operation 1 is shown as ENTRADA and any other value as SAÍDA.
                        If .Fields("CD_OPERACAO").Value = 1 Then
                            lbl_Operacao.Text = "ENTRADA"
                        Else
                            lbl_Operacao.Text = "SAÍDA"
                        End If

                        If X_Valor_Unitario_Rateio Then
                            txt_VlAdicionalUnitario.Enabled = True
                        Else
                            txt_VlAdicionalUnitario.Enabled = False
                        End If

                        ' The issuing buttons stay hidden while the automatic imports and the
                        ' series check run. They are shown again afterwards, and the catch block
                        ' also restores them if something throws.
                        btn_Nota.Visible = False
                        btn_NFE.Visible = False

                        ' This flag is read from TBL_TIPO_DOCUMENTOS instead of the view used
                        ' above.
                        ImportarObservacaoDocumentoDevolvido =
                            retornarValorConsulta(
                                String.Format(
                                    "SELECT X_IMPORTAR_OBS_DOCUMENTOS_DEVOLVIDOS FROM TBL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = {0}",
                                    Me.txt_TipoDoc.Text), False, False)

                        ' Automatic imports and the series check run only after every type-driven
                        ' field above has been filled.
                        Importacao_Dados_Automaticos()
                        Valida_Serie()

                        Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "", ErrorIconAlignment.MiddleLeft)
                        btn_Nota.Visible = True
                        btn_NFE.Visible = True

                    End If

                    .Close()

                End With
                TbTipoDoc = Nothing

            Else

                lbl_TipoDoc.Text = ""
                lbl_Operacao.Text = ""
                btn_Nota.Visible = True
                btn_NFE.Visible = True
                Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "Código do Tipo de Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As System.Exception

            ' TrataErroDevolucaoRapida runs before the generic error report, which is shown for
            ' every exception.
            TrataErroDevolucaoRapida(ex)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
            btn_Nota.Visible = True
            btn_NFE.Visible = True

        End Try

        ' Third-party emission settings are refreshed after a successful lookup, a failed lookup
        ' or an exception. The early exit on the txt_DescCampo match skips them.
        FormaEmissaoTerceiros = IsFormaEmissaoTerceiros()
        ControlarTipoDocumentoFormaEmissaoTerceiros()

    End Sub

End Class
