' Loads and applies the settings that govern the production order consumption screen, looks up
' technical sheet quantity and costs for a consumed product, and handles the form's lifecycle and
' keyboard events. The Shown handler sets the start-up order: user permissions, form, company,
' branch and user settings, recordset connections, production and system settings, then a blank
' new entry with header, produced items and totals loaded. Branch and user settings both act on
' the same grid cost and quantity columns: the first sets their number formats and the second may
' hide the cost ones. Closing asks to save an unsaved edit, checks validation errors and then
' releases the recordsets held by the form.
Imports ADODB
Imports Mivorio.Empresarial.BD.Enumeradores
Imports Mivorio.Empresarial.Negocios.Estoque

Partial Public Class frm_Ordem_Producao_Consumo
    Inherits System.Windows.Forms.Form

#Region "[DEFINIÇÃO DE VARIAVEIS]"

    'Variaves de Configurações do Usuário

    'Variaveis de Configurações da Filial

    'Variaveis de Configurações da Ordem Produção

    'Variaveis de Configuração Padrão do Sistema
#End Region

    ' ============================================================================
    ' PROPRIEDADES
    ' ============================================================================
#Region "[PROPRIEDADES]"
#End Region


#Region "[MÉTODOS DE APOIO]"

    ''' <summary>
    ''' Reads decimal places and the default warehouse for the branch typed in the main production
    ''' order form and the current company, then turns the decimal counts into grid number formats.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()

        Try

            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim TbFiliais As New Recordset
            Dim SQL As String = ""

            With TbFiliais
                .ActiveConnection = CnBanco
                ' A client-side cursor is what makes RecordCount reliable in the checks below; the
                ' same setup is used for every recordset in this form.
                .CursorLocation = adUseClient
            End With

            ' The branch text goes through CLng, so a non-numeric branch raises an exception that
            ' lands in the Catch below, and no column gets formatted.
            SQL = "SELECT " &
                  "NR_CASAS_DECIMAIS_QUANTIDADES, " &
                  "NR_CASAS_DECIMAIS_VALOR_UNITARIO, " &
                  "X_USA_CONTROLE_ENTREGA, " &
                  "CD_ALMOXARIFADO_PADRAO, " &
                  "DS_ALMOXARIFADO_PADRAO " &
                  "FROM DBO.SEL_EMPRESAS_FILIAIS_PESQUISA " &
                  "WHERE CD_FILIAL = " & CLng(frm_Ordem_Producao.ed_Filial.Text) & " AND CD_EMPRESA = " & Codigo_Empresa

            'Abrir TbFiliais
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbFiliais, SQL)

            SQL = String.Empty

            ' Without a branch row both counts fall back to 2; with a row whose column is not
            ' numeric, the count held before this call stays unchanged.
            If TbFiliais.RecordCount > 0 Then

                'Numero de Casas Decimais Quantidade
                If IsNumeric(TbFiliais.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) = True Then

                    Numero_Casas_Decimais_Quantidade = CInt(TbFiliais.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value)

                End If

                'Numero de Casas Decimais Valor Unitário
                If IsNumeric(TbFiliais.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) = True Then

                    Numero_Casas_Decimais_Vl_Unitario = CInt(TbFiliais.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value)

                End If

            Else

                Numero_Casas_Decimais_Quantidade = 2
                Numero_Casas_Decimais_Vl_Unitario = 2

            End If

            'Formata campos da Matéria Prima do Aponfamento UnDo Consumo
            If Numero_Casas_Decimais_Quantidade > 0 Then
                ' The format is built from the count, e.g. 3 gives "n3", which shows 1234.5 as
                ' 1,234.500 under a culture with comma grouping; a count of 0 leaves the column's
                ' existing format.
                dgv_Detalhamento.Columns("NR_QUANTIDADE_APONTADA").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
            End If
            If Numero_Casas_Decimais_Vl_Unitario > 0 Then
                dgv_Detalhamento.Columns("VL_CUSTO_TOTAL_QUANTIDADE_APONTADA").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
            End If

            If Numero_Casas_Decimais_Quantidade > 0 Then
                dgv_Produtos_Produzido.Columns("NR_QUANTIDADE_PRODUZIDA").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
            End If

            If Numero_Casas_Decimais_Vl_Unitario > 0 Then
                dgv_Produtos_Produzido.Columns("VL_TOTAL_CUSTO_CONSUMO").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
            End If


            ' RecordCount is tested again because reading Fields of an empty recordset would fail;
            ' the default warehouse keeps its prior value when the code is missing or not numeric.
            If TbFiliais.RecordCount > 0 AndAlso IsNumeric(TbFiliais.Fields("CD_ALMOXARIFADO_PADRAO").Value) Then

                Cod_Almoxarifado_Padrao = TbFiliais.Fields("CD_ALMOXARIFADO_PADRAO").Value
                Ds_Almoxarifado_Padrao = TbFiliais.Fields("DS_ALMOXARIFADO_PADRAO").Value

            End If

            TbFiliais.Close()

            TbFiliais = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads three permission flags for the current user, of which two are used here; progress is
    ''' shown on the main form's status bar rather than this form's.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Usuario()

        Try


            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações do Usuário."
            Application.DoEvents()

            Dim TbUsuarios As New Recordset
            Dim SQL As String = ""

            With TbUsuarios
                .ActiveConnection = CnBanco
                .CursorLocation = adUseClient
            End With

            SQL = "SELECT X_PERMITIR_INFORMAR_ALMOXARIFADO, X_ALTERA_VALOR_REQUISICAO, X_VISUALIZA_CUSTOS_PRODUCAO FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = " & Codigo_Usuario

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbUsuarios, SQL)

            SQL = String.Empty

            If TbUsuarios.RecordCount > 0 Then

                ' CBool on a Null column raises an exception, which skips the cost-hiding step
                ' below as well.
                X_Permitir_Usuario_Almoxarifado = CBool(TbUsuarios.Fields("X_PERMITIR_INFORMAR_ALMOXARIFADO").Value)

                ' A user without cost visibility loses the values panel, the total label and box,
                ' and the cost column of both grids; nothing is made visible again when the flag
                ' is true.
                If Not TbUsuarios.Fields("X_VISUALIZA_CUSTOS_PRODUCAO").Value Then
                    pnlValores.Visible = False
                    Label25.Visible = False
                    ed_TotalVl_Produtos.Visible = False
                    dgv_Detalhamento.Columns("VL_CUSTO_TOTAL_QUANTIDADE_APONTADA").Visible = False
                    dgv_Produtos_Produzido.Columns("VL_TOTAL_CUSTO_CONSUMO").Visible = False
                End If

            End If

            TbUsuarios.Close()

            TbUsuarios = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills quantity, technical sheet cost and average cost for the product in txt_Produto as a
    ''' component of the product in lbl_Cod_Produto_Producao, and may set the warehouse.
    ''' </summary>
    Private Sub Get_Ficha_Tecnica()

        Try

            ' Empty or non-numeric product text exits before any query is built, leaving every
            ' field as it was.
            If Not IsNumeric(txt_Produto.Text) Then
                Exit Sub
            End If

            Dim Tb_FichaTecnica As New Recordset
            Dim SQL As String = ""

            With Tb_FichaTecnica
                .ActiveConnection = CnBanco
                .CursorLocation = adUseClient
            End With


            ' The inner join with stock means a sheet entry that has no stock row for the current
            ' branch and company returns nothing and falls to the Else branch.
            SQL = "SELECT " &
                  "dbo.TBL_MATERIAIS_FICHA_TECNICA.CD_ALMOXARIFADO, " &
                  "dbo.TBL_MATERIAIS_ALMOXARIFADO.DS_ALMOXARIFADO, " &
                  "dbo.TBL_MATERIAIS_FICHA_TECNICA.CD_MATERIAL_FICHA_TECNICA, " &
                  "dbo.TBL_MATERIAIS_FICHA_TECNICA.NR_QUANTIDADE, " &
                  "dbo.TBL_MATERIAIS_FICHA_TECNICA.VL_CUSTO AS VL_CUSTOFT, " &
                  "dbo.TBL_MATERIAIS_ESTOQUE.VL_CUSTO_MEDIO " &
                  "FROM dbo.TBL_MATERIAIS_FICHA_TECNICA " &
                  "INNER JOIN dbo.TBL_MATERIAIS_ESTOQUE " &
                  "ON dbo.TBL_MATERIAIS_FICHA_TECNICA.CD_MATERIAL_FICHA_TECNICA = dbo.TBL_MATERIAIS_ESTOQUE.CD_MATERIAL " &
                  "LEFT OUTER JOIN dbo.TBL_MATERIAIS_ALMOXARIFADO " &
                  "ON dbo.TBL_MATERIAIS_FICHA_TECNICA.CD_ALMOXARIFADO = dbo.TBL_MATERIAIS_ALMOXARIFADO.CD_ALMOXARIFADO " &
                  "WHERE (dbo.TBL_MATERIAIS_FICHA_TECNICA.CD_MATERIAL_FICHA_TECNICA = " & txt_Produto.Text & ") AND " &
                  "(dbo.TBL_MATERIAIS_FICHA_TECNICA.CD_MATERIAL = " & lbl_Cod_Produto_Producao.Text & ") AND " &
                  "(dbo.TBL_MATERIAIS_ESTOQUE.CD_FILIAL = " & Codigo_Filial & ") AND " &
                  "(dbo.TBL_MATERIAIS_ESTOQUE.CD_EMPRESA = " & Codigo_Empresa & ")"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, Tb_FichaTecnica, SQL)

            SQL = String.Empty

            ' Only the current row is read, so with several matching rows only the first is used.
            If Tb_FichaTecnica.RecordCount > 0 Then

                ed_NrQuantidade_FT.Text = Tb_FichaTecnica.Fields("NR_QUANTIDADE").Value
                ed_VlCusto_Medio.Text = Tb_FichaTecnica.Fields("VL_CUSTO_MEDIO").Value
                ed_VlCustoFT.Text = Tb_FichaTecnica.Fields("VL_CUSTOFT").Value

                ' The warehouse is overwritten only when the sheet names one; otherwise the
                ' warehouse already on screen stays.
                If IsNumeric(Tb_FichaTecnica.Fields("CD_ALMOXARIFADO").Value) Then

                    txt_Almoxarifado.Text = Tb_FichaTecnica.Fields("CD_ALMOXARIFADO").Value
                    lbl_Almoxarifado.Text = Tb_FichaTecnica.Fields("DS_ALMOXARIFADO").Value


                End If

            Else

                ' With no matching entry, average cost comes from Busca_CustoMedio using the
                ' branch of the main production order form, while quantity and sheet cost are set
                ' to 0.
                ed_VlCusto_Medio.Text = Busca_CustoMedio(txt_Produto.Text, frm_Ordem_Producao.ed_Filial.Text)

                ed_NrQuantidade_FT.Text = 0

                ed_VlCustoFT.Text = 0

            End If

            Tb_FichaTecnica.Close()

            Tb_FichaTecnica = Nothing

            ' Runs in both branches, after the fields are filled.
            Formata_Campos(True)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' State 1 is the ADO open state; closing a recordset that is not open raises an error, so each
    ''' one is checked before Close and then released.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Consumo_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            If TbOrdemProducao_Consumo.State = 1 Then TbOrdemProducao_Consumo.Close()
            TbOrdemProducao_Consumo = Nothing

            If TbOrdemProducao_Total.State = 1 Then TbOrdemProducao_Total.Close()
            TbOrdemProducao_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each shortcut acts only when Shift is not held, and leaves the key marked as unhandled.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Consumo_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try

            ' For new and cancel, the product box gets focus first when it is enabled, so typing
            ' resumes there.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                If txt_Produto.Enabled Then txt_Produto.Focus()
                Novo(0)
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Produto.Enabled Then txt_Produto.Focus()
                Cancelar()
                ' ativação de atalhos exclusivos do formulário
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Passes the consumption table and view names for the table information display.
                Informacao_Tabelas(Me, "TBL_ORDEM_PRODUCAO_CONSUMO", "SEL_ORDEM_PRODUCAO_CONSUMO")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every key press on the form is handed to Enter_Tab.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Consumo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try

            Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The permission recordset filled first is the one FormClosing reads for X_Alterar; branch
    ''' settings run before user settings, so formats are set before cost columns may be hidden.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Consumo_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try

            'Rotina para carregar as permissões do usuário
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)

            ' Chama formatação do Grid
            Alinha_Header()

            ' Carrega as imagens dos botões
            Carrega_Imagens()

            'Chama Rotina de Configurações Padrão no Formulário
            Call Carrega_Configuracoes_Formulario(Me)

            'Chama Rotina de Configuração de Empresa
            Call Carrega_Configuracoes_Empresa()

            'Chama Rotina de Configuração de Filial
            Call Carrega_Configuracoes_Filial()

            'Chama Rotina de Configuração do Usuário
            Call Carrega_Configuracoes_Usuario()

            'Cria objeto para capturar o último Controle e desabilita TXT Controle
            Cria_TxtFoco(Me)

            'Abre o Recordset com as colunas e resgista padrões para depois adicionar
            With TbOrdemProducao_Consumo
                ' Only connection and cursor location are set; the recordset is not opened here.
                .ActiveConnection = CnBanco
                .CursorLocation = adUseClient
            End With

            ' Abre o Recordset com as colunas e resgista padrões para depois adicionar
            With TbOrdemProducao_Total
                .ActiveConnection = CnBanco
                .CursorLocation = adUseClient
            End With

            Dim Ds_Config_Producao As New DataSet : Ds_Config_Producao = Get_Configuracoes_Ordem_Producao()

            ' Without a configuration row the stock validation, duplicate consumption and cost
            ' method values keep what they held before.
            If Ds_Config_Producao.Tables.Count > 0 AndAlso Ds_Config_Producao.Tables(0).Rows.Count > 0 Then

                X_Valida_Estoque = CBool(Ds_Config_Producao.Tables(0).Rows(0).Item("X_VALIDA_ESTOQUE").ToString)

                X_Permitir_Consumo_Duplicado = CBool(Ds_Config_Producao.Tables(0).Rows(0).Item("X_PERMITIR_GRAVAR_PRODUTO_CONSUMO_IGUAL").ToString)

                ' The value goes through ToString, so a Null column gives an empty string and CLng
                ' raises, skipping the rest of start-up.
                Nr_Metodo_Calculo_Custo = CLng(Ds_Config_Producao.Tables(0).Rows(0).Item("NR_METODO_CALCULO_CUSTO_TOTAL_APONTADO_CONSUMO").ToString)

            End If

            Dim Ds_Config_Padrao_Sistema As New DataSet : Ds_Config_Padrao_Sistema = Get_Configuracoes_Padrao_Sistema()

            If Ds_Config_Padrao_Sistema.Tables.Count > 0 AndAlso Ds_Config_Padrao_Sistema.Tables(0).Rows.Count > 0 Then

                X_Pesquisa_Cod_Identificacao_Vinculado = CBool(Ds_Config_Padrao_Sistema.Tables(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString)

            End If

            ' Starts a blank entry, then loads header, produced items and totals in that order.
            Novo(0)
            Carrega_Dados_Cabecalho()

            Carrega_Grid_Itens_Produzido()

            Carrega_Totais_Itens()

            Dim produtoId As Integer
            ' TryParse leaves produtoId at 0 when the product text is not an integer.
            Integer.TryParse(txt_Produto.Text, produtoId)
            ' The lot availability check runs only when the product uses lot control and automatic
            ' lot search is configured; the unavailable-lot message is cleared first.
            If _loteServico.UsaControleLote(produtoId) AndAlso _loteServico.ObterTipoBuscaLoteAutomatica() Then
                loteIndisponivel = ""
                VerificarDisponibilidadeLote(ed_Entrada.Text)
            End If

            Me.WindowState = FormWindowState.Maximized

            Select Case frm_Nome

                ' When opened from a registration screen with a searched code, the record is
                ' located and the handler exits, skipping the status check, the unavailable-lot
                ' load and the lot-save flag reset below.
                Case "CHAMOU_CADASTRO"

                    If Codigo_Pesquisado > 0 Then

                        Localizar()
                        Exit Sub

                    End If

            End Select

            ' The status text is compared with 2 by implicit conversion; at status 2
            ' Codigo_Pesquisado is set to 1 so Localizar has a code to find.
            If frm_Ordem_Producao.ed_Status.Text = 2 Then
                Codigo_Pesquisado = 1
                Localizar()
            End If

            ' Fills LotesIndisponiveis for the entry in ed_Entrada from the consumption table.
            CarregarLotesQuantidadeIndisponivel(ed_Entrada.Text, "TBL_ORDEM_PRODUCAO_CONSUMO", LotesIndisponiveis)

            X_Gravar_Produto_Lote = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with change permission get the save prompt and the validation check; after Yes,
    ''' No or no pending edit, the close is cancelled whenever Verifica_ErrorProvider reports an
    ''' error, and on No the form is disposed if the MDI parent is closing.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Consumo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try

            'Tratamentos padrão para qualquer fechamento de formulário, que possui permissão, que foi alterado e não salvo
            If TbPermissoes.Fields("X_Alterar").Value = True Then

                ' A disabled Edit button is read as an edit in progress that has not been saved.
                If Not btn_Editar.Enabled Then

                    Dim MSG As Byte
                    ' The button flags add up as 1 + 2 = 3, the Yes/No/Cancel set, and the third
                    ' default button makes Cancel the default.
                    MSG = MsgBox(Me.Text + " não salvo." & Chr(13) & "Salvar Registro?",
                                     vbOKCancel + vbAbortRetryIgnore + vbQuestion + vbDefaultButton3, My.Application.Info.Title)
                    Select Case MSG

                        ' Cancel keeps the form open and skips the validation check.
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub

                        Case vbYes
                            Gravar(0)

                        Case vbNo
                            'Deixa o Form sair sem gravar nada
                            'Limpar Provider
                            frm_Principal.ErrorProvider.Clear()
                            'Evita erro de combo
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select

                End If

                'Função para verificar se existe erros de validação em qualquer componente do formulário
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the hint text for the product code while the box has focus.
    ''' </summary>
    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Replaces each typed character with the one whose code Funcoes.Numeros returns for it,
        ' filtering what can be entered as a product code.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
