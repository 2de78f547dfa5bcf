' Reads and writes a transfer header and its items through Executar_Consulta using '?' parameters.
' Gravar inserts or updates the header, passes complete item boxes to Gravar_Item, then reloads
' everything through Localizar, which fills the labels, totals, grid and button state.
' Codigo_Pesquisado is the shared hand-off: a caller sets it, and Localizar or Localizar_Itens
' read it and reset it to zero. Copying, finalizing and cancelling run between Transacao_Iniciar
' and Transacao_Finalizar and call Transacao_Cancelar on an exception. Finalizing and cancelling
' also recompute stock for each item's warehouses and lot.
Imports System.ComponentModel
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio.Materiais

''' <summary>
''' Record routines of the warehouse transfer: header in TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS,
''' items in TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS_ITENS (read through the SEL_ views the
''' search and report use). Status 1 open, 2 finalized, 3 cancelled.
''' </summary>
Partial Public Class frm_Materiais_Almoxarifado_Transferencias

    Private Sub Gravar(Optional ByVal Comando As Byte = 0)
        Try
            ' With btn_Salvar disabled, Gravar returns without validating or writing anything.
            If btn_Salvar.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' A missing branch or status adds a provider error. A missing or unparseable date is
            ' not reported; it is replaced with the server date from Busca_DataHora_Servidor(1).
            If Not IsNumeric(ed_Filial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial Origem é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsNumeric(ed_Status.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "Código do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsDate(txt_DtTransferencia.Text) Then txt_DtTransferencia.Text = Busca_DataHora_Servidor(1)

            ' Any error on the provider blocks the save, whether it came from the checks above or
            ' was left by an earlier Validating handler. Nothing has been written at this point.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            ' A non-numeric lbl_Cod means a new header. The company comes from Codigo_Empresa, the
            ' same user is both creator and updater, and CD_ORIGEM_DADOS is 0, whereas
            ' Copiar_Registro writes 1.
            If Not IsNumeric(lbl_Cod.Text) Then
                Executar_Consulta("INSERT INTO DBO.TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS (CD_EMPRESA, CD_FILIAL, CD_STATUS, DT_TRANSFERENCIA, DS_OBS, " &
                                  "CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO, CD_ORIGEM_DADOS) VALUES (?, ?, ?, ?, ?, ?, ?, GETDATE(), GETDATE(), 0)",
                                  CLng(Codigo_Empresa), CLng(ed_Filial.Text), CLng(ed_Status.Text), CDate(txt_DtTransferencia.Text), txt_OBS.Text,
                                  CLng(Codigo_Usuario), CLng(Codigo_Usuario))
                ' lbl_Cod takes the value Busca_Identity returns for the table, so the next Gravar
                ' on this record takes the UPDATE branch.
                lbl_Cod.Text = Busca_Identity("TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS")
                txt_Codigo.Text = lbl_Cod.Text
            Else
                ' The UPDATE leaves CD_EMPRESA, CD_USUARIO and DT_CADASTRO untouched and changes
                ' only the editable fields and the audit columns.
                Executar_Consulta("UPDATE DBO.TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS SET CD_FILIAL = ?, CD_STATUS = ?, DT_TRANSFERENCIA = ?, DS_OBS = ?, " &
                                  "CD_USUARIOAT = ?, DT_ATUALIZACAO = GETDATE() WHERE CD_TRANSFERENCIA = ?",
                                  CLng(ed_Filial.Text), CLng(ed_Status.Text), CDate(txt_DtTransferencia.Text), txt_OBS.Text,
                                  CLng(Codigo_Usuario), CLng(lbl_Cod.Text))
            End If

            ' The item boxes, when filled, are saved with the header.
            If IsNumeric(txt_Produto.Text) AndAlso IsNumeric(txt_NrQuantidade.Text) AndAlso
               IsNumeric(txt_Almoxarifado_Saida.Text) AndAlso IsNumeric(txt_Almoxarifado_Entrada.Text) Then
                ' A quantity of zero or less skips the item with no error; for example, quantity 0
                ' saves only the header.
                If CDbl(txt_NrQuantidade.Text) > 0 Then Call Gravar_Item()
            End If

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Reloading by code refreshes the labels, dates, grid and item count from the database
            ' after the write.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Has no error handler of its own, so a failing statement here reaches the catch in Gravar
    ''' after the header has already been written.
    ''' </summary>
    Private Sub Gravar_Item()
        ' Lote holds either a boxed Long or DBNull, so one variable serves both the update and the
        ' insert paths.
        Dim Lote As Object = If(IsNumeric(txt_Lote.Text), CObj(CLng(txt_Lote.Text)), DBNull.Value)

        ' A numeric ed_Item, as filled by Localizar_Itens, means the loaded item is updated; an
        ' empty ed_Item means a new item.
        If IsNumeric(ed_Item.Text) Then
            ' Uses two UPDATE texts: with no lot, CD_LOTE is written as a literal NULL rather than
            ' sent as a DBNull parameter.
            If IsDBNull(Lote) Then
                Executar_Consulta("UPDATE DBO.TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS_ITENS SET CD_MATERIAL = ?, NR_QUANTIDADE = ?, CD_ALMOXARIFADO_SAIDA = ?, " &
                                  "CD_ALMOXARIFADO_ENTRADA = ?, CD_LOTE = NULL, CD_USUARIOAT = ?, DT_ATUALIZACAO = GETDATE() WHERE CD_TRANSFERENCIA = ? AND CD_ITEM = ?",
                                  CLng(txt_Produto.Text), CDbl(txt_NrQuantidade.Text), CLng(txt_Almoxarifado_Saida.Text), CLng(txt_Almoxarifado_Entrada.Text),
                                  CLng(Codigo_Usuario), CLng(lbl_Cod.Text), CLng(ed_Item.Text))
            Else
                Executar_Consulta("UPDATE DBO.TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS_ITENS SET CD_MATERIAL = ?, NR_QUANTIDADE = ?, CD_ALMOXARIFADO_SAIDA = ?, " &
                                  "CD_ALMOXARIFADO_ENTRADA = ?, CD_LOTE = ?, CD_USUARIOAT = ?, DT_ATUALIZACAO = GETDATE() WHERE CD_TRANSFERENCIA = ? AND CD_ITEM = ?",
                                  CLng(txt_Produto.Text), CDbl(txt_NrQuantidade.Text), CLng(txt_Almoxarifado_Saida.Text), CLng(txt_Almoxarifado_Entrada.Text),
                                  Lote, CLng(Codigo_Usuario), CLng(lbl_Cod.Text), CLng(ed_Item.Text))
            End If
        Else
            ' The new item number is the current maximum plus one, or 1 when the transfer has no
            ' items. For example, existing items 1, 2 and 4 give 5.
            Dim RsItem As ADODB.Recordset = Executar_Consulta("SELECT ISNULL(MAX(CD_ITEM), 0) + 1 AS CD_ITEM FROM DBO.TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS_ITENS WHERE CD_TRANSFERENCIA = ?", CLng(lbl_Cod.Text))
            Dim Item As Long = CLng(RsItem.Fields("CD_ITEM").Value)
            RsItem.Close()
            Executar_Consulta("INSERT INTO DBO.TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS_ITENS (CD_TRANSFERENCIA, CD_ITEM, CD_MATERIAL, NR_QUANTIDADE, " &
                              "CD_ALMOXARIFADO_SAIDA, CD_ALMOXARIFADO_ENTRADA, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO) " &
                              "VALUES (?, ?, ?, ?, ?, ?, ?, ?, GETDATE(), GETDATE())",
                              CLng(lbl_Cod.Text), Item, CLng(txt_Produto.Text), CDbl(txt_NrQuantidade.Text), CLng(txt_Almoxarifado_Saida.Text),
                              CLng(txt_Almoxarifado_Entrada.Text), CLng(Codigo_Usuario), CLng(Codigo_Usuario))
            ' The INSERT lists no CD_LOTE column, so a given lot is stored by this second UPDATE
            ' on the same transfer and item.
            If Not IsDBNull(Lote) Then
                Executar_Consulta("UPDATE DBO.TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS_ITENS SET CD_LOTE = ? WHERE CD_TRANSFERENCIA = ? AND CD_ITEM = ?",
                                  Lote, CLng(lbl_Cod.Text), Item)
            End If
        End If
    End Sub

    Private Sub Localizar()
        Try
            ' Zero means no code was requested, so callers must set Codigo_Pesquisado before
            ' calling.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT * FROM DBO.TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS WHERE CD_TRANSFERENCIA = ?", CLng(Codigo_Pesquisado))
            ' Reset right after the query, so even an unknown code uses up the request and a later
            ' call without a new code does nothing.
            Codigo_Pesquisado = 0

            ' For an unknown code the method returns here, so the grid, totals and buttons keep
            ' whatever state they had.
            If Rs.EOF Then
                Rs.Close()
                Exit Sub
            End If

            lbl_Cod.Text = Rs.Fields("CD_TRANSFERENCIA").Value
            txt_Codigo.Text = lbl_Cod.Text
            If IsNumeric(Rs.Fields("CD_FILIAL").Value) Then ed_Filial.Text = Rs.Fields("CD_FILIAL").Value
            If IsNumeric(Rs.Fields("CD_STATUS").Value) Then ed_Status.Text = Rs.Fields("CD_STATUS").Value
            ' The date is shown as dd/MM/yyyy; DT_CADASTRO and DT_ATUALIZACAO use the default
            ' conversion of the field value to text.
            If IsDate(Rs.Fields("DT_TRANSFERENCIA").Value) Then txt_DtTransferencia.Text = Format(CDate(Rs.Fields("DT_TRANSFERENCIA").Value), "dd/MM/yyyy")
            If Not IsDBNull(Rs.Fields("DS_OBS").Value) Then txt_OBS.Text = Rs.Fields("DS_OBS").Value
            If IsDate(Rs.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = Rs.Fields("DT_CADASTRO").Value
            If IsDate(Rs.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = Rs.Fields("DT_ATUALIZACAO").Value
            Rs.Close()

            ' The Validating handlers fill the branch and status descriptions.
            Dim Args As New CancelEventArgs
            ' Emptied before calling the handlers so that a skip test against txt_DescCampo, like
            ' the one in Valida_Codigo, cannot match. It is then reset to the focused control's
            ' text so that box is not re-validated when focus leaves it.
            txt_DescCampo = ""
            Call ed_Filial_Validating(Me, Args)
            Call ed_Status_Validating(Me, Args)

            If ActiveControl IsNot Nothing Then txt_DescCampo = ActiveControl.Text

            ' Both read lbl_Cod, so they must run after it is assigned above.
            Call Carrega_Totais_NF()
            Call Carrega_Grid_Itens()

            Call Controla_Botoes(4)
            ' Runs after Controla_Botoes so the serial button reflects the loaded product and
            ' warehouses.
            Call ValidarHabilitacaoBotaoNumeroSerie()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Only Comando 0 prompts. The prompt appears when Novo is enabled, Editar is off and a
            ' code is loaded. If the save leaves errors, the new record is not started and the
            ' current data stays.
            If Comando = 0 AndAlso btn_Novo.Enabled AndAlso Not btn_Editar.Enabled AndAlso IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Call Gravar(Comando)
                    If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                End If
            End If

            Call Type_Cast(Me)

            txt_DtTransferencia.Text = Busca_DataHora_Servidor(1)

            Call Controla_Botoes(1)
            Call Novo_Itens(Comando)

            Linha_Atual = 0
            ' Carrega_Grid_Itens queries with 0 when lbl_Cod is not numeric, and Linha_Atual 0
            ' selects the first row if any rows are returned.
            Call Carrega_Grid_Itens()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Novo_Itens(ByVal Comando As Byte)
        Try
            ' Clears only the item's identity, product, quantity and lot; the two warehouse boxes
            ' keep their values for the next item.
            ed_Item.Text = ""
            lbl_ID.Text = ""
            txt_Produto.Text = ""
            lbl_Produto.Text = ""
            lbl_Unidade.Text = ""
            txt_NrQuantidade.Text = ""
            txt_Lote.Text = ""
            lbl_Lote.Text = ""
            Call ValidarHabilitacaoBotaoNumeroSerie()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Localizar_Itens()
        Try
            ' Here Codigo_Pesquisado is a CD_ITEM within the loaded transfer, not a transfer code,
            ' so a saved header is also required.
            If Codigo_Pesquisado = 0 OrElse Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT * FROM DBO.SEL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS_ITENS WHERE CD_TRANSFERENCIA = ? AND CD_ITEM = ?",
                                                          CLng(lbl_Cod.Text), CLng(Codigo_Pesquisado))
            Codigo_Pesquisado = 0

            If Not Rs.EOF Then
                If IsNumeric(Rs.Fields("CD_ID").Value) Then lbl_ID.Text = Rs.Fields("CD_ID").Value
                ed_Item.Text = Rs.Fields("CD_ITEM").Value
                txt_Produto.Text = Rs.Fields("CD_MATERIAL").Value
                If Not IsDBNull(Rs.Fields("DS_MATERIAL").Value) Then lbl_Produto.Text = Rs.Fields("DS_MATERIAL").Value
                If IsNumeric(Rs.Fields("NR_QUANTIDADE").Value) Then txt_NrQuantidade.Text = Rs.Fields("NR_QUANTIDADE").Value
                txt_Almoxarifado_Saida.Text = If(IsNumeric(Rs.Fields("CD_ALMOXARIFADO_SAIDA").Value), Rs.Fields("CD_ALMOXARIFADO_SAIDA").Value.ToString, "")
                lbl_Almoxarifado_Saida.Text = If(IsDBNull(Rs.Fields("DS_ALMOXARIFADO_SAIDA").Value), "", Rs.Fields("DS_ALMOXARIFADO_SAIDA").Value.ToString)
                txt_Almoxarifado_Entrada.Text = If(IsNumeric(Rs.Fields("CD_ALMOXARIFADO_ENTRADA").Value), Rs.Fields("CD_ALMOXARIFADO_ENTRADA").Value.ToString, "")
                lbl_Almoxarifado_Entrada.Text = If(IsDBNull(Rs.Fields("DS_ALMOXARIFADO_ENTRADA").Value), "", Rs.Fields("DS_ALMOXARIFADO_ENTRADA").Value.ToString)
                txt_Lote.Text = If(IsNumeric(Rs.Fields("CD_LOTE").Value), Rs.Fields("CD_LOTE").Value.ToString, "")
                lbl_Lote.Text = If(IsDBNull(Rs.Fields("DS_LOTE").Value), "", Rs.Fields("DS_LOTE").Value.ToString)
                X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)
            End If
            Rs.Close()

            ' Focus goes to the product box first, so txt_DescCampo captures its loaded text and
            ' leaving it unchanged triggers no lookup.
            If txt_Produto.Enabled Then txt_Produto.Focus()
            If ActiveControl IsNot Nothing Then txt_DescCampo = ActiveControl.Text

            ' All provider errors are cleared because the loaded item replaces whatever had been
            ' typed in the boxes.
            frm_Principal.ErrorProvider.Clear()
            Call ValidarHabilitacaoBotaoNumeroSerie()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Carrega_Grid_Itens()
        Try
            ' With no numeric code the query runs with 0.
            Dim Codigo As Long = If(IsNumeric(lbl_Cod.Text), CLng(lbl_Cod.Text), 0)

            ' With AutoGenerateColumns off, only the columns already defined on the grid are
            ' shown, bound through their DataPropertyName. The X_EXCLUIR_PRODUTO column supplies
            ' the text 'Remover' for every row.
            dgv_Detalhamento.AutoGenerateColumns = False
            dgv_Detalhamento.DataSource = Tabela_Recordset(Executar_Consulta(
                "SELECT *, 'Remover' AS X_EXCLUIR_PRODUTO FROM DBO.SEL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS_ITENS WHERE CD_TRANSFERENCIA = ? ORDER BY CD_ITEM", Codigo))

            With dgv_Detalhamento
                ' Linha_Atual restores the selection and scroll position after a reload.
                ' Out-of-range values are ignored; for example, 5 with only 3 rows changes
                ' nothing.
                If .RowCount > 0 AndAlso Linha_Atual >= 0 AndAlso Linha_Atual < .RowCount Then
                    .Rows(Linha_Atual).Selected = True
                    .FirstDisplayedScrollingRowIndex = Linha_Atual
                End If
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Carrega_Totais_NF()
        Try
            Dim Codigo As Long = If(IsNumeric(lbl_Cod.Text), CLng(lbl_Cod.Text), 0)
            ' COUNT(*) returns exactly one row, giving 0 when there are no items, so no EOF check
            ' is needed before reading it.
            Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT COUNT(*) AS NR_ITENS FROM DBO.TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS_ITENS WHERE CD_TRANSFERENCIA = ?", Codigo)
            ed_NrItens.Text = Rs.Fields("NR_ITENS").Value
            Rs.Close()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>Renumbers the transfer's items 1, 2, 3... in their present order.</summary>
    Private Sub Atualiza_Item()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Dim Itens As DataTable = Tabela_Recordset(Executar_Consulta(
                "SELECT CD_ID FROM DBO.TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS_ITENS WHERE CD_TRANSFERENCIA = ? ORDER BY CD_ITEM", CLng(lbl_Cod.Text)))
            ' Rows arrive ordered by their old CD_ITEM and are rewritten one at a time by CD_ID;
            ' for example, items 1, 3 and 4 become 1, 2 and 3.
            Dim Item As Long = 1
            For Each Linha As DataRow In Itens.Rows
                Executar_Consulta("UPDATE DBO.TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS_ITENS SET CD_ITEM = ? WHERE CD_ID = ?", Item, CLng(Linha("CD_ID")))
                Item += 1
            Next
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Copiar_Registro()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                MsgBox("Nenhum Registro Carregado.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Copiar Registro Atual?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub

            ' If the transaction cannot be started, nothing is copied and no message appears here.
            If Not Transacao_Iniciar(Me) Then Exit Sub

            ' The copy starts with status 1, today's date, CD_ORIGEM_DADOS 1 and the current user
            ' as creator. Company, branch and notes are taken from the source row.
            Executar_Consulta("INSERT INTO DBO.TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS (CD_EMPRESA, CD_FILIAL, CD_STATUS, DT_TRANSFERENCIA, DS_OBS, " &
                              "CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO, CD_ORIGEM_DADOS) " &
                              "SELECT CD_EMPRESA, CD_FILIAL, 1, GETDATE(), DS_OBS, ?, ?, GETDATE(), GETDATE(), 1 " &
                              "FROM DBO.TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS WHERE CD_TRANSFERENCIA = ?",
                              CLng(Codigo_Usuario), CLng(Codigo_Usuario), CLng(lbl_Cod.Text))

            Dim Novo_Codigo As Long = Busca_Identity("TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS")

            ' Items keep their source CD_ITEM numbers, lots and warehouses; only the listed
            ' columns are carried over.
            Executar_Consulta("INSERT INTO DBO.TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS_ITENS (CD_TRANSFERENCIA, CD_ITEM, CD_MATERIAL, NR_QUANTIDADE, " &
                              "CD_ALMOXARIFADO_SAIDA, CD_ALMOXARIFADO_ENTRADA, CD_LOTE, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO) " &
                              "SELECT ?, CD_ITEM, CD_MATERIAL, NR_QUANTIDADE, CD_ALMOXARIFADO_SAIDA, CD_ALMOXARIFADO_ENTRADA, CD_LOTE, ?, ?, GETDATE(), GETDATE() " &
                              "FROM DBO.TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS_ITENS WHERE CD_TRANSFERENCIA = ?",
                              Novo_Codigo, CLng(Codigo_Usuario), CLng(Codigo_Usuario), CLng(lbl_Cod.Text))

            ' If Transacao_Finalizar fails, the method returns without the success message and
            ' without loading the copy.
            If Not Transacao_Finalizar(Me) Then Exit Sub

            MsgBox("Cópia Efetuada com Sucesso!", vbInformation, My.Application.Info.Title)

            Codigo_Pesquisado = Novo_Codigo
            Call Localizar()
        Catch ex As Exception
            ' The rollback runs inside its own Try so that a failure there cannot replace the
            ' original error reported below.
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>Recalculates the warehouse stock of each item, on both warehouses of the transfer.</summary>
    Private Sub Recalcula_Estoque_Almoxarifados()
        ' Has no handler, so an exception reaches the caller's catch, which calls
        ' Transacao_Cancelar.
        Dim Itens As DataTable = Tabela_Recordset(Executar_Consulta(
            "SELECT CD_MATERIAL, CD_ALMOXARIFADO_SAIDA, CD_ALMOXARIFADO_ENTRADA, CD_LOTE FROM DBO.TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS_ITENS WHERE CD_TRANSFERENCIA = ?",
            CLng(lbl_Cod.Text)))
        For Each Linha As DataRow In Itens.Rows
            ' Each item recalculates stock for its material in the exit and entrance warehouses,
            ' and lot stock when it has a lot. A material repeated across rows is recalculated
            ' once per row.
            If IsNumeric(Linha("CD_ALMOXARIFADO_SAIDA")) Then Executar_Consulta("EXEC DBO.SP_CALCULA_ESTOQUE_ALMOXARIFADO ?, ?", CLng(Linha("CD_ALMOXARIFADO_SAIDA")), CLng(Linha("CD_MATERIAL")))
            If IsNumeric(Linha("CD_ALMOXARIFADO_ENTRADA")) Then Executar_Consulta("EXEC DBO.SP_CALCULA_ESTOQUE_ALMOXARIFADO ?, ?", CLng(Linha("CD_ALMOXARIFADO_ENTRADA")), CLng(Linha("CD_MATERIAL")))
            If IsNumeric(Linha("CD_LOTE")) Then Executar_Consulta("EXEC DBO.SP_CALCULA_ESTOQUE_LOTES ?, ?", CLng(Linha("CD_LOTE")), CLng(Linha("CD_MATERIAL")))
        Next
    End Sub

    Private Sub Finaliza_Transferencia()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' Status is compared as the text in ed_Status, so the checks depend on that box
            ' holding exactly "2" or "3".
            If ed_Status.Text = "2" Then
                MsgBox("A TRANSFERÊNCIA JÁ ESTA FINALIZADA.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            If ed_Status.Text = "3" Then
                MsgBox("A TRANSFERÊNCIA ESTÁ CANCELADA.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            ' A True result for the company, the branch in ed_Filial and the transfer date stops
            ' the process before the confirmation prompt.
            If Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, ed_Filial.Text, txt_DtTransferencia.Text) Then Exit Sub

            If MsgBox("Confirma Finalizar a Transferência?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Finalizando Transferência."
            Application.DoEvents()

            If Not Transacao_Iniciar(Me) Then Exit Sub

            ' The status change and the stock recalculation both run between Transacao_Iniciar and
            ' Transacao_Finalizar; an exception between them reaches Transacao_Cancelar.
            Executar_Consulta("UPDATE DBO.TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS SET CD_STATUS = 2, CD_USUARIOAT = ?, DT_ATUALIZACAO = GETDATE() WHERE CD_TRANSFERENCIA = ?",
                              CLng(Codigo_Usuario), CLng(lbl_Cod.Text))
            Call Recalcula_Estoque_Almoxarifados()

            If Not Transacao_Finalizar(Me) Then Exit Sub

            ' Reloads the record so ed_Status and the buttons show the new status.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Call Localizar()
        Catch ex As Exception
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Cancela_Transferencia()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' Unlike Finaliza_Transferencia, only status 3 is refused here, so a transfer with
            ' status 2 can be cancelled; the stock recalculation below runs in either case.
            If ed_Status.Text = "3" Then
                MsgBox("A TRANSFERÊNCIA JÁ ESTÁ CANCELADA.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            If Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, ed_Filial.Text, txt_DtTransferencia.Text) Then Exit Sub

            If MsgBox("Confirma Cancelar a Transferência?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Cancelando Transferência."
            Application.DoEvents()

            If Not Transacao_Iniciar(Me) Then Exit Sub

            Executar_Consulta("UPDATE DBO.TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS SET CD_STATUS = 3, CD_USUARIOAT = ?, DT_ATUALIZACAO = GETDATE() WHERE CD_TRANSFERENCIA = ?",
                              CLng(Codigo_Usuario), CLng(lbl_Cod.Text))
            ' Recalculates stock for every item after the status becomes 3, inside the same
            ' transaction as the status change.
            Call Recalcula_Estoque_Almoxarifados()

            If Not Transacao_Finalizar(Me) Then Exit Sub

            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Call Localizar()
        Catch ex As Exception
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Carrega_Configuracoes_Filial()
        Try
            ' Reads the session branch Codigo_Filial, not the branch typed in ed_Filial.
            Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT NR_CASAS_DECIMAIS_QUANTIDADES_ENTRADA, NR_CASAS_DECIMAIS_VALOR_UNITARIO_ENTRADA " &
                                                          "FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = ? AND CD_EMPRESA = ?", CLng(Codigo_Filial), CLng(Codigo_Empresa))
            If Not Rs.EOF Then
                If IsNumeric(Rs.Fields("NR_CASAS_DECIMAIS_QUANTIDADES_ENTRADA").Value) Then Numero_Casas_Decimais_Quantidade = Rs.Fields("NR_CASAS_DECIMAIS_QUANTIDADES_ENTRADA").Value
                If IsNumeric(Rs.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO_ENTRADA").Value) Then Numero_Casas_Decimais_Vl_Unitario = Rs.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO_ENTRADA").Value
            Else
                ' Without a branch row, both precisions default to 2. With a row, a null column
                ' leaves the current value unchanged.
                Numero_Casas_Decimais_Quantidade = 2
                Numero_Casas_Decimais_Vl_Unitario = 2
            End If
            Rs.Close()
            ' Builds a standard numeric format string; for example, 3 gives "n3", which shows
            ' group separators and three decimals. Zero keeps the column's existing format.
            If Numero_Casas_Decimais_Quantidade > 0 Then dgv_Detalhamento.Columns("NR_QUANTIDADE").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Alinha_Header()
        For Each Coluna As DataGridViewColumn In dgv_Detalhamento.Columns
            ' Centres every column header of the item grid.
            Coluna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
    End Sub

    ''' <summary>The serial-number button serves a product with serial control between two chosen warehouses.</summary>
    Private Sub ValidarHabilitacaoBotaoNumeroSerie()
        Try
            ' Starts as False, so any missing code, unknown material or null flag disables the
            ' button; any nonzero flag enables it.
            Dim Habilita As Boolean = False
            If IsNumeric(txt_Produto.Text) AndAlso IsNumeric(txt_Almoxarifado_Saida.Text) AndAlso IsNumeric(txt_Almoxarifado_Entrada.Text) Then
                Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT X_USAR_CONTROLE_NUMERO_SERIE FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = ?", CLng(txt_Produto.Text))
                If Not Rs.EOF AndAlso IsNumeric(Rs.Fields("X_USAR_CONTROLE_NUMERO_SERIE").Value) Then Habilita = CInt(Rs.Fields("X_USAR_CONTROLE_NUMERO_SERIE").Value) <> 0
                Rs.Close()
            End If
            btn_Numero_Serie.Enabled = Habilita
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>Brings the material's default lot for this branch when lots are in use and none is typed.</summary>
    Private Sub BuscarLoteConfigurado()
        ' Returns when lot control is off, no product is entered, or a lot is already typed, so a
        ' lot the user typed is never replaced.
        If Not utilizaControleLote OrElse Not IsNumeric(txt_Produto.Text) OrElse IsNumeric(txt_Lote.Text) Then Exit Sub

        Dim CodigoLote As Integer = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia()).OterCodigoLotePadraoMaterial(CInt(txt_Produto.Text), Codigo_Empresa, Codigo_Filial)
        ' A result of 0 is treated as no default lot, and the boxes are left as they are.
        If CodigoLote = 0 Then Exit Sub

        txt_Lote.Text = CodigoLote
        Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT DS_LOTE FROM DBO.TBL_LOTES WHERE CD_LOTE = ?", CLng(CodigoLote))
        ' Reads the description from TBL_LOTES, whereas txt_Lote_Validating reads SEL_LOTES; a
        ' missing row leaves the label empty.
        lbl_Lote.Text = If(Rs.EOF, "", Rs.Fields("DS_LOTE").Value.ToString)
        Rs.Close()
    End Sub

    Private Sub btn_Almoxarifado_Entrada_Click(sender As Object, e As EventArgs) Handles btn_Almoxarifado_Entrada.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Almoxarifado_Entrada"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, String.Empty, False, False)
            ' Re-evaluated after the search returns, since the search may have filled the entrance
            ' warehouse box.
            Call ValidarHabilitacaoBotaoNumeroSerie()
        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
