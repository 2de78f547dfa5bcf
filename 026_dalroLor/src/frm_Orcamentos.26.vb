' Event handlers for the quote form, driven by the quote code in lbl_Cod and the form's
' TbOrcamentos record. The tracking button queries several tables in turn, collects each related
' invoice, transfer note, fiscal receipt, order and event into text, and shows it all in one
' message box. Other buttons open the linked service order form, chosen by a per-company setting,
' print, reprice items after a lock check, import earlier entries and attach files. Before opening
' another form, handlers set the shared variables frm_Nome, frm_Chamou and Codigo_Pesquisado. The
' work-site and contact boxes open lookups on a key press and check typed codes against their
' tables.
Imports System.Data.SqlClient
Imports System.ComponentModel
Partial Public Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

#Region "Variaveis"
#End Region

#Region "Sempre Pressionar Tab no enter"
#End Region

#Region "Eventos"

#Region "Botao Rastreamento"
    ''' <summary>
    ''' Builds the tracking report in stages, updating the status bar before each query. Each stage
    ''' fills one text variable, and only non-blank variables reach the final message.
    ''' </summary>
    Private Sub btn_Rastreamento_Click(sender As System.Object, e As System.EventArgs) Handles btn_Rastreamento.Click

        Try
            ' The code is joined unquoted into every query below, so a form with no numeric quote
            ' code loaded does nothing.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            Dim Lancamento_Solicitacao_Transferencia As String = ""   ' NR SOLICITACAO
            Dim Lancamentos As String = ""   ' NR DOCUMENTO ESTOQUE
            Dim CD_PDV As String = ""
            Dim Lancamentos_Pedidos As String = ""   ' NR PEDIDO
            Dim Lancamentos_Notas_Fiscais_Servico As String = ""   ' NR NOTA FISCAL SERVICO
            Dim Rastreamento As String

            frm_Principal.st_Status.Text = "Aguarde... Buscando Nota Faturamento."
            ' DoEvents lets the status bar repaint before the blocking database call that follows.
            Application.DoEvents()

            ' One client-side recordset is reused for every query in the With block, and a client
            ' cursor gives a usable RecordCount. Each reuse closes it first.
            Dim Tb_auxiliar2 As New ADODB.Recordset
            Dim cm_aux2 As String = ""
            With Tb_auxiliar2
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' Invoices are found either by their own quote code or by this code appearing as a
                ' whole number, not next to other digits, in the imported quotes list.
                cm_aux2 = "SELECT CD_LANCAMENTO, NR_DOCUMENTO, CD_ORCAMENTO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_ORCAMENTO = " & lbl_Cod.Text & ") OR (' ' + CD_ORCAMENTOS_IMPORTADOS + ' ' LIKE '%[^0-9]" & lbl_Cod.Text & "[^0-9]%')"
                ' The spaces added around CD_ORCAMENTOS_IMPORTADOS let a code at the start or end
                ' of the list match too. For code 15, ' 15,7 ' and ' 12,15 ' match, but ' 115,7 '
                ' does not.
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, Tb_auxiliar2, cm_aux2)
                cm_aux2 = String.Empty

                If .RecordCount > 0 Then
                    ' Each invoice row adds one line. For NR_DOCUMENTO 500 and CD_LANCAMENTO 12,
                    ' the line is "Nota Fiscal de Venda Nr.: 500", a tab, "  Lançamento Nr.: 12"
                    ' and a line break. The blank test checks the accumulated text, so after the
                    ' first row every later row takes the append branch.
                    Do While Not .EOF
                        If IsNumeric(.Fields("NR_DOCUMENTO").Value) = True Then
                            Lancamentos &= "Nota Fiscal de Venda Nr.: " & .Fields("NR_DOCUMENTO").Value & vbTab
                        End If
                        If Trim(Lancamentos) <> "" Then
                            If IsNumeric(.Fields("CD_LANCAMENTO").Value) = True Then
                                Lancamentos = Lancamentos & "  Lançamento Nr.: " & .Fields("CD_LANCAMENTO").Value & vbCrLf
                            End If
                        Else
                            ' This branch runs only while nothing has been gathered yet, so a
                            ' first row with no numeric document number still records its entry
                            ' number.
                            If IsNumeric(.Fields("CD_LANCAMENTO").Value) = True Then
                                Lancamentos = "Lançamento Nr.: " & .Fields("CD_LANCAMENTO").Value & vbCrLf
                            End If
                        End If
                        .MoveNext()
                    Loop
                End If

                frm_Principal.st_Status.Text = "Aguarde... Buscando Solicitação."
                Application.DoEvents()

                ' Only a numeric result from this lookup leads to the transfer-note query. The raw
                ' value is still shown later whenever it is non-blank.
                Lancamento_Solicitacao_Transferencia = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "CD_SOLICITACAO", "TBL_COMPRAS_SOLICITACAO", "CD_ORCAMENTO = " & lbl_Cod.Text, "", "")
                If IsNumeric(Lancamento_Solicitacao_Transferencia) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Buscando NF de Transferência."
                    Application.DoEvents()

                    ' An open ADO recordset has State 1 and must be closed before Abrir_RecordSet
                    ' can reuse it with a new query.
                    If .State = 1 Then .Close()

                    cm_aux2 = "SELECT CD_NOTA, NR_DOCUMENTO FROM DBO.TBL_NOTAS_EMITIDAS WHERE CD_SOLICITACAO = " & Lancamento_Solicitacao_Transferencia
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, Tb_auxiliar2, cm_aux2)
                    cm_aux2 = String.Empty

                    ' Only the first emitted-note row is read, even when the request has several
                    ' notes.
                    If .RecordCount > 0 Then
                        ' pega NR DOCUMENTO ESTOQUE
                        If IsNumeric(.Fields("NR_DOCUMENTO").Value) = True Then
                            Lancamentos = "Outras Notas Nr.: " & .Fields("NR_DOCUMENTO").Value
                        End If
                        If Trim(Lancamentos) <> "" Then
                            If IsNumeric(.Fields("CD_NOTA").Value) = True Then
                                Lancamentos = Lancamentos & "   Lançamento Nr.: " & .Fields("CD_NOTA").Value
                            End If
                        Else
                            If IsNumeric(.Fields("CD_NOTA").Value) = True Then
                                Lancamentos = "Lançamento Nr.: " & .Fields("CD_NOTA").Value
                            End If
                        End If
                    End If
                End If

                frm_Principal.st_Status.Text = "Aguarde... Buscando Cupom Fiscal."
                Application.DoEvents()

                ' The receipt is matched by CD_DAV equal to the quote code. CD_PDV is then reused
                ' to hold display text. If the receipt number is not numeric, the raw CD_PDV code
                ' stays and is shown as-is.
                CD_PDV = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "CD_PDV", "TBL_PDV", "CD_DAV = " & lbl_Cod.Text, "", "")
                If IsNumeric(CD_PDV) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Cupom Fiscal."
                    Application.DoEvents()

                    If .State = 1 Then .Close()

                    cm_aux2 = "SELECT NR_SERIE, NR_CUPOM_FISCAL FROM DBO.TBL_PDV WHERE CD_PDV = " & CD_PDV
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, Tb_auxiliar2, cm_aux2)
                    cm_aux2 = String.Empty

                    If .RecordCount > 0 Then
                        If IsNumeric(.Fields("NR_CUPOM_FISCAL").Value) = True Then
                            CD_PDV = "Lançamento em Cupom Fiscal Nr.: " & .Fields("NR_CUPOM_FISCAL").Value & " Impressora: " & .Fields("NR_SERIE").Value
                        End If
                    End If
                End If

                frm_Principal.st_Status.Text = "Aguarde... Buscando Pedido."
                Application.DoEvents()

                ' The order query always runs, whatever the earlier stages found. Only the first
                ' order row is reported.
                If .State = 1 Then .Close()
                cm_aux2 = "SELECT CD_PEDIDO FROM DBO.TBL_PEDIDOS WHERE CD_ORCAMENTO = " & lbl_Cod.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, Tb_auxiliar2, cm_aux2)
                cm_aux2 = String.Empty

                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_PEDIDO").Value) = True Then
                        Lancamentos_Pedidos = "Lançamento em Pedidos Nr.: " & .Fields("CD_PEDIDO").Value
                    End If
                End If
            End With

            ' The With block ends with the recordset possibly still open from the order query, so
            ' it is closed here.
            If Tb_auxiliar2.State = 1 Then Tb_auxiliar2.Close()
            Tb_auxiliar2 = Nothing

            Dim CD_EVENTO As String

            CD_EVENTO = ""
            ' Unlike the other lookups, the event value has no numeric check, so any non-blank
            ' result is reported.
            CD_EVENTO = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "CD_EVENTO", "TBL_ENTIDADES_EVENTOS", "CD_ORCAMENTO = " & lbl_Cod.Text, "", "")
            If Trim(CD_EVENTO) <> "" Then
                CD_EVENTO = "Evento Nr.: " & CD_EVENTO
            End If

            Rastreamento = ""
            ' The header is added only when at least one part is non-blank. That choice decides
            ' between the detail box and the "NENHUM REGISTRO LOCALIZADO!" warning below.
            If Trim(Lancamentos) <> "" Or Trim(Lancamento_Solicitacao_Transferencia) <> "" Or Trim(Lancamentos_Notas_Fiscais_Servico) <> "" Or
                Trim(CD_PDV) <> "" Or Trim(Lancamentos_Pedidos) <> "" Or Trim(CD_EVENTO) <> "" Then
                Rastreamento = "Detalhes do Rastreamento." & vbCrLf & vbCrLf
            End If

            If Trim(Rastreamento) <> "" Then
                ' Sections are appended in a fixed order, each after a line break: notes, service
                ' notes, transfer request, fiscal receipt, order, event.
                If Trim(Lancamentos) <> "" Then
                    ' NOTA FATURAMENTO / MOVIMENTACAO ENTRADA DE ESTOQUE
                    Rastreamento = Rastreamento & vbCrLf & Lancamentos
                End If

                If Trim(Lancamentos_Notas_Fiscais_Servico) <> "" Then
                    Rastreamento = Rastreamento & vbCrLf & Lancamentos_Notas_Fiscais_Servico
                End If

                If Trim(Lancamento_Solicitacao_Transferencia) <> "" Then
                    Rastreamento = Rastreamento & vbCrLf & "Lançamento em Solicitação de Transferência Nr.: " & Lancamento_Solicitacao_Transferencia
                End If

                If Trim(CD_PDV) <> "" Then
                    Rastreamento = Rastreamento & vbCrLf & CD_PDV
                End If

                If Trim(Lancamentos_Pedidos) <> "" Then
                    Rastreamento = Rastreamento & vbCrLf & Lancamentos_Pedidos
                End If

                If Trim(CD_EVENTO) <> "" Then
                    Rastreamento = Rastreamento & vbCrLf & CD_EVENTO
                End If

                MsgBox(Rastreamento, vbInformation, My.Application.Info.Title)

            Else
                MsgBox("NENHUM REGISTRO LOCALIZADO!", vbExclamation, My.Application.Info.Title)
            End If
        Catch ex As Exception
            ' Any failure in the stages above ends the report. The error goes to Trata_Erros with
            ' this method's name, and no partial message is shown.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Imprimir Romaneio em PDF"
    Private Sub btn_Imprimir_Romaneio_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_Romaneio.Click
        ' All printing is done by Relatorio. This handler only passes it 5.
        Call Relatorio(5)
    End Sub
#End Region

#Region "Abrir Ordem de Serviço"
    ''' <summary>
    ''' Opens the service order linked to the loaded quote, in one of two service order screens.
    ''' </summary>
    Private Sub btn_Abrir_Ordem_Servico_Click(sender As System.Object, e As System.EventArgs) Handles btn_Abrir_Ordem_Servico.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' Without a numeric CD_ORDEM_SERVICO on the current quote record, nothing opens.
            If IsNumeric(TbOrcamentos.Fields("CD_ORDEM_SERVICO").Value) = True Then
                ' These shared variables are set before the form is created. They are the only
                ' values this handler passes to it.
                frm_Nome = "CHAMOU_CADASTRO"
                frm_Chamou = Me.Name
                Codigo_Pesquisado = TbOrcamentos.Fields("CD_ORDEM_SERVICO").Value

                frm_Principal.st_Status.Text = "Aguarde... Verificando Tela de Ordem Serviço Padrão."
                Application.DoEvents()

                ' VERIFICANDO QUAL TELA DE CADASTRO DE ORDEM SERVICO ABRIR, PARA if BO = 1 or ELSE (for qualquer outro número) PADRãO...
                Dim Nr_Tela_Ordem_Servico_Abrir As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_TELA_ORDEM_SERVICO_ABRIR", "TBL_CONFIGURACOES_ORDEM_SERVICO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
                If IsNumeric(Nr_Tela_Ordem_Servico_Abrir) = True Then
                    ' The string is compared with numeric cases. "1" opens the simplified screen,
                    ' and "0" or any other number, such as "2", opens the full one. A non-numeric
                    ' or blank value takes the Else branch below, which also opens the full
                    ' screen.
                    Select Case Nr_Tela_Ordem_Servico_Abrir
                        Case 0    ' COMPLETA PADRAO

                            ' Disposing any live instance makes the default-instance reference
                            ' give a new form. The screen then loads again with the current
                            ' Codigo_Pesquisado instead of showing stale data.
                            If frm_Ordem_Servico.IsDisposed = False Then
                                frm_Ordem_Servico.Dispose()
                            End If

                            Call CentraMDIFilho(frm_Principal, frm_Ordem_Servico, 1)

                        Case 1    ' DE BO - SIMPLIFICADA 

                            If frm_Ordem_Servico_Simplificado.IsDisposed = False Then
                                frm_Ordem_Servico_Simplificado.Dispose()
                            End If

                            Call CentraMDIFilho(frm_Principal, frm_Ordem_Servico_Simplificado, 1)

                        Case Else    ' QUALQUER OUTRO NUMERO - COMPLETA PADRAO

                            If frm_Ordem_Servico.IsDisposed = False Then
                                frm_Ordem_Servico.Dispose()
                            End If

                            Call CentraMDIFilho(frm_Principal, frm_Ordem_Servico, 1)
                    End Select

                Else
                    If frm_Ordem_Servico.IsDisposed = False Then
                        frm_Ordem_Servico.Dispose()

                    End If

                    Call CentraMDIFilho(frm_Principal, frm_Ordem_Servico, 1)

                End If

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Txt_Obra"
    Private Sub txt_Obra_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Obra.GotFocus
        Call ComFocus(Me, txt_Obra, "Código do Obra.", 1)
    End Sub

    Private Sub txt_Obra_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Obra.LostFocus
        Call SemFocus(Me, txt_Obra, 1)
    End Sub

    Private Sub txt_Obra_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Obra.KeyPress
        ' Each typed character is replaced by the character Numeros returns for its code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Obra_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Obra.KeyDown
        Try
            ' btn_Obra_Click has no Handles clause, so the Cd_Campo_Pesq key here is how the
            ' work-site lookup opens.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Obra_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Obra_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Obra.Validating
        Try
            ' Validation is skipped while the text equals txt_DescCampo.
            If txt_Obra.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Obra.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."
                Application.DoEvents()

                Dim Tb_auxiliar2 As New ADODB.Recordset
                Dim cm_aux2 As String
                With Tb_auxiliar2
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    cm_aux2 = "SELECT DS_OBRA FROM DBO.TBL_OBRAS WHERE CD_OBRA = " & txt_Obra.Text
' If Open fails and Get_DeadLock returns True, control jumps back here and the same query is
' retried. If it returns False, execution goes on, and any error from using the unopened recordset
' reaches the outer Catch.
Try_Again_Obras:
                    Try
                        .Open(cm_aux2, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                    Catch ex As Exception
                        If Get_DeadLock(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex.Message & vbCrLf & "Comando: " & cm_aux2) = True Then GoTo Try_Again_Obras
                    End Try

                    cm_aux2 = String.Empty

                    ' An unknown code shows the error icon and sets e.Cancel, which keeps focus in
                    ' the box. A found code fills lbl_Obra and clears the icon.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Obra.Text = .Fields("DS_OBRA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Tb_auxiliar2 = Nothing

            Else
                ' Non-numeric text, including blank, clears the description and the error without
                ' cancelling, so the field can be left empty.
                lbl_Obra.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Botao Obras"
    Private Sub btn_Obra_Click(sender As System.Object, e As System.EventArgs)

        Try
            ' The "_Obras" suffix on this form's name is put into frm_Nome before the generic
            ' search screen opens for frm_Obras.
            frm_Nome = Me.Name & "_Obras"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Botão Ultimo Preço Referencia"
    Private Sub btn_Detalhamento_Atualizar_Valor_Unitario_Custo_Medio_Click(sender As System.Object, e As System.EventArgs) Handles btn_Detalhamento_Atualizar_Valor_Unitario_Custo_Medio.Click
        ' When Set_Registro_Bloqueado returns True the record is treated as blocked, and no prices
        ' change.
        If Set_Registro_Bloqueado(True, 1, TbOrcamentos, Me) = True Then Exit Sub
        Atualizar_Valor_Unitario_Com_Base_Custo_Medio()
    End Sub
#End Region

#Region "Botão Atualizar Valor do Produto Em Exibicao"
    Private Sub btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Cad_Produto_Click(sender As System.Object, e As System.EventArgs) Handles btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Cad_Produto.Click
        ' Same lock check as the average-cost button. Repricing from the product's sale price runs
        ' only when it passes.
        If Set_Registro_Bloqueado(True, 1, TbOrcamentos, Me) = True Then Exit Sub

        Call Atualizar_Valor_Unitario_Com_Base_Valor_Unitario_Venda_Cad_Produto(True, True)

    End Sub
#End Region

#Region "Botão Últimos Lançamentos"
    Private Sub btn_Importar_Lancamentos_Anteriores_Click(sender As System.Object, e As System.EventArgs) Handles btn_Importar_Lancamentos_Anteriores.Click
        frm_Nome = Me.Name
        ' Codigo_Pesquisado is reset so that only a positive value chosen in the import dialog
        ' triggers Localizar. A code left from an earlier search cannot reload the quote.
        Codigo_Pesquisado = 0

        Call Centra_Detalhamento(frm_Importa_Dados_Ultimos_Lancamentos, 1)
        ' This check runs after Centra_Detalhamento returns, reading whatever value the dialog
        ' left in Codigo_Pesquisado.
        If Codigo_Pesquisado > 0 Then
            Localizar()
        End If
    End Sub
#End Region

#Region "Botão Áudios e Imagens"
    Private Sub btn_Importar_Doc_Click(sender As System.Object, e As System.EventArgs) Handles btn_Importar_Doc.Click

        ' Attachments need a saved quote, so nothing opens until lbl_Cod holds a numeric code.
        If IsNumeric(lbl_Cod.Text) = True Then

            ' Código de quem está chamando
            frm_Chamou = Me.Name

            Call Centra_Pesquisa_Sem_Maximizar(frm_Importar_Arquivos)

        End If
    End Sub
#End Region

#Region "Txt_Contato"
    Private Sub txt_Contato_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Contato.GotFocus
        Call ComFocus(Me, txt_Contato, "Código do Contato.", 1)
    End Sub

    Private Sub txt_Contato_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Contato.LostFocus
        Call SemFocus(Me, txt_Contato, 1)
    End Sub

    Private Sub txt_Contato_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Contato.KeyPress
        ' Same character filtering through Numeros as the work-site box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Contato_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Contato.KeyDown
        Try
            ' btn_Contato_Click has no Handles clause, so this key is how the contact lookup
            ' opens.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Contato_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Contato_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Contato.Validating
        Try
            ' Validation is skipped while the text equals txt_DescCampo, as for the work-site box.
            If txt_Contato.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Contato.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contato."
                Application.DoEvents()

                Dim Tb_auxiliar2 As New ADODB.Recordset
                Dim cm_aux2 As String
                With Tb_auxiliar2
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    cm_aux2 = "SELECT DS_CONTATO FROM DBO.TBL_ENTIDADES_CONTATOS WHERE CD_CONTATO = " & txt_Contato.Text
' Same deadlock retry as the work-site lookup. A True result from Get_DeadLock repeats the Open,
' and a False result lets execution continue to the outer Catch.
Try_Again_Contatos:
                    Try
                        .Open(cm_aux2, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                    Catch ex As Exception
                        If Get_DeadLock(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex.Message & vbCrLf & "Comando: " & cm_aux2) = True Then GoTo Try_Again_Contatos
                    End Try

                    cm_aux2 = String.Empty

                    ' An unknown contact code keeps focus in the box. A found one fills
                    ' lbl_Contato and clears the error icon.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Contato, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Contato.Text = .Fields("DS_CONTATO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Contato, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Tb_auxiliar2 = Nothing

            Else
                ' A non-numeric or blank entry clears the contact description and the error, and
                ' leaves the field without a contact.
                lbl_Contato.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Contato, "", ErrorIconAlignment.MiddleLeft)

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Botao Contatos"
    Private Sub btn_Contato_Click(sender As System.Object, e As System.EventArgs)

        Try

            ' Contacts are searched only once a numeric client code is present. Otherwise the
            ' error is shown on txt_Cliente and the lookup does not open. This handler never
            ' clears that error.
            If Not IsNumeric(txt_Cliente.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Cliente é Obrigatório", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' Unlike the work-site lookup, frm_Nome gets the bare form name here, with no suffix.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_Pesq_Contatos, "frm_Contatos", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#End Region

End Class
