' Event handlers for the counter quote form, keyed on the quote code shown in lbl_Cod. The
' tracking button runs a chain of lookups for the invoices, transfer request and note, fiscal
' coupon, order and event linked to that code, and joins whatever it finds into one message box.
' Other buttons set shared globals such as frm_Nome, frm_Chamou and Codigo_Pesquisado before
' opening a search, detail or service order form, so the opened form knows which screen called it
' and which record to use. The packaging type field has focus, key and validation handlers, and
' its Enter key checks for linked fiscal documents before saving items through Gravar_Itens.
Imports ADODB

Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One Recordset, TbDocumentos, is reused in turn for the invoice, transfer note, coupon and
    ''' order queries. Each result is kept in its own string, which stays empty when nothing is
    ''' found, and all of them are joined only after every lookup has run.
    ''' </summary>
    Private Sub btn_Rastreamento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Rastreamento.Click
        Try
            ' The code is written straight into every WHERE clause as a number, so an empty or
            ' non-numeric label ends the handler before any query runs.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Dim Codigo_Solicitacao As String = ""
            Dim Qt_Nota As String = ""
            Dim Qt_Orc As String = ""
            Dim Codigo_PDV As String = ""
            Dim LancamentoPedido As String = ""
            frm_Principal.st_Status.Text = "Aguarde... Buscando Nota Faturamento."
            ' DoEvents lets the status bar repaint with the new text before the query blocks the
            ' UI thread.
            Application.DoEvents()
            Dim TbDocumentos As New Recordset
            Dim Sql As String = ""
            With TbDocumentos
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' An invoice matches either directly by CD_ORCAMENTO or when this code appears as
                ' a whole number, not next to other digits, in its CD_ORCAMENTOS_IMPORTADOS list.
                Sql = "SELECT CD_LANCAMENTO, NR_DOCUMENTO, CD_ORCAMENTO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_ORCAMENTO = " + lbl_Cod.Text + ") OR (' ' + CD_ORCAMENTOS_IMPORTADOS + ' ' LIKE '%[^0-9]" + lbl_Cod.Text + "[^0-9]%')"

                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbDocumentos, Sql)
                Sql = String.Empty
                ' Each invoice row adds the document number and a tab when NR_DOCUMENTO is
                ' numeric, then its launch number and a line break. Example: rows (NR 100, CD 5)
                ' and (NR null, CD 7) give "Nota Fiscal de Venda Nr.: 100<tab>  Lançamento Nr.: 5"
                ' followed by a line with "  Lançamento Nr.: 7". The else branch runs only while
                ' nothing has been collected yet.
                If .RecordCount > 0 Then
                    While Not .EOF
                        If IsNumeric(.Fields("NR_DOCUMENTO").Value) Then
                            Qt_Orc = Qt_Orc & "Nota Fiscal de Venda Nr.: " & .Fields("NR_DOCUMENTO").Value & Chr(9)
                        End If
                        If Trim(Qt_Orc) <> "" Then
                            If IsNumeric(.Fields("CD_LANCAMENTO").Value) Then
                                Qt_Orc = Qt_Orc & "  Lançamento Nr.: " & .Fields("CD_LANCAMENTO").Value & Chr(13) + Chr(10)
                            End If
                        Else
                            If IsNumeric(.Fields("CD_LANCAMENTO").Value) Then
                                Qt_Orc = "Lançamento Nr.: " & .Fields("CD_LANCAMENTO").Value & Chr(13) + Chr(10)
                            End If
                        End If
                        .MoveNext()
                    End While
                End If

                frm_Principal.st_Status.Text = "Aguarde... Buscando Solicitação."
                Application.DoEvents()
                ' A non-numeric result is read as no request, and the transfer note query is
                ' skipped. Any non-blank value is still listed later in the summary.
                Codigo_Solicitacao = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, "", "CD_SOLICITACAO", "TBL_COMPRAS_SOLICITACAO", "CD_ORCAMENTO = " & lbl_Cod.Text, "", "")
                If IsNumeric(Codigo_Solicitacao) Then
                    frm_Principal.st_Status.Text = "Aguarde... Buscando NF de Transferência."
                    Application.DoEvents()
                    ' The shared recordset is closed before it is reopened with the next query,
                    ' because ADO raises an error when an already open Recordset is opened again.
                    If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                    Sql = "SELECT CD_NOTA, NR_DOCUMENTO FROM DBO.TBL_NOTAS_EMITIDAS WHERE CD_SOLICITACAO = " & Codigo_Solicitacao
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbDocumentos, Sql)
                    Sql = String.Empty
                    ' Only the first row of TBL_NOTAS_EMITIDAS is read here. The invoice query
                    ' above walks every row.
                    If .RecordCount > 0 Then
                        If IsNumeric(.Fields("NR_DOCUMENTO").Value) Then
                            Qt_Nota = "Outras Notas Nr.: " & .Fields("NR_DOCUMENTO").Value
                        End If
                        If Trim(Qt_Nota) <> "" Then
                            If IsNumeric(.Fields("CD_NOTA").Value) Then
                                Qt_Nota = Qt_Nota & "   Lançamento Nr.: " & .Fields("CD_NOTA").Value
                            End If
                        Else
                            If IsNumeric(.Fields("CD_NOTA").Value) Then
                                Qt_Nota = "Outras Notas Lançamento Nr.: " & .Fields("CD_NOTA").Value
                            End If
                        End If
                    End If
                End If
                frm_Principal.st_Status.Text = "Aguarde... Buscando Cupom Fiscal."
                Application.DoEvents()
                ' Codigo_PDV first holds the coupon record key. If the joined query finds a
                ' numeric NR_CUPOM_FISCAL, the key is replaced by formatted coupon and payment
                ' text. Otherwise the bare key is what the summary shows.
                Codigo_PDV = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, "", "CD_PDV", "TBL_PDV", "CD_DAV = " & lbl_Cod.Text, "", "")
                If IsNumeric(Codigo_PDV) Then
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Cupom Fiscal."
                    Application.DoEvents()
                    If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                    ' The INNER JOIN drops a TBL_PDV row that has no matching payment form, and in
                    ' that case Codigo_PDV keeps its bare key.
                    Sql = "SELECT dbo.TBL_PDV.NR_SERIE, dbo.TBL_PDV.NR_CUPOM_FISCAL, dbo.TBL_PDV.CD_FORMA_PAGAMENTO, dbo.TBL_FINANCEIRO_FORMAS_PAGAMENTO.DS_FORMA_PAGAMENTO FROM  dbo.TBL_PDV INNER JOIN dbo.TBL_FINANCEIRO_FORMAS_PAGAMENTO ON dbo.TBL_PDV.CD_FORMA_PAGAMENTO = dbo.TBL_FINANCEIRO_FORMAS_PAGAMENTO.CD_FORMA_PAGAMENTO WHERE (dbo.TBL_PDV.CD_PDV = " & Codigo_PDV & ")"
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbDocumentos, Sql)
                    Sql = String.Empty
                    If .RecordCount > 0 Then
                        If IsNumeric(.Fields("NR_CUPOM_FISCAL").Value) Then
                            Codigo_PDV = "Cupom Fiscal Nr.: " & .Fields("NR_CUPOM_FISCAL").Value & "  ECF: " & .Fields("NR_SERIE").Value & Chr(13) + Chr(10) & "Fr. Pagto.: " & .Fields("CD_FORMA_PAGAMENTO").Value & " - " & .Fields("DS_FORMA_PAGAMENTO").Value
                        End If
                    End If
                End If
                frm_Principal.st_Status.Text = "Aguarde... Buscando Pedido."
                Application.DoEvents()
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                ' As with the transfer note, only the first matching order is reported.
                Sql = "SELECT CD_PEDIDO FROM DBO.TBL_PEDIDOS WHERE CD_ORCAMENTO = " & lbl_Cod.Text
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbDocumentos, Sql)
                Sql = String.Empty
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_PEDIDO").Value) Then
                        LancamentoPedido = "Lançamento em Pedidos Nr.: " & .Fields("CD_PEDIDO").Value
                    End If
                End If
            End With
            ' This releases the shared recordset once all four recordset queries are done. The
            ' event lookup below goes through Busca_Campo_Tabela and does not need it.
            If TbDocumentos.State = ADODB.ObjectStateEnum.adStateOpen Then TbDocumentos.Close()
            TbDocumentos = Nothing
            Dim Evento As String = ""
            Evento = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, "", "CD_EVENTO", "TBL_ENTIDADES_EVENTOS", "CD_ORCAMENTO = " & lbl_Cod.Text, "", "")
            If Trim(Evento) <> "" Then Evento = "Evento Nr.: " & Evento
            Dim Sql_2 As String = ""
            ' Despite its name, Sql_2 holds the message text, not SQL. It receives a header only
            ' when at least one piece is non-blank, and that is what decides between the summary
            ' and the not-found message.
            If Trim(Qt_Orc) <> "" Or Trim(Codigo_Solicitacao) <> "" Or Trim(Qt_Nota) <> "" Or Trim(Codigo_PDV) <> "" Or Trim(LancamentoPedido) <> "" Or Trim(Evento) <> "" Then Sql_2 = "Detalhes do Rastreamento." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            If Trim(Sql_2) <> "" Then
                ' Pieces are added in a fixed order: sales invoices, transfer note, transfer
                ' request, coupon, order, then event. Each piece starts on a new line.
                If Trim(Qt_Orc) <> "" Then
                    Sql_2 = Sql_2 & Chr(13) & Chr(10) & Qt_Orc
                End If
                If Trim(Qt_Nota) <> "" Then
                    Sql_2 = Sql_2 & Chr(13) & Chr(10) & Qt_Nota
                End If
                If Trim(Codigo_Solicitacao) <> "" Then
                    Sql_2 = Sql_2 & Chr(13) & Chr(10) & "Lançamento em Solicitação de Transferência Nr.: " & Codigo_Solicitacao
                End If
                If Trim(Codigo_PDV) <> "" Then
                    Sql_2 = Sql_2 & Chr(13) & Chr(10) & Codigo_PDV
                End If
                If Trim(LancamentoPedido) <> "" Then
                    Sql_2 = Sql_2 & Chr(13) & Chr(10) & LancamentoPedido
                End If

                If Trim(Evento) <> "" Then
                    Sql_2 = Sql_2 & Chr(13) & Chr(10) & Evento

                End If
                MsgBox(Sql_2, MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                MsgBox("NENHUM REGISTRO LOCALIZADO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Consulta_Estoque_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Consulta_Estoque.Click
        Try
            ' The "_Estoque" suffix on frm_Nome tells the materials search which caller and mode
            ' it was opened for.
            frm_Nome = Me.Name & "_Estoque"

            ' X_Gravar_Item_Orcamento_Pesquisa chooses between the plain materials search and the
            ' variant that records items. The two calls also differ in the form name passed to
            ' Centra_Pesquisa.
            If X_Gravar_Item_Orcamento_Pesquisa = False Then
                Centra_Pesquisa(My.Forms.frm_PesqMateriais, "frm_Materiais", False, False)
            Else
                Centra_Pesquisa(My.Forms.frm_PesqMateriais_Gravar_Itens, "frm_PesqMateriais_Gravar_Itens", False, False)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Atualizar_Observacoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Atualizar_Observacoes.Click
        Try
            ' The observations form is opened only for a saved quote. frm_Nome set to the bare
            ' form name marks it as editing the quote header.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            frm_Nome = Me.Name
            Centra_Pesquisa_Sem_Maximizar(My.Forms.frm_Atualiza_Observacoes)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Atualizar_Observacoes_Item_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Atualizar_Observacoes_Item.Click
        Try
            ' The "_Item" suffix makes the same observations form work on the selected item. It
            ' requires a numeric lbl_ID instead of a numeric quote code.
            If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            frm_Nome = Me.Name + "_Item"
            Centra_Pesquisa_Sem_Maximizar(My.Forms.frm_Atualiza_Observacoes)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Romaneio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir_Romaneio.Click
        ' Delegates to Relatorio with selector 5. Unlike most handlers here, it has no Try block
        ' of its own.
        Relatorio(5)
    End Sub

    Private Sub btn_Abrir_Ordem_Servico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Abrir_Ordem_Servico.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ' Reads the current row of TbCabecalho, so the quote header recordset must be open and
            ' positioned. Nothing happens when the quote has no numeric service order code.
            If IsNumeric(TbCabecalho.Fields("CD_ORDEM_SERVICO").Value) Then
                ' These globals tell the service order screen who called it and which record to
                ' open. They must be set before the screen is shown.
                frm_Nome = "CHAMOU_CADASTRO"
                frm_Chamou = Me.Name
                Codigo_Pesquisado = TbCabecalho.Fields("CD_ORDEM_SERVICO").Value
                frm_Principal.st_Status.Text = "Aguarde... Verificando Tela de Ordem Serviço Padrão."
                Application.DoEvents()
                ' The screen choice is a per-company, per-branch setting read from
                ' TBL_CONFIGURACOES_ORDEM_SERVICO.
                Dim X_Tela_PadraoOrdemServico As String = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_TELA_ORDEM_SERVICO_ABRIR", "TBL_CONFIGURACOES_ORDEM_SERVICO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
                If IsNumeric(X_Tela_PadraoOrdemServico) Then
                    ' Config value 1 opens the simplified screen. Any other value, missing or not
                    ' numeric, opens the full screen.
                    Select Case X_Tela_PadraoOrdemServico
                        Case 0 'TELA COMPLETA

                            ' Any existing instance is disposed first, so CentraMDIFilho shows a
                            ' new default instance instead of reusing an open one.
                            If Not frm_Ordem_Servico.IsDisposed Then frm_Ordem_Servico.Dispose()
                            CentraMDIFilho(frm_Principal, frm_Ordem_Servico, 1)

                        Case 1 'TELA SIMPLIFICADA

                            If Not frm_Ordem_Servico_Simplificado.IsDisposed Then frm_Ordem_Servico_Simplificado.Dispose()
                            CentraMDIFilho(frm_Principal, frm_Ordem_Servico_Simplificado, 1)

                        Case Else

                            If Not frm_Ordem_Servico.IsDisposed Then frm_Ordem_Servico.Dispose()
                            CentraMDIFilho(frm_Principal, frm_Ordem_Servico, 1)

                    End Select
                Else

                    If Not frm_Ordem_Servico.IsDisposed Then frm_Ordem_Servico.Dispose()
                    CentraMDIFilho(frm_Principal, frm_Ordem_Servico, 1)

                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_Embalagem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Embalagem.GotFocus
        ComFocus(Me, txt_Tipo_Embalagem, "Código do Tipo de Embalagem.", 0)
    End Sub

    Private Sub txt_Tipo_Embalagem_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo_Embalagem.KeyDown
        Try
            ' The key held in Cd_Campo_Pesq opens the packaging type search. Enter formats the
            ' fields and may save the items.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Tipo_Embalagem_Click(sender, e)
            ElseIf e.KeyCode = Keys.Enter Then
                Formata_Campos()
                ' A quote that is not yet saved skips every check and goes straight to
                ' Gravar_Itens.
                If IsNumeric(lbl_Cod.Text) Then
                    Dim Cupom_Fiscal_Vinculado As String = ""
                    Cupom_Fiscal_Vinculado = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV = " & lbl_Cod.Text, "", "")
                    ' A quote with a linked fiscal coupon must not change. The user is warned,
                    ' Localizar is called with Codigo_Pesquisado set to this quote, and the
                    ' handler exits without saving.
                    If IsNumeric(Cupom_Fiscal_Vinculado) Then
                        MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbCrLf & "Cupom Fiscal Nr.: " & Cupom_Fiscal_Vinculado, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If IsNumeric(lbl_Cod.Text) Then
                            Codigo_Pesquisado = lbl_Cod.Text
                            Localizar()
                        End If
                        Exit Sub
                    Else
                        ' Under the PDV and PAF-ECF profile, a True result from either ECF
                        ' document check aborts the save. The non-fiscal check runs first.
                        If X_PDV And X_Atende_Perfil_Requisitos_PAFECF_Por_Estado Then
                            If Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) Then Exit Sub
                            If Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) Then Exit Sub
                        End If
                    End If
                End If
                Gravar_Itens(0, False)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_Embalagem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Embalagem.KeyPress
        ' Each typed character is passed to Numeros by its character code, and the returned code
        ' replaces the keystroke.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tipo_Embalagem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Embalagem.LostFocus
        SemFocus(Me, txt_Tipo_Embalagem, 1)
    End Sub

    Private Sub txt_Tipo_Embalagem_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Embalagem.Validating
        Try
            ' Text equal to txt_DescCampo is left unvalidated.
            If txt_Tipo_Embalagem.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Tipo_Embalagem.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo de Embalagem."
                Application.DoEvents()
                Dim TbTipo_Embalagem As New Recordset
                Dim Sql As String
                With TbTipo_Embalagem
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Sql = "SELECT DS_TIPO_EMBALAGEM FROM DBO.SEL_TIPO_EMBALAGEM WHERE CD_TIPO_EMBALAGEM = " & txt_Tipo_Embalagem.Text
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbTipo_Embalagem, Sql)
                    Sql = String.Empty
                    ' An unknown code shows the error icon and sets e.Cancel, which keeps focus in
                    ' the field until a valid code is entered.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Embalagem, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' A found code shows its description in lbl_Tipo_Embalagem and clears any
                        ' earlier error icon.
                        lbl_Tipo_Embalagem.Text = .Fields("DS_TIPO_EMBALAGEM").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Embalagem, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    TbTipo_Embalagem = Nothing
                End With
            Else
                ' Blank or non-numeric text is accepted: the description and the error icon are
                ' both cleared.
                lbl_Tipo_Embalagem.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Embalagem, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This method has no Handles clause. In the shown code it runs only from the KeyDown search
    ''' key, which passes its KeyEventArgs as plain EventArgs.
    ''' </summary>
    Private Sub btn_Tipo_Embalagem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            frm_Nome = Me.Name & "_Tipo_Embalagem"
            Centra_Pesquisa(My.Forms.frm_PesqPadrao, "frm_Tipo_Embalagem", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_PreVisualizar_Comissoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir_PreVisualizar_Comissoes.Click
        ' Same pattern as the packing list button, with report selector 6.
        Relatorio(6)
    End Sub

    Private Sub btn_Importar_Lancamentos_Anteriores_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Importar_Lancamentos_Anteriores.Click
        frm_Nome = Me.Name
        ' Codigo_Pesquisado is reset to 0 so that a value left over from an earlier search cannot
        ' trigger Localizar. A positive value after the call is taken as the record chosen in the
        ' import form.
        Codigo_Pesquisado = 0
        Centra_Detalhamento(My.Forms.frm_Importa_Dados_Ultimos_Lancamentos, 1)
        If Codigo_Pesquisado > 0 Then Localizar()
    End Sub

    Private Sub txt_Atencao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Atencao.GotFocus
        ComFocus(Me, txt_Atencao, "Atenção à.", 0)
    End Sub

    Private Sub txt_Atencao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Atencao.LostFocus
        SemFocus(Me, txt_Atencao, 1)
    End Sub

    Private Sub btn_Importar_Doc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Importar_Doc.Click
        ' Files can be attached only to a saved quote. frm_Chamou tells the import form which
        ' screen opened it.
        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
        frm_Chamou = Me.Name
        Centra_Pesquisa_Sem_Maximizar(My.Forms.frm_Importar_Arquivos)
    End Sub

    Private Sub txt_VlCusto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCusto.GotFocus
        ComFocus(Me, txt_VlCusto, "Valor de Custo.", 0)
    End Sub


End Class
