' Maintains the service lines of a budget whose header is open in frm_Orcamentos, reading that
' form's client, payment form, wallet, currency and due date. Menu and field state pass through
' Controla_Botoes: mode 1 prepares a blank entry, mode 3 unlocks a stored line and mode 4 returns
' to view mode. Each mode is gated by the TbPermissoes row for this form and user. Alterar,
' Excluir and Relatorio run their guard checks before acting, and Excluir ends by resetting to a
' new entry and calling GravarMD5 over the budget's service rows. Get_Tabela_Preco fills the unit
' price from the client's price table once the service, client and payment form are numeric.
Imports System.Data.SqlClient
Imports System.Windows.Forms.ComboBox
Partial Public Class frm_Orcamentos_Servicos
    Inherits System.Windows.Forms.Form

    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents ed_Item As TextBox
    Friend WithEvents lbl_Servico As Label
    Friend WithEvents txt_Servico As TextBox
    Friend WithEvents txt_VlUnitario As TextBox
    Friend WithEvents ed_Orcamento As TextBox
    Friend WithEvents lbl_ID As Label
    Friend WithEvents st_Status As ToolStripStatusLabel
    Friend WithEvents btn_Historico_Alteracoes As ToolStripButton
    Friend WithEvents ed_DtCadastro As ToolStripStatusLabel
    Friend WithEvents Label40 As Label

    '***********************************************************************
    '   Declaracao de Variaveis, Matrizes, Objetos e Tabelas de Memoria
    '-----------------------------------------------------------------------

    Private TbPermissoes As ADODB.Recordset

    ''' <summary>
    ''' Decremented by one in Excluir after each deleted line.
    ''' </summary>
    Private Linha_Atual As Integer

    ''' <summary>
    ''' Snapshot of the screen values taken by Carrega_Vetor_Dados_Tela in Controla_Botoes(4), and
    ''' compared with Vetor_Dados_Anterior to write the change trail.
    ''' </summary>
    Private Vetor_Dados_Atual() As String

    ''' <summary>
    ''' Baseline snapshot. Mode 1 resizes it to a single element to mark that no baseline exists, so
    ''' the Length &gt; 1 test in mode 4 skips the trail for a record just started. After each mode
    ''' 4 it refers to the same array as Vetor_Dados_Atual.
    ''' </summary>
    Private Vetor_Dados_Anterior() As String

    '***********************************************************************
    '   Sub Rotinas
    '-----------------------------------------------------------------------

    '''''''''''''''''''''''''''''''''
    ' Get Permissao do Usuario      '
    '''''''''''''''''''''''''''''''''
    Private Function Get_Permissao_User_OLD() As Byte

        ' Opens TbPermissoes for this form's name and the logged-in user, leaving it on the
        ' returned row that Controla_Botoes and Relatorio read later. When inclusion, deletion and
        ' change are all denied, the window title gets a read-only suffix.
        Try

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."

            ' DoEvents lets the status text repaint before the blocking query runs; the same
            ' pattern recurs before every slow step in this form.
            Application.DoEvents()

            With TbPermissoes

                .ActiveConnection = CnBanco

                ' Cursor location 3 is the ADO client-side cursor, which makes RecordCount usable
                ' right after opening.
                .CursorLocation = 3

            End With

            Dim S As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, S)

            S = String.Empty

            If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then

                Me.Text = Me.Text & " - SOMENTE LEITURA"

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Function

    Private Sub Carrega_Imagens()

        Try

            ' Icons are picked by position in the main form's shared image list, so these indexes
            ' must follow that list's order. An index out of range raises, is reported through
            ' Trata_Erros and leaves the remaining buttons without images.
            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)


            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub


    ''''''''''''''''''''''''
    '   Controla_Botoes  '
    ''''''''''''''''''''''''
    Private Sub Controla_Botoes(Comando As Byte)

        ' Comando selects the menu state: 1 is a new entry, 3 is edit and 4 is view after a load
        ' or save. Any other value changes no button but still reaches HabilitarValorUnitario.
        Try

            st_Status.Text = "Aguarde... Configurando Menu."

            Application.DoEvents()

            Me.Tag = ""

            ' A user without any of the three rights gets every field locked whatever Comando is.
            ' The unit price rule applied at the end of the Else is also skipped for that user.
            If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then

                Call Habilita_Campo(2, Me) ' Bloqueia Objetos na tela.

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    Case 1   ' Habilita Novo Lançamento

                        If TbPermissoes("X_INCLUIR").Value = True Then

                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            ' On a new entry Excluir only offers to discard the screen, so it is
                            ' enabled together with saving.
                            btn_Excluir.Enabled = True

                        Else

                            Call Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False

                        End If

                        ' Single-element arrays mark that no saved baseline exists yet; see the
                        ' Length > 1 test in mode 4.
                        ReDim Vetor_Dados_Atual(0)

                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False

                        btn_Cancelar.Enabled = True

                        lbl_Tabela_Preco.Text = ""

                        lbl_Tabela_Preco_Nome.Text = ""

                        If txt_Servico.Enabled = True Then
                            txt_Servico.Focus()
                        End If

                        ' The foreign currency price is editable only when the budget header holds
                        ' a numeric currency code. The grid's currency columns are shown or hidden
                        ' by the same flag just below.
                        If IsNumeric(frm_Orcamentos.txt_Moeda.Text) Then

                            txt_VlUnitario_Moeda.Enabled = True

                            lab_VlUnitario_Moeda.Enabled = True

                        Else

                            txt_VlUnitario_Moeda.Enabled = False

                            lab_VlUnitario_Moeda.Enabled = False

                        End If

                        If txt_VlUnitario_Moeda.Enabled = False Then

                            dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").Visible = False

                            dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").Visible = False

                        Else

                            dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").Visible = True

                            dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").Visible = True

                        End If

                        ' Formatting runs before the header data is loaded. Afterwards any
                        ' validation marks left on the shared ErrorProvider are cleared.
                        Call Formata_Campos()

                        Call Carrega_Dados_Cabecalho()

                        frm_Principal.ErrorProvider.Clear()

                    Case 3  ' Editar

                        ' Without change rights there is no Else, so every button keeps its
                        ' previous state.
                        If TbPermissoes("X_ALTERAR").Value = True Then

                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            If TbPermissoes("X_EXCLUIR").Value = True Then

                                btn_Excluir.Enabled = True

                            Else

                                btn_Excluir.Enabled = False

                            End If

                            btn_Cancelar.Enabled = True

                            If IsNumeric(frm_Orcamentos.txt_Moeda.Text) Then

                                txt_VlUnitario_Moeda.Enabled = True

                                lab_VlUnitario_Moeda.Enabled = True

                            Else

                                txt_VlUnitario_Moeda.Enabled = False

                                lab_VlUnitario_Moeda.Enabled = False

                            End If

                            If txt_VlUnitario_Moeda.Enabled = False Then

                                dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").Visible = False

                                dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").Visible = False

                            Else

                                dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").Visible = True

                                dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").Visible = True

                            End If

                        End If

                    Case 4

                        ' View mode locks the fields and turns Salvar, Excluir and Cancelar off.
                        ' Novo and Editar follow the inclusion and change rights.
                        Call Habilita_Campo(2, Me)

                        If TbPermissoes("X_INCLUIR").Value = True Then

                            btn_Novo.Enabled = True

                        Else

                            btn_Novo.Enabled = False

                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes("X_ALTERAR").Value = True Then

                            btn_Editar.Enabled = True

                        Else

                            btn_Editar.Enabled = False

                        End If

                        btn_Excluir.Enabled = False

                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' For example, after Novo the baseline has one element, so the first mode
                        ' 4 writes no trail and only stores the snapshot. After Editar and a save,
                        ' the next mode 4 passes the new snapshot and the stored one to
                        ' Grava_Vetor_Dados_Tela, keyed by TBL_ORCAMENTOS_SERVICOS and lbl_ID.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' Grava a Trilha do Script Antes da Alteração.

                        If Vetor_Dados_Anterior.Length > 1 Then

                            Call Grava_Vetor_Dados_Tela(Me, "TBL_ORCAMENTOS_SERVICOS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        End If

                        ' The current snapshot becomes the baseline for the next save in mode 4.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

                ' Runs after every Comando, handled or not. The unit price box is therefore
                ' finally governed by the user's X_ALTERA_VALOR_ORCAMENTO flag, whatever
                ' Habilita_Campo set before.
                Call HabilitarValorUnitario()

            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub HabilitarValorUnitario()
        If ObterPermissaoValorUnitarioUsuario() Then
            txt_VlUnitario.Enabled = True
        Else
            txt_VlUnitario.Enabled = False
        End If
    End Sub

    Private Function ObterPermissaoValorUnitarioUsuario() As Boolean
        ' The flag comes from TBL_USUARIOS per user, not from the per-form permission row, and is
        ' converted to Boolean by retornarValorConsulta.
        Dim sql = $"SELECT X_ALTERA_VALOR_ORCAMENTO FROM TBL_USUARIOS WHERE CD_CODUSUARIO = {Codigo_Usuario}"
        Return retornarValorConsulta(Of Boolean)(sql, False, False)
    End Function


    '''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Get Tabela de Preço do Cliente ou Forma Pagamento '
    '''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub Get_Tabela_Preco()

        ' Resolves the price with up to four queries on one recordset. It tries the client's own
        ' table, else the table from the entity price view for this branch and company. It then
        ' looks for the item under that table for the payment form or wallet, else for the item
        ' with neither set.
        Dim TbTemp As ADODB.Recordset = Nothing

        Try

            ' All three keys must be numeric because they are concatenated into the SQL text. Any
            ' non-numeric key leaves the current price untouched.
            If IsNumeric(txt_Servico.Text) = False Then

                Exit Sub

            End If

            If IsNumeric(frm_Orcamentos.txt_Cliente.Text) = False Then

                Exit Sub

            End If

            If IsNumeric(frm_Orcamentos.txt_FrPagto.Text) = False Then

                Exit Sub

            End If

            st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Cliente."

            Application.DoEvents()

            TbTemp = New ADODB.Recordset

            Dim S As String = ""

            With TbTemp

                .ActiveConnection = CnBanco

                .CursorLocation = 3

                ' Pesquisa a Tabela de Preço do Cadastro do Cliente

                S = "SELECT CD_TABELA_PRECO FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & frm_Orcamentos.txt_Cliente.Text

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbTemp, S)

                S = String.Empty

                If .RecordCount > 0 Then

                    ' A client row with an empty or non-numeric table falls back to the branch and
                    ' company view. A missing client row skips every lookup, since the RecordCount
                    ' test below then fails.
                    If IsNumeric(.Fields("CD_TABELA_PRECO").Value) = False Then

                        ' Fecha Tabela e Pesquisa Proxima Tabela de Preço caso não tenha Preenchida no Cliente...

                        Call .Close()

                        S = "SELECT CD_TABELA_PRECO FROM DBO.SEL_ENTIDADES_TABELA_PRECOS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_ENTIDADE = " & frm_Orcamentos.txt_Cliente.Text

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbTemp, S)

                        S = String.Empty

                    End If

                End If

                If .RecordCount > 0 Then

                    If IsNumeric(.Fields("CD_TABELA_PRECO").Value) = True Then

                        ' The table code is kept in a local before Close because the next query
                        ' reuses the same recordset.
                        Dim Codigo_Tabela_Preco As Long = .Fields("CD_TABELA_PRECO").Value

                        lbl_Tabela_Preco.Text = .Fields("CD_TABELA_PRECO").Value

                        st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Forma Pagamento."

                        Application.DoEvents()

                        Call .Close()

                        ' Pesquisa o Preco do Material na Tabela Informada Via Cliente na Forma de Pagamento Informada...

                        S = "SELECT VL_UNITARIO, PR_COMISSAO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = " & Codigo_Tabela_Preco & " AND CD_MATERIAL = " & txt_Servico.Text & " AND (CD_FORMA_PAGAMENTO = " & frm_Orcamentos.txt_FrPagto.Text & " OR CD_CARTEIRA = " & CLng(Val(frm_Orcamentos.txt_Carteira.Text)) & ")"

                        ' Val turns an empty or non-numeric wallet text into 0, so the wallet part
                        ' of the OR then matches wallet 0 only.
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbTemp, S)

                        S = String.Empty

                        ' Only a positive table price overwrites the box, so a row priced at zero
                        ' keeps the typed value. Such a row also skips the generic fallback, which
                        ' runs only when no row matched at all.
                        If .RecordCount > 0 Then

                            'Atualizacao do valor unitário pelo saldo disponível da tabela de preço.
                            'Qdo o saldo fica zerado, o valor unitário é atualizado com o valor unitário da tabela de preço

                            If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then

                                txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value

                            End If

                        Else

                            ' Pesquisa o Preco do Material na Tabela Informada Via Cliente para QUALQUER FORMA DE PAGAMENTO...

                            st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Produto."

                            Application.DoEvents()

                            Call .Close()

                            S = "SELECT VL_UNITARIO, PR_COMISSAO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = " & Codigo_Tabela_Preco & " AND CD_MATERIAL = " & txt_Servico.Text & " AND CD_FORMA_PAGAMENTO IS NULL AND CD_CARTEIRA IS NULL"

                            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbTemp, S)

                            S = String.Empty

                            If .RecordCount > 0 Then

                                ' Atualizacao do valor unitário pelo saldo disponível da tabela de preço.
                                ' Quando o saldo fica zerado, o valor unitário é atualizado com o valor unitário da tabela de preçoo.

                                If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then

                                    txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value

                                End If

                            End If

                        End If

                    End If

                End If

                Call .Close()

            End With

            TbTemp = Nothing

            st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally

            ' Closes the recordset when an exception left it open. On the normal path the Close at
            ' the end of the With has already run, so this test is false.
            If TbTemp IsNot Nothing AndAlso TbTemp.State <> ADODB.ObjectStateEnum.adStateClosed Then

                Call TbTemp.Close()

            End If

            TbTemp = Nothing

        End Try

    End Sub

    Private Sub Relatorio()

        ' The report needs a stored line. An unsaved one is saved first, and if it still has no ID
        ' nothing is printed. A stored line being edited (Editar disabled) by a user with change
        ' rights prompts to save; answering No prints the stored data.
        Try

            If IsNumeric(lbl_ID.Text) = False Then

                Call Gravar(0)

                If IsNumeric(lbl_ID.Text) = False Then

                    Exit Sub

                End If

            Else

                If TbPermissoes("X_ALTERAR").Value = True Then

                    If btn_Editar.Enabled = False Then

                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then

                            Call Gravar(0)

                        End If

                    End If

                End If

            End If

            st_Status.Text = "Aguarde... Configurando Relatório."

            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Filters by budget number, so the report covers the whole budget, not only this
            ' service line. A non-numeric ed_Orcamento raises in CLng and goes to Trata_Erros.
            Ds_Formula_Relatorio = "{SEL_ORCAMENTOS.CD_ORCAMENTO} = " & CLng(ed_Orcamento.Text)   ' Fórmula que seleciona os dados do Relatório.

            Call Centra_Relatorio("rel_Orcamento.lay", "DADOS DO ORÇAMENTOS.", "Relatório de Orçamento de Vendas", New Opcoes_Relatorio(True, True), "", 0)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Function ValidarPermissaoAdicionarAlterarItens() As Boolean
        ' The finalized or billed status is tested before the merged status, so a budget in both
        ' states shows only the first message.
        If IsLancamentoFinalizadoFaturado() Then
            MsgBox("Atenção... O Lançamento Nr. " & frm_Orcamentos.lbl_Cod.Text & " FINALIZADO OU FATURADO." & vbCr & "IMPOSSÍVEL FAZER ALTERAÇÕES.", vbExclamation, My.Application.Info.Title)
            Return False
        ElseIf IsLancamentoMesclado() Then
            MsgBox("Orçamento Mesclado. IMPOSSÍVEL FAZER ALTERAÇÕES.", vbInformation, My.Application.Info.Title)
            Return False
        Else
            Return True
        End If

    End Function

    '''''''''''''
    ' Alterar   '
    '''''''''''''
    Private Sub Alterar()
        ' Controla botões.
        Try

            ' Editar is enabled only in view mode, so this test makes Alterar do nothing while an
            ' entry is new or already being edited. Each later guard stops the edit either
            ' silently or after its own message. Mode 3 is applied only when every guard passes.
            If btn_Editar.Enabled = False Then

                Exit Sub

            End If
            If Not ValidarEdicaoPermissaoSituacao("ALTERAR") Then
                Exit Sub
            End If
            If Not ValidarPermissaoAdicionarAlterarItens() Then
                Exit Sub
            End If
            ' A True result here means the entry is blocked as past due.
            If Get_Lancamento_Vencido(frm_Orcamentos.txt_DtVencimento.Text, Me, True, False) Then
                Exit Sub
            End If
            If Not Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) Then

                Exit Sub

            End If

            Call Controla_Botoes(3)

            If txt_Servico.Enabled = True Then
                txt_Servico.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''''''''''''''''
    ' Cancelar       '
    ''''''''''''''''
    Private Sub Cancelar()

        Try

            ' A stored line is discarded by reloading it: the item code goes through the global
            ' Codigo_Pesquisado to Localizar. An unsaved line is cleared and restarted in mode 1.
            If IsNumeric(lbl_ID.Text) = True Then

                Codigo_Pesquisado = ed_Item.Text   ' Move Para a Variavel Global o Cod de Itens para Pesquisar Novamente. 

                Call Localizar()

            Else

                Call Type_Cast(Me)   ' Limpa os Dados da Tela.

                Call Controla_Botoes(1)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    '''''''''''''
    ' Excluir   '
    '''''''''''''
    Private Sub Excluir()

        Try

            ' Excluir is enabled only in modes 1 and 3, so deletion cannot start from view mode.
            If btn_Excluir.Enabled = False Then

                Exit Sub

            End If

            ' The due-date check runs before the ID test, so it also blocks discarding an unsaved
            ' entry.
            If Get_Lancamento_Vencido(frm_Orcamentos.txt_DtVencimento.Text, Me, True, False) Then

                Exit Sub

            End If

            st_Status.Text = "Aguarde... Excluindo Dados."

            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) = True Then

                If IsLancamentoMesclado() Then
                    MsgBox("Orçamento Mesclado. IMPOSSÍVEL FAZER ALTERAÇÕES.", vbInformation, My.Application.Info.Title)
                    Exit Sub
                End If

                If MsgBox("Confirma Exclusão do Serviço : " & lbl_Servico.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then

                    Exit Sub

                End If

                ' Both keys are converted before any table is touched, so a non-numeric value
                ' raises before Atualiza_Registro_D4 or the delete runs.
                Dim Codigo_Orcamento As Long = CLng(ed_Orcamento.Text)

                Dim Codigo_Item As Long = CLng(ed_Item.Text)

                Call Loading_Inicia(False)
                ' Atualiza_Registro_D4 receives the same budget and item values before the row is
                ' deleted.
                Atualiza_Registro_D4(ed_Orcamento.Text, ed_Item.Text, "ORCAMENTO_SERVICO", True, 2)

                Call Deleta_Dados("TBL_ORCAMENTOS_SERVICOS", "(CD_ORCAMENTO = " & Codigo_Orcamento & ") AND (CD_ITEM = " & Codigo_Item & ")")

                Linha_Atual = Linha_Atual - 1

                ' Payments are recalculated once the row is gone, and then Atualiza_Item runs. The
                ' totals, the reset to a new entry and GravarMD5 below run for both branches.
                RecalcularPagamentos()

                Call Atualiza_Item()

            Else

                ' For an unsaved line, confirming only discards the screen and changes no table,
                ' yet the steps below still reset to a new entry.
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then

                    Exit Sub

                End If

            End If

            Call Carrega_Totais_Itens()

            Call Novo(2)

            If txt_Servico.Enabled = True Then

                txt_Servico.Focus()

            End If

            ' Runs last, after Novo(2), and reads ed_Orcamento again, so that field must still
            ' hold the budget number after the reset or CLng raises.
            Call GravarMD5(String.Format("CD_ORCAMENTO = {0}", CLng(ed_Orcamento.Text)), "TBL_ORCAMENTOS_SERVICOS", "")

            st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
