' Drives the screen that edits the raw-material lines of a service order: loading, keyboard
' shortcuts, closing and cleanup. Load reads a per-user flag that can hide the value panels. Shown
' then loads permissions, prepares the layout, binds two shared ADODB recordsets to CnBanco and
' reads system and order settings. After that it runs the header, new-record, linked-items and
' totals loads, and may call Localizar depending on which form opened this one. Function keys
' route to Novo, Gravar, Alterar, Excluir, Cancelar, Relatorio or Close, and save and edit are
' refused while a fiscal receipt references the order. Closing can prompt to save, and FormClosed
' closes the recordsets and releases the form.
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_Ordem_Servico_Materia_Prima
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Renumbers CD_ITEM for the order in ed_Ordem into a gap-free 1..n sequence, following the
    ''' current CD_ITEM order; items 2, 5 and 9 become 1, 2 and 3. Rows are visited in ascending
    ''' order, so when codes are distinct each new number is never above the old one and cannot
    ''' clash with a row still waiting to be renumbered.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TbItem As New ADODB.Recordset

            With TbItem
                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount return the real row count rather than -1,
                ' and keeps the loaded rows locally while the UPDATEs below change the table.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim Sql As String

            ' CLng throws when ed_Ordem is empty or not numeric; the catch then reports through
            ' Trata_Erros and nothing is renumbered.
            Sql = "SELECT * FROM DBO.TBL_ORDEM_SERVICO_MATERIA_PRIMA " & _
                  "WHERE (CD_ORDEM = " & CLng(ed_Ordem.Text) & ") ORDER BY CD_ITEM"

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbItem, Sql)

            Sql = ""

            If TbItem.RecordCount > 0 Then
                Dim X As Int32 = 1

                TbItem.MoveFirst()

                Do While TbItem.EOF = False
                    ' The WHERE matches the old code read from the loaded row, not X, so each
                    ' UPDATE touches exactly the row being visited.
                    CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO_MATERIA_PRIMA SET CD_ITEM = " & X & " " & _
                                    "WHERE (CD_ORDEM = " & CLng(ed_Ordem.Text) & ") AND (CD_ITEM = " & TbItem.Fields("CD_ITEM").Value & ")")
                    X = X + 1
                    TbItem.MoveNext()
                Loop

            End If

            With TbItem
                .Close()
            End With

            TbItem = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets header alignment by column name: codes centered, descriptions left, quantities and
    ''' values right. A column name missing from either grid throws, which skips all later
    ''' alignments and reports through Trata_Erros.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            'Alinha o Header do Grid de Detalhamento
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_ITEM_VINCULADO_MATERIA_PRIMA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_QUANTIDADE_CONVERTIDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_UNITARIO_CONVERTIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' With AutoGenerateColumns off, binding a data source later fills only the columns
            ' defined on the grid and adds none from the source.
            dgv_Detalhamento.AutoGenerateColumns = False
            'Alinha o Header do Grid de Produto Vinculado
            dgv_Produtos_Vinculado.Columns("CD_ITEM_VINCULADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Produtos_Vinculado.Columns("CD_MATERIAL_VINCULADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Produtos_Vinculado.Columns("DS_MATERIAL_VINCULADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Produtos_Vinculado.Columns("NR_QUANTIDADE_VINCULADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Produtos_Vinculado.Columns("VL_TOTAL_VINCULADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Produtos_Vinculado.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' State 1 is the ADO open state, so each recordset is closed only if it is open, because Close
    ''' on a closed recordset raises an error. The references are then cleared and the form is
    ''' handed to Libera_Form.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Materia_Prima_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbOrdem_ServicoItens.State = 1 Then
                TbOrdem_ServicoItens.Close()
            End If
            TbOrdem_ServicoItens = Nothing

            If TbOrdem_Servico_Total.State = 1 Then
                TbOrdem_Servico_Total.Close()
            End If
            TbOrdem_Servico_Total = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each branch needs its shortcut key with Shift not held; e.Shift is a Boolean compared with
    ''' 0. Setting e.Handled to False leaves the key available for further processing.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Materia_Prima_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Dim NrCupom As String = ""

            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False

                Novo(0)

                If txt_Produto.Enabled = True Then
                    txt_Produto.Focus()
                End If

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False

                ' Save guard: when ed_Ordem is numeric, TBL_PDV is searched for a NR_CUPOM_FISCAL
                ' whose CD_DAV_OS equals the order. A numeric result means a receipt exists, so
                ' the user is warned, the order is reloaded through Localizar and Gravar is not
                ' reached. An empty or non-numeric result, or an order with no number yet, lets
                ' the save go ahead.
                If IsNumeric(ed_Ordem.Text) = True Then
                    NrCupom = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV_OS = " & ed_Ordem.Text, "", "")

                    If IsNumeric(NrCupom) = True Then
                        MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine & "Cupom Fiscal Nr.: " & NrCupom, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        If IsNumeric(ed_Ordem.Text) = True Then
                            Codigo_Pesquisado = ed_Ordem.Text
                            Localizar()
                        End If

                        Exit Sub
                    End If
                End If

                Gravar(0)

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False

                Relatorio()

            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False

                ' Same receipt guard as for saving, applied before Alterar.
                If IsNumeric(ed_Ordem.Text) = True Then
                    NrCupom = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV_OS = " & ed_Ordem.Text, "", "")

                    If IsNumeric(NrCupom) = True Then
                        MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine & "Cupom Fiscal Nr.: " & NrCupom, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        If IsNumeric(ed_Ordem.Text) = True Then
                            Codigo_Pesquisado = ed_Ordem.Text
                            Localizar()
                        End If

                        Exit Sub
                    End If
                End If

                Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False

                Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False

                ' Focus is moved while txt_Produto still has its enabled state from before
                ' Cancelar runs.
                If txt_Produto.Enabled = True Then
                    txt_Produto.Focus()
                End If

                Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_ORDEM_SERVICO_MATERIA_PRIMA", "SEL_ORDEM_SERVICO_MATERIA_PRIMA")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Close()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Ordem_Servico_Materia_Prima_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press that reaches the form goes to Enter_Tab with the form as context.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the warehouse and lot flags of company Codigo_Empresa. The result is typed Object, so
    ''' the field access is late-bound and a missing column fails only at run time. There is no Try
    ''' here, so a failure surfaces in the Shown handler's catch and ends the rest of that setup.
    ''' Controls are only disabled here, never re-enabled.
    ''' </summary>
    Private Sub HabilitarLoteAlmoxarifado()
        'Btn e TextBox 
        Dim controleLoteAlmoxarifado As Object = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(String.Format("SELECT X_USA_CONTROLE_ALMOXARIFADO, X_USA_CONTROLE_LOTES FROM TBL_EMPRESAS WHERE CD_EMPRESA = {0}", Codigo_Empresa))

        If controleLoteAlmoxarifado.X_USA_CONTROLE_ALMOXARIFADO = False Then
            txtAlmoxarifado.Enabled = False
            btnAlmoxarifado.Enabled = False
        End If

        If controleLoteAlmoxarifado.X_USA_CONTROLE_LOTES = False Then
            txtLote.Enabled = False
            btnLote.Enabled = False
        End If

    End Sub


    Private Sub frm_Ordem_Servico_Materia_Prima_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' Permissions are loaded first because FormClosing later reads X_Alterar from
            ' TbPermissoes.
            Get_Permissao_Usuario(TbPermissoes, Me)

            'Mostra Descricao dos Botões Toolsbar
            Dicas_BarraMenu(Me, bar_Menu)

            'Alinha o Header das Colunas do GRID
            Alinha_Header()

            'Carrega Imagem, Icones, etc.
            Carrega_Imagens()

            'Recupera a Ultima Posição e Tamanho do Form
            Carrega_Configuracoes_Formulario(Me)

            'Carrega Configuracoes Filial
            Carrega_Configuracoes_Filial()

            'Criação do Foco
            Cria_TxtFoco(Me)

            'Habilitar/Desabilitar Lote e Almoxarifado
            HabilitarLoteAlmoxarifado()

            ' The two shared recordsets get the connection and a client cursor here; FormClosed
            ' closes them when the form ends.
            With TbOrdem_ServicoItens
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbOrdem_Servico_Total
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            'BUSCA O PARAMETRO DE TROCAR A PESQUISA PARA CÓDIGO DE IDENTIFICAÇÃO
            Dim ds_Configuracoes_Padrao_Sistema As New DataSet
            ds_Configuracoes_Padrao_Sistema = Get_Configuracoes_Padrao_Sistema()
            If ds_Configuracoes_Padrao_Sistema.Tables.Count > 0 AndAlso ds_Configuracoes_Padrao_Sistema.Tables(0).Rows.Count > 0 Then
                ' If the configuration has no row, X_Pesquisa_Cod_Identificacao_Vinculado keeps
                ' whatever value it already held; the same holds for X_Valida_Estoque below.
                X_Pesquisa_Cod_Identificacao_Vinculado = ds_Configuracoes_Padrao_Sistema.Tables(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString
            End If

            Dim ds_Configuracoes_OS As New DataSet
            ds_Configuracoes_OS = Get_Configuracoes_OS()
            If ds_Configuracoes_OS.Tables.Count > 0 AndAlso ds_Configuracoes_OS.Tables(0).Rows.Count > 0 Then
                X_Valida_Estoque = ds_Configuracoes_OS.Tables(0).Rows(0).Item("X_VALIDA_ESTOQUE").ToString
            End If

            ' Records which form opened this one; Shown and FormClosing use it to read that form's
            ' ed_Status.
            frm_Chamou_Detalhamento = frm_Chamou

            ' frm_Nome is reset before the setup calls. The CHAMOU_CADASTRO branch below therefore
            ' runs only if it is set to that value in between. In that case a positive
            ' Codigo_Pesquisado triggers Localizar and ends the handler.
            frm_Nome = ""

            Carrega_Dados_Cabecalho()

            Novo(0)

            Carrega_Grid_Itens_Vinculados()

            Carrega_Totais_Itens()

            Me.WindowState = FormWindowState.Maximized

            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Sub
                    End If

            End Select

            Select Case frm_Chamou_Detalhamento

                Case "frm_Ordem_Servico"
                    ' ed_Status.Text is compared with integers through implicit conversion, and a
                    ' non-numeric status throws into the catch. A status of 2 or 7 sets
                    ' Codigo_Pesquisado to 1 and calls Localizar.
                    If Not String.IsNullOrWhiteSpace(frm_Ordem_Servico.ed_Status.Text) AndAlso (frm_Ordem_Servico.ed_Status.Text = 2 OrElse frm_Ordem_Servico.ed_Status.Text = 7) Then
                        Codigo_Pesquisado = 1
                        Localizar()
                    End If
                Case "frm_Ordem_Servico_Simplificado"
                    If Not String.IsNullOrWhiteSpace(frm_Ordem_Servico_Simplificado.ed_Status.Text) AndAlso (frm_Ordem_Servico_Simplificado.ed_Status.Text = 2 OrElse frm_Ordem_Servico_Simplificado.ed_Status.Text = 7) Then
                        Codigo_Pesquisado = 1
                        Localizar()
                    End If

            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs before Shown. The value panels are hidden when the user's X_VISUALIZA_VALOR_OS flag is
    ''' false; with no configuration row, the earlier value of X_Visualiza_Valor_OS decides.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Materia_Prima_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Dim ds_Config_User As New DataSet
            ds_Config_User = Get_Configuracoes_Usuario()
            If ds_Config_User.Tables.Count > 0 AndAlso ds_Config_User.Tables(0).Rows.Count > 0 Then

                X_Visualiza_Valor_OS = ds_Config_User.Tables(0).Rows(0).Item("X_VISUALIZA_VALOR_OS").ToString

            End If

            If X_Visualiza_Valor_OS = False Then

                GroupBox3.Visible = False
                Panel8.Visible = False
                Panel9.Visible = False

            End If


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Ordem_Servico_Materia_Prima_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The save prompt is skipped when the calling order form shows status 7. This
            ' form's own state is not checked for that.
            Dim Status_Ordem As String = ""
            Select Case frm_Chamou_Detalhamento
                Case "frm_Ordem_Servico" : Status_Ordem = frm_Ordem_Servico.ed_Status.Text
                Case "frm_Ordem_Servico_Simplificado" : Status_Ordem = frm_Ordem_Servico_Simplificado.ed_Status.Text
            End Select
            ' OrElse stops at a blank status, so an empty string is never converted for the
            ' comparison with 7.
            If String.IsNullOrWhiteSpace(Status_Ordem) OrElse Status_Ordem <> 7 Then
                ' The prompt is only for users with X_Alterar, and only when btn_Editar is
                ' disabled, which this code treats as a record still unsaved.
                If TbPermissoes.Fields("X_Alterar").Value = True Then
                    If btn_Editar.Enabled = False Then
                        Dim Resp As Integer = MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

                        ' Cancel keeps the form open. Yes saves through Gravar. No clears the main
                        ' error provider and disposes the form only when the MDI parent is
                        ' closing.
                        If Resp = MsgBoxResult.Cancel Then
                            e.Cancel = True

                            Exit Sub

                        ElseIf Resp = MsgBoxResult.Yes Then
                            Gravar(0)

                        ElseIf Resp = MsgBoxResult.No Then
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                        End If

                    End If

                    ' After Yes or No, whether closing goes ahead depends on
                    ' Verifica_ErrorProvider, so errors still flagged after Gravar can keep the
                    ' form open.
                    e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
                End If
            End If
        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Produto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.GotFocus
        ' Hands the form, the field and its hint text to ComFocus; LostFocus calls SemFocus to
        ' match.
        Call ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Every character typed in txt_Produto is replaced by what Letras returns for it with the
        ' flag True.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

End Class
