' This partial form drives a screen where service items are entered against a linked product. On
' Load it hides the value panels according to a user setting. On Shown it applies permissions,
' reads configuration flags, binds the item and total recordsets to the connection, fills the
' header, grids and totals, and may open a record straight away. A product code typed in the box
' is checked against SEL_MATERIAIS, filtered by branch, and when a configuration flag is on, a
' second query over non-service materials is tried. The toolbar buttons only send the shortcut key
' mapped to their action. Handlers share state through form fields such as X_Unidade_Inteira and
' the Linha_Atual indices, and through the global Variaveis such as frm_Nome and
' Codigo_Pesquisado.
Imports ADODB

Partial Public Class frm_Ordem_Servico_Produtos_Servicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs after Load has already hidden the value panels, so it can apply permissions and read
    ''' configuration before any grid is filled.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Produtos_Servicos_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            '-------------------------------------------------------------
            'Monta Menu de Opções
            '-------------------------------------------------------------
            Procedures.Get_Permissao_Usuario(TbPermissoes, Me)
            ' TbPermissoes, filled on the previous line, is read again by FormClosing through its
            ' X_Alterar field to decide whether to ask about saving.
            Procedures.Dicas_BarraMenu(Me, bar_Menu)

            '-------------------------------------------------------------
            'Verifica as Configurações de Preços OS
            '-------------------------------------------------------------
            Dim ds_Configuracoes_OS As New DataSet
            ' The OS configuration is read once here and used twice: first as the gate for the
            ' setup block, then for the X_VALIDA_ESTOQUE flag.
            ds_Configuracoes_OS = Funcoes.Get_Configuracoes_OS()

            ' When the OS configuration query returns no tables, header alignment, images, form
            ' configuration, TxtFoco, the recordset connections and both flags are all skipped,
            ' but the header, grid and totals loads after this block still run.
            If ds_Configuracoes_OS.Tables.Count > 0 Then

                '-------------------------------------------------------------
                'Alinha Cabeçalho
                '-------------------------------------------------------------
                Alinha_Header()

                '-------------------------------------------------------------
                'Carrega Imagens nos Botões da Bara de Ferramentas
                '-------------------------------------------------------------
                Carrega_Imagens()

                '-------------------------------------------------------------
                'Carrega Configurações do Banco de Dados
                '-------------------------------------------------------------
                Procedures.Carrega_Configuracoes_Formulario(Me)

                '-------------------------------------------------------------
                'Carrega Configuração da Filial
                '-------------------------------------------------------------
                Carrega_Configuracoes_Filial()

                '-------------------------------------------------------------
                'Criar TxtFoco
                '-------------------------------------------------------------
                Procedures.Cria_TxtFoco(Me)

                '-------------------------------------------------------------
                'Carrega Recordset dos Produtos
                '-------------------------------------------------------------
                With TbOrdem_ServicoItens
                    ' CursorLocation 3 is ADO's adUseClient, so the item recordset gets a
                    ' client-side cursor on the shared application connection.
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3
                End With

                '-------------------------------------------------------------
                'Carrega Recordset dos Totais
                '-------------------------------------------------------------
                With TbOrdem_Servico_Total
                    ' Same client-side cursor and connection as the item recordset, used for the
                    ' totals.
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3
                End With

                '-------------------------------------------------------------
                'Carrega Configuração Padrão do Sistema
                '-------------------------------------------------------------
                Dim ds_Configuracoes_Padrao_Sistema As New DataSet
                ' This flag decides whether txt_Produto_Validating runs a second search over
                ' non-service materials when the first search finds nothing.
                ds_Configuracoes_Padrao_Sistema = Funcoes.Get_Configuracoes_Padrao_Sistema()

                If ds_Configuracoes_Padrao_Sistema.Tables.Count > 0 Then
                    If ds_Configuracoes_Padrao_Sistema.Tables(0).Rows.Count > 0 Then
                        ' CType from String to Boolean accepts "True"/"False" and numeric text
                        ' such as "1" or "0". Any other text throws, and the Catch then stops the
                        ' rest of Shown, so no grids are loaded.
                        X_Pesquisa_Cod_Identificacao_Vinculado = CType(ds_Configuracoes_Padrao_Sistema.Tables(0).Rows(0)("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString(), Boolean)
                    End If
                End If

                '-------------------------------------------------------------
                If ds_Configuracoes_OS.Tables(0).Rows.Count > 0 Then
                    ' Set only when the OS configuration has a row; otherwise X_Valida_Estoque
                    ' keeps whatever value the field already held.
                    X_Valida_Estoque = CType(ds_Configuracoes_OS.Tables(0).Rows(0)("X_VALIDA_ESTOQUE").ToString(), Boolean)
                End If
            End If

            ' The caller's name is copied into a form field before the shared frm_Nome is cleared,
            ' so the caller check at the end still has it.
            frm_Chamou_Detalhamento = Variaveis.frm_Chamou
            ' Because frm_Nome is emptied here, the "CHAMOU_CADASTRO" case below can match only if
            ' one of the calls in between sets frm_Nome again.
            Variaveis.frm_Nome = String.Empty

            '-------------------------------------------------------------
            'Carrega Detalhamento do Cabeçalho do Pedidos de Request
            'Pertencente ao Produtos Vinculados
            '-------------------------------------------------------------
            Carrega_Dados_Cabecalho()

            '-------------------------------------------------------------
            'Carrega Grid de Itens Vinculados
            '-------------------------------------------------------------
            Carrega_Grid_Itens_Vinculados()

            '-------------------------------------------------------------
            'Carrega Totais dos Itens
            '-------------------------------------------------------------
            Carrega_Totais_Itens()

            ' Novo(0) runs after the header, grids and totals are loaded and before any automatic
            ' Localizar, the same order the linked-grid double-click uses.
            Call Novo(0)

            Me.WindowState = FormWindowState.Maximized


            '-------------------------------------------------------------
            Select Case Variaveis.frm_Nome
                Case "CHAMOU_CADASTRO"

                    '-------------------------------------------------------------
                    'Retorno Cadastro por Código
                    '-------------------------------------------------------------
                    If Variaveis.Codigo_Pesquisado > 0 Then
                        ' Exit Sub makes a return from the register screen win over the
                        ' caller-status check below, so Localizar is not run twice.
                        Call Localizar()
                        Exit Sub
                    End If

            End Select

            ' Depending on the status of the form that opened this one, the form can jump straight
            ' into an existing item.
            Select Case Me.frm_Chamou_Detalhamento
                Case "frm_Ordem_Servico"

                    ' ed_Status.Text is compared with numbers. A status text of "7" matches and
                    ' forces Codigo_Pesquisado to 1 before Localizar, while "3" leaves the form as
                    ' Novo(0) left it.
                    If (frm_Ordem_Servico.ed_Status.Text = 2 OrElse frm_Ordem_Servico.ed_Status.Text = 7) Then
                        Variaveis.Codigo_Pesquisado = 1
                        Localizar()
                    End If

                Case "frm_Ordem_Servico_Simplificado"

                    ' Same rule as the full order form: status 2 or 7 on the simplified form opens
                    ' item 1.
                    If (frm_Ordem_Servico_Simplificado.ed_Status.Text = 2 OrElse frm_Ordem_Servico_Simplificado.ed_Status.Text = 7) Then
                        Variaveis.Codigo_Pesquisado = 1
                        Localizar()
                    End If
            End Select

        Catch ex As Exception

            Dim st_Retorno_Erro As String
            ' The report is built from the exception message, a line break and the handler's own
            ' name, from GetCurrentMethod; every Catch in this form repeats this pattern.
            st_Retorno_Erro = ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name

            ' The form name goes with the message, so Trata_Erros can tell which screen failed.
            Call Procedures.Trata_Erros(st_Retorno_Erro, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Load runs before Shown, so panel visibility is already settled when the grids are filled.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Produtos_Servicos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim ds_Usuario As New DataSet

            ' The user configuration decides whether monetary values may be shown on this screen.
            ds_Usuario = Funcoes.Get_Configuracoes_Usuario()

            If ds_Usuario.Tables.Count > 0 Then
                If ds_Usuario.Tables(0).Rows.Count > 0 Then
                    ' The same String-to-Boolean conversion as in Shown; text that is not boolean
                    ' or numeric throws and leaves the panels visible.
                    X_Visualiza_Valor_OS = CType(ds_Usuario.Tables(0).Rows(0)("X_VISUALIZA_VALOR_OS").ToString(), Boolean)
                End If
            End If

            ' GroupBox3, Panel5 and Panel6 are hidden only when the flag is False. If the user
            ' configuration has no row, the flag keeps its prior value.
            If X_Visualiza_Valor_OS = False Then
                GroupBox3.Visible = False
                Panel5.Visible = False
                Panel6.Visible = False
            End If

        Catch ex As Exception

            Dim st_Retorno_Erro As String
            st_Retorno_Erro = ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name

            Call Procedures.Trata_Erros(st_Retorno_Erro, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Asks about saving only for users allowed to change records, and lets the ErrorProvider state
    ''' decide whether the close goes ahead.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Produtos_Servicos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Dim st_Msg As String = ""
            Dim resultado As Integer

            ' A disabled Edit button is the form's sign that a record is being edited and is not
            ' yet saved.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    st_Msg = Me.Text + " não salvo." + Chr(13) + "Salvar Registro?"
                    ' DefaultButton3 makes Cancel the default, so pressing Enter at the prompt
                    ' keeps the form open.
                    resultado = MsgBox(st_Msg, MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question, My.Application.Info.Title)
                    Select Case resultado
                        Case MsgBoxResult.Cancel
                            ' Cancel leaves at once, so the ErrorProvider check below is skipped
                            ' and the form stays open.
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            ' After Gravar(0) the code falls through to the ErrorProvider check,
                            ' which can still stop the close if errors remain flagged after
                            ' saving.
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            'Limpar ErrorProvider
                            frm_Principal.ErrorProvider.Clear()
                            ' On No, the form is disposed here only when the MDI parent is
                            ' closing; in other cases the normal close path handles it.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' For Yes, No and the not-editing case, this result replaces e.Cancel. Users
                ' without X_Alterar never reach this check.
                e.Cancel = Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception

            Dim st_Retorno_Erro As String
            st_Retorno_Erro = ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name

            Call Procedures.Trata_Erros(st_Retorno_Erro, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Produto_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Produto.GotFocus
        ' ComFocus and SemFocus, here and on every input box, show and clear the hint text for the
        ' focused field.
        Call Procedures.ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Produto.LostFocus
        Call Procedures.SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Every typed character passes through Funcoes.Letras, which returns the character
        ' actually stored.
        e.KeyChar = Funcoes.Letras(e.KeyChar, True)
    End Sub

    ''' <summary>
    ''' A numeric entry is looked up directly in SEL_MATERIAIS. Other text opens the material
    ''' search, and the fields are filled or cleared from what that search leaves behind.
    ''' </summary>
    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try

            ' An empty code flags an error but does not set e.Cancel, so focus can still leave the
            ' box.
            If txt_Produto.Text = "" Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Material é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                ' Text equal to Variaveis.txt_DescCampo is left untouched, with no lookup and no
                ' formatting.
                If txt_Produto.Text = Variaveis.txt_DescCampo Then
                    Exit Sub
                End If
            End If

            If IsNumeric(txt_Produto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                Application.DoEvents()
                Dim st_Sql As String
                Dim Rst_Pesquisa As New Recordset

                With Rst_Pesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3
                End With

                ' Only active services (X_SERVICO = 1) are matched, by numeric code or as text
                ' against barcode or identification. The branch filter accepts a null branch, an
                ' exact match, or the branch inside a semicolon list; for branch 3, "3", "1;3",
                ' "3;5" and "1;3;5" all match, while "13" and "1;13" do not.
                st_Sql = "SELECT CD_MATERIAL," _
                    & " DS_MATERIAL," _
                    & " DS_ABREVIATURA," _
                    & " NR_INDICE_CALCULO_QUANTIDADE_PESO," _
                    & " VL_VENDA" _
                    & " FROM DBO.SEL_MATERIAIS" _
                    & " WHERE (X_SERVICO = 1) AND (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "')" _
                    & " AND (X_ATIVO = 1)" _
                    & " AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & (Variaveis.Codigo_Filial) & "'" _
                    & " OR CD_FILIAL_MATERIAL LIKE '%;" & (Variaveis.Codigo_Filial) & "'" _
                    & " OR CD_FILIAL_MATERIAL LIKE '" & (Variaveis.Codigo_Filial) & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & (Variaveis.Codigo_Filial) & ";%')"

                ' The first query fills Rst_Pesquisa; its RecordCount decides both the fallback
                ' search and the result below.
                Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesquisa, st_Sql)

                st_Sql = String.Empty

                ' The fallback runs only when the flag from Shown is on and no service matched.
                If X_Pesquisa_Cod_Identificacao_Vinculado = True Then
                    If Rst_Pesquisa.RecordCount = 0 Then

                        ' State 1 is ADO's adStateOpen. The recordset must be closed before it can
                        ' be reopened with the fallback query.
                        If Rst_Pesquisa.State = 1 Then Rst_Pesquisa.Close()

                        ' The same query shape as the first, but over non-service materials
                        ' (X_SERVICO = 0). Extra OR conditions from
                        ' Get_Materiais_Codigo_Identificacao are appended inside the code
                        ' parentheses.
                        st_Sql = "SELECT CD_MATERIAL," _
                            & " DS_MATERIAL," _
                            & " DS_ABREVIATURA," _
                            & " NR_INDICE_CALCULO_QUANTIDADE_PESO," _
                            & " VL_VENDA" _
                            & " FROM DBO.SEL_MATERIAIS" _
                            & " WHERE (X_SERVICO = 0) AND (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "'" & Funcoes.Get_Materiais_Codigo_Identificacao(txt_Produto.Text, False, False) & ")" _
                            & " AND (X_ATIVO = 1)" _
                            & " AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & (Variaveis.Codigo_Filial) & "'" _
                            & " OR CD_FILIAL_MATERIAL LIKE '%;" & (Variaveis.Codigo_Filial) & "'" _
                            & " OR CD_FILIAL_MATERIAL LIKE '" & (Variaveis.Codigo_Filial) & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & (Variaveis.Codigo_Filial) & ";%')"

                        Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesquisa, st_Sql)

                        st_Sql = String.Empty
                    End If
                End If

                Try
                ' Setting e.Cancel keeps focus in the box until a code that exists is typed.
                If Rst_Pesquisa.RecordCount = 0 Then
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' Only the first returned row is used. Its weight index goes to the global
                    ' Variaveis for use by other code.
                    Variaveis.Nr_Indice_Calculo_Peso_Produto = CDbl(Rst_Pesquisa.Fields("NR_INDICE_CALCULO_QUANTIDADE_PESO").Value)
                    lbl_Produto.Text = Rst_Pesquisa.Fields("DS_MATERIAL").Value
                    lbl_Unidade.Text = Rst_Pesquisa.Fields("DS_ABREVIATURA").Value
                    ' The box is rewritten with CD_MATERIAL, so a barcode or identification code
                    ' that matched is replaced by the internal material code.
                    txt_Produto.Text = Rst_Pesquisa.Fields("CD_MATERIAL").Value
                    ' X_Unidade_Inteira decides whether the quantity box accepts decimals, in
                    ' txt_NrQuantidade_KeyPress.
                    X_Unidade_Inteira = Funcoes.Get_Unidade_Inteira(txt_Produto.Text)


                    ' The unit price comes from Busca_CustoMedio for the current branch, not from
                    ' the VL_VENDA column the query selects.
                    txt_VlUnitario.Text = Funcoes.Busca_CustoMedio(txt_Produto.Text, Variaveis.Codigo_Filial)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                End If
                Finally
                    ' Closing in Finally releases the recordset even when a field read throws; the
                    ' exception then reaches the outer Catch.
                    Rst_Pesquisa.Close()
                End Try
                Rst_Pesquisa = Nothing
            Else
                If txt_Produto.Text <> "" Then
                    'Carrega Pesquisa Materiais
                    Variaveis.frm_Nome = Me.Name
                    ' Variaveis.frm_Nome is set to this form's name before the material search
                    ' opens, as btn_Produto_Click does for the service search.
                    Call Procedures.Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
                    ' Once the search closes, the box is checked again: a numeric code means a
                    ' material was chosen, and anything else resets the product fields.
                    If Not IsNumeric(txt_Produto.Text) Then
                        txt_Produto.Text = ""
                        lbl_Produto.Text = ""
                        txt_VlUnitario.Text = "0,00"
                        lbl_Unidade.Text = ""

                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Else
                        ' Unit flag and cost are refreshed from the code the search left, just as
                        ' after a direct lookup.
                        X_Unidade_Inteira = Funcoes.Get_Unidade_Inteira(txt_Produto.Text)
                        txt_VlUnitario.Text = Funcoes.Busca_CustoMedio(txt_Produto.Text, Variaveis.Codigo_Filial)
                    End If
                Else
                    lbl_Produto.Text = ""
                    txt_VlUnitario.Text = "0,00"
                    lbl_Unidade.Text = ""
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Formatting runs after every path that reaches here; the empty and txt_DescCampo
            ' exits skip it.
            Call Formata_Campos()

        Catch ex As Exception

            Dim st_Retorno_Erro As String
            st_Retorno_Erro = ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name

            Call Procedures.Trata_Erros(st_Retorno_Erro, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Opens the service search and then reads the unit rule for whatever code is in txt_Produto
    ''' afterwards, so the quantity filter matches the chosen item.
    ''' </summary>
    Private Sub btn_Produto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Produto.Click
        Try
            'Carrega Pesquisa Serviços
            Variaveis.frm_Nome = Me.Name
            Call Procedures.Centra_Pesquisa(frm_PesqServicos, "frm_Servicos", False, False)
            X_Unidade_Inteira = Funcoes.Get_Unidade_Inteira(txt_Produto.Text)

        Catch ex As Exception

            Dim st_Retorno_Erro As String
            st_Retorno_Erro = ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name

            Call Procedures.Trata_Erros(st_Retorno_Erro, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Toolbar buttons do no work themselves. Each sends the key mapped to its action, wrapped in
    ''' braces for SendKeys, so the form's key handling runs the same code as the shortcut. A key
    ''' description "F2", for example, is sent as "{F2}".
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            Call SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Novo) + "}")

        Catch ex As Exception

            Dim st_Retorno_Erro As String
            st_Retorno_Erro = ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name

            Call Procedures.Trata_Erros(st_Retorno_Erro, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            Call SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Editar) + "}")

        Catch ex As Exception

            Dim st_Retorno_Erro As String
            st_Retorno_Erro = ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name

            Call Procedures.Trata_Erros(st_Retorno_Erro, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            Call SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Excluir) + "}")

        Catch ex As Exception

            Dim st_Retorno_Erro As String
            st_Retorno_Erro = ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name

            Call Procedures.Trata_Erros(st_Retorno_Erro, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            Call SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) + "}")

        Catch ex As Exception

            Dim st_Retorno_Erro As String
            st_Retorno_Erro = ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name

            Call Procedures.Trata_Erros(st_Retorno_Erro, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try

            ' Saving goes through the mapped key, so the Save button and the keyboard shortcut
            ' follow the same path.
            Call SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Salvar) + "}")

        Catch ex As Exception

            Dim st_Retorno_Erro As String
            st_Retorno_Erro = ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name

            Call Procedures.Trata_Erros(st_Retorno_Erro, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            Call SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) + "}")

        Catch ex As Exception

            Dim st_Retorno_Erro As String
            st_Retorno_Erro = ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name

            Call Procedures.Trata_Erros(st_Retorno_Erro, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            Call SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) + "}")

        Catch ex As Exception

            Dim st_Retorno_Erro As String
            st_Retorno_Erro = ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name

            Call Procedures.Trata_Erros(st_Retorno_Erro, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            Call SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) + "}")

        Catch ex As Exception

            Dim st_Retorno_Erro As String
            st_Retorno_Erro = ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name

            Call Procedures.Trata_Erros(st_Retorno_Erro, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Exit is also routed by key, so closing still passes through FormClosing and its save
            ' prompt.
            Call SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Sair) + "}")

        Catch ex As Exception

            Dim st_Retorno_Erro As String
            st_Retorno_Erro = ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name

            Call Procedures.Trata_Erros(st_Retorno_Erro, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_VlUnitario_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlUnitario.GotFocus
        Call Procedures.ComFocus(Me, txt_VlUnitario, "Valor Unitário.", 0)

        ' Formatting runs before CDbl so the text is normalized before it is converted.
        Call Formata_Campos()
        ' Only a positive price clears the error icon; zero leaves any earlier error in place.
        If CDbl(txt_VlUnitario.Text) > 0 Then
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txt_VlUnitario_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlUnitario.KeyPress
        ' NumerosD gets the key code and the current text of the active control, and returns the
        ' character code to keep.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlUnitario_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlUnitario.LostFocus
        Call Procedures.SemFocus(Me, txt_VlUnitario, 1)
    End Sub

    Private Sub txt_VlUnitario_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlUnitario.Validating
        Try
            If txt_VlUnitario.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If Not IsNumeric(txt_VlUnitario.Text) Then
                ' Text that is not numeric becomes 0, so the CDbl below does not fail on it; a
                ' zero price leaves any error icon shown.
                txt_VlUnitario.Text = 0
            End If

            Call Formata_Campos()
            If CDbl(txt_VlUnitario.Text) > 0 Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            Dim st_Retorno_Erro As String
            st_Retorno_Erro = ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name

            Call Procedures.Trata_Erros(st_Retorno_Erro, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_NrQuantidade_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NrQuantidade.GotFocus
        Call Procedures.ComFocus(Me, txt_NrQuantidade, "Informa a Quantidade.", 0)
    End Sub

    Private Sub txt_NrQuantidade_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        ' Products with whole units use Numeros, which is not given the current text. Other
        ' products use NumerosD with the current text. X_Unidade_Inteira is set when a product is
        ' validated or chosen in the search.
        If X_Unidade_Inteira = False Then
            e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        Else
            e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NrQuantidade.LostFocus
        Call Procedures.SemFocus(Me, txt_NrQuantidade, 1)
    End Sub

    Private Sub txt_NrQuantidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade.Validating
        Try
            '-------------------------------------------------------------
            If txt_NrQuantidade.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()
            ' As with the unit price, only a positive quantity clears the quantity error; zero
            ' keeps it.
            If CDbl(txt_NrQuantidade.Text) > 0 Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            Dim st_Retorno_Erro As String
            st_Retorno_Erro = ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name

            Call Procedures.Trata_Erros(st_Retorno_Erro, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub ed_VlTotal_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ed_VlTotal.GotFocus
        Try
            Call Procedures.ComFocus(Me, ed_VlTotal, "Valor Total do Produtos.", 0)
        Catch ex As Exception

            Dim st_Retorno_Erro As String
            st_Retorno_Erro = ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name

            Call Procedures.Trata_Erros(st_Retorno_Erro, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub ed_VlTotal_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_VlTotal.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub ed_VlTotal_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ed_VlTotal.LostFocus
        Call Procedures.SemFocus(Me, ed_VlTotal, 1)
    End Sub

    Private Sub ed_VlTotal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_VlTotal.Validating
        Try
            ' The total is only reformatted here; no error icon is set or cleared for it.
            If ed_VlTotal.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

        Catch ex As Exception

            Dim st_Retorno_Erro As String
            st_Retorno_Erro = ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name

            Call Procedures.Trata_Erros(st_Retorno_Erro, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Produto_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' The search key configured in Cd_Campo_Pesq opens the same service search as the
            ' button next to the box.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Produto_Click(sender, e)
        Catch ex As Exception

            Dim st_Retorno_Erro As String
            st_Retorno_Erro = ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name

            Call Procedures.Trata_Erros(st_Retorno_Erro, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Selecting a linked product resets the entry fields, shows that product's header, reloads its
    ''' detail items, and opens the current detail row if there is one.
    ''' </summary>
    Private Sub dgv_Produtos_Vinculado_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Produtos_Vinculado.DoubleClick
        Try

            If dgv_Produtos_Vinculado.RowCount > 0 Then
                Call Novo(0)
                ' Linha_Atual_Vinculado keeps the chosen linked row so other code in the form can
                ' return to it.
                Linha_Atual_Vinculado = dgv_Produtos_Vinculado.CurrentRow.Index

                ed_Item_Vinculado.Text = dgv_Produtos_Vinculado.CurrentRow.Cells("CD_ITEM_VINCULADO").Value
                ed_Produto_Vinculado.Text = dgv_Produtos_Vinculado.CurrentRow.Cells("CD_MATERIAL_VINCULADO").Value
                lbl_Produto_Vinculado.Text = dgv_Produtos_Vinculado.CurrentRow.Cells("DS_MATERIAL_VINCULADO").Value
            End If

            ' The detail grid is reloaded even when the linked grid is empty, using whatever
            ' linked product fields are set.
            Call Carrega_Grid_Itens()

            If dgv_Detalhamento.RowCount > 0 Then
                ' The current detail row's CD_ITEM becomes the key for Localizar, and its index is
                ' kept in Linha_Atual.
                Variaveis.Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
                Linha_Atual = dgv_Detalhamento.CurrentRow.Index
                Call Localizar()
            End If


        Catch ex As Exception

            Dim st_Retorno_Erro As String
            st_Retorno_Erro = ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name

            Call Procedures.Trata_Erros(st_Retorno_Erro, Me.Name, Nothing)

        End Try
    End Sub

End Class
