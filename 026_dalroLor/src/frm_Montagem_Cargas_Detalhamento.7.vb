' Builds the report data for the load shown on this form, aligns the grid headers, and routes
' keyboard shortcuts and toolbar buttons. Relatorio first deletes the current user's rows from the
' two temporary tables. It then refills them from three header views and three item views filtered
' by the load code, and finally opens one of two report layouts. Temporary rows are kept apart per
' user through CD_USUARIO, taken from Codigo_Usuario. The search, info and help buttons do not act
' directly: they send their shortcut key through SendKeys, and the search, info, print and exit
' keys are dispatched by the form's KeyDown handler.
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports ADODB
Imports Mivorio.Empresarial.ConexaoBd
Imports System.Data.OleDb
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios.Cargas

Partial Class frm_Montagem_Cargas_Detalhamento
    Inherits System.Windows.Forms.Form

#Region "INCLUIR - ALTERAR - EXCLUIR"
    ''' <summary>
    ''' Comando picks the layout: 0 opens rel_Cargas.lay and 1 opens the grouped-products layout.
    ''' Any other value still rebuilds the temporary tables but opens no report. The print shortcut
    ''' in KeyDown always passes 0.
    ''' </summary>
    Private Sub Relatorio(ByVal Comando As Long)
        Try
            ' The label text is pasted straight into every WHERE CD_CARGA clause and into the
            ' report formula, so a non-numeric value would yield invalid statements. For example
            ' "125" passes, while an empty label returns silently before anything is touched.
            If Not IsNumeric(lbl_Codigo_Carga.Text) Then
                Exit Sub
            End If

            ' Each status update is followed by DoEvents so the message is painted before the next
            ' blocking database call.
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            ' The caller name goes into the shared frm_Chamou before the print-settings form is
            ' opened, so the value is already set while that form is showing.
            frm_Chamou = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ' Only this user's rows are removed, because other users share these tables under
            ' their own CD_USUARIO. Both tables are cleared before any insert, so printing twice
            ' does not double the rows. This also clears anything left by an earlier run that
            ' stopped partway.
            CnBanco.Execute("DELETE FROM DBO.TMP_CARGAS_NOTAS_FISCAIS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            CnBanco.Execute("DELETE FROM DBO.TMP_CARGAS_NOTAS_FISCAIS_ITENS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados NF - Faturamento."
            Application.DoEvents()
            ' INSERT ... SELECT maps columns by position, not by name, so both column lists must
            ' stay in the same order. The user code is injected as a literal third select column.
            ' For example, with Codigo_Usuario = 7, every copied row gets CD_USUARIO = 7.
            CnBanco.Execute("INSERT INTO DBO.TMP_CARGAS_NOTAS_FISCAIS (CD_LANCAMENTO, CD_CARGA, " & _
                            "    CD_USUARIO,         NR_SEQUENCIA, CD_ORIGEM, CD_VEICULO, CD_CLIENTE, CD_RESPONSAVEL, CD_CARTEIRA, " & _
                            "CD_STATUS, CD_FORMA_PAGAMENTO, CD_VENDEDOR, DT_EMISSAO_NF, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_DDD_CLIENTE, NR_TELEFONE_CLIENTE, " & _
                            "NR_FAX_CLIENTE, NR_CELULAR_CLIENTE, NR_CPFCNPJ_CLIENTE, NR_IE_CLIENTE, NR_CEP_CLIENTE, NR_NUMERO_CLIENTE, VL_FRETE, VL_SEGURO, VL_OUTRAS, " & _
                            "VL_DESCONTO, VL_PRODUTOS, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, DS_ORIGEM, DS_CLIENTE, " & _
                            "DS_VEICULO, DS_RESPONSAVEL, DS_ENDERECO_CLIENTE, DS_BAIRRO_CLIENTE, DS_LETRA_CLIENTE, DS_COMPLEMENTO_CLIENTE, DS_CIDADE_CLIENTE, " & _
                            "DS_UF_CLIENTE, DS_FORMA_PAGAMENTO, DS_VENDEDOR, DS_STATUS, DS_CARTEIRA)" & _
                            "SELECT                                    CD_LANCAMENTO, CD_CARGA, " & Codigo_Usuario & _
                            ", NR_SEQUENCIA, CD_ORIGEM, CD_VEICULO, CD_CLIENTE, CD_RESPONSAVEL, CD_CARTEIRA, " & _
                            "CD_STATUS, CD_FORMA_PAGAMENTO, CD_VENDEDOR, DT_EMISSAO_NF, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_DDD_CLIENTE, NR_TELEFONE_CLIENTE, " & _
                            "NR_FAX_CLIENTE, NR_CELULAR_CLIENTE, NR_CPFCNPJ_CLIENTE, NR_IE_CLIENTE, NR_CEP_CLIENTE, NR_NUMERO_CLIENTE, VL_FRETE, VL_SEGURO, VL_OUTRAS, " & _
                            "VL_DESCONTO, VL_PRODUTOS, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, DS_ORIGEM, DS_CLIENTE, " & _
                            "DS_VEICULO, DS_RESPONSAVEL, DS_ENDERECO_CLIENTE, DS_BAIRRO_CLIENTE, DS_LETRA_CLIENTE, DS_COMPLEMENTO_CLIENTE, DS_CIDADE_CLIENTE, " & _
                            "DS_UF_CLIENTE, DS_FORMA_PAGAMENTO, DS_VENDEDOR, DS_STATUS, DS_CARTEIRA " & _
                            "FROM DBO.SEL_CARGAS_NF_FATURAMENTO WHERE CD_CARGA = " & lbl_Codigo_Carga.Text)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados NF - Outras."
            Application.DoEvents()
            ' This second source is appended to the same header table as the first. A load with no
            ' rows in this view simply inserts nothing, and the step still succeeds.
            CnBanco.Execute("INSERT INTO DBO.TMP_CARGAS_NOTAS_FISCAIS (CD_LANCAMENTO, CD_CARGA, " & _
                            "    CD_USUARIO,         NR_SEQUENCIA, CD_ORIGEM, CD_VEICULO, CD_CLIENTE, CD_RESPONSAVEL, CD_CARTEIRA, " & _
                            "CD_STATUS, CD_FORMA_PAGAMENTO, CD_VENDEDOR, DT_EMISSAO_NF, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_DDD_CLIENTE, NR_TELEFONE_CLIENTE, " & _
                            "NR_FAX_CLIENTE, NR_CELULAR_CLIENTE, NR_CPFCNPJ_CLIENTE, NR_IE_CLIENTE, NR_CEP_CLIENTE, NR_NUMERO_CLIENTE, VL_FRETE, VL_SEGURO, VL_OUTRAS, " & _
                            "VL_DESCONTO, VL_PRODUTOS, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, DS_ORIGEM, DS_CLIENTE, " & _
                            "DS_VEICULO, DS_RESPONSAVEL, DS_ENDERECO_CLIENTE, DS_BAIRRO_CLIENTE, DS_LETRA_CLIENTE, DS_COMPLEMENTO_CLIENTE, DS_CIDADE_CLIENTE, " & _
                            "DS_UF_CLIENTE, DS_FORMA_PAGAMENTO, DS_VENDEDOR, DS_STATUS, DS_CARTEIRA)" & _
                            "SELECT                                    CD_LANCAMENTO, CD_CARGA, " & Codigo_Usuario & _
                            ", NR_SEQUENCIA, CD_ORIGEM, CD_VEICULO, CD_CLIENTE, CD_RESPONSAVEL, CD_CARTEIRA, " & _
                            "CD_STATUS, CD_FORMA_PAGAMENTO, CD_VENDEDOR, DT_EMISSAO_NF, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_DDD_CLIENTE, NR_TELEFONE_CLIENTE, " & _
                            "NR_FAX_CLIENTE, NR_CELULAR_CLIENTE, NR_CPFCNPJ_CLIENTE, NR_IE_CLIENTE, NR_CEP_CLIENTE, NR_NUMERO_CLIENTE, VL_FRETE, VL_SEGURO, VL_OUTRAS, " & _
                            "VL_DESCONTO, VL_PRODUTOS, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, DS_ORIGEM, DS_CLIENTE, " & _
                            "DS_VEICULO, DS_RESPONSAVEL, DS_ENDERECO_CLIENTE, DS_BAIRRO_CLIENTE, DS_LETRA_CLIENTE, DS_COMPLEMENTO_CLIENTE, DS_CIDADE_CLIENTE, " & _
                            "DS_UF_CLIENTE, DS_FORMA_PAGAMENTO, DS_VENDEDOR, DS_STATUS, DS_CARTEIRA " & _
                            "FROM DBO.SEL_CARGAS_NF_EMITIDAS WHERE CD_CARGA = " & lbl_Codigo_Carga.Text)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Pedidos."
            Application.DoEvents()
            ' The third source uses the same column list, so the header table ends up holding rows
            ' from all three views for the load and user.
            CnBanco.Execute("INSERT INTO DBO.TMP_CARGAS_NOTAS_FISCAIS (CD_LANCAMENTO, CD_CARGA, " & _
                            "    CD_USUARIO,         NR_SEQUENCIA, CD_ORIGEM, CD_VEICULO, CD_CLIENTE, CD_RESPONSAVEL, CD_CARTEIRA, " & _
                            "CD_STATUS, CD_FORMA_PAGAMENTO, CD_VENDEDOR, DT_EMISSAO_NF, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_DDD_CLIENTE, NR_TELEFONE_CLIENTE, " & _
                            "NR_FAX_CLIENTE, NR_CELULAR_CLIENTE, NR_CPFCNPJ_CLIENTE, NR_IE_CLIENTE, NR_CEP_CLIENTE, NR_NUMERO_CLIENTE, VL_FRETE, VL_SEGURO, VL_OUTRAS, " & _
                            "VL_DESCONTO, VL_PRODUTOS, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, DS_ORIGEM, DS_CLIENTE, " & _
                            "DS_VEICULO, DS_RESPONSAVEL, DS_ENDERECO_CLIENTE, DS_BAIRRO_CLIENTE, DS_LETRA_CLIENTE, DS_COMPLEMENTO_CLIENTE, DS_CIDADE_CLIENTE, " & _
                            "DS_UF_CLIENTE, DS_FORMA_PAGAMENTO, DS_VENDEDOR, DS_STATUS, DS_CARTEIRA)" & _
                            "SELECT                                    CD_LANCAMENTO, CD_CARGA, " & Codigo_Usuario & _
                            ", NR_SEQUENCIA, CD_ORIGEM, CD_VEICULO, CD_CLIENTE, CD_RESPONSAVEL, CD_CARTEIRA, " & _
                            "CD_STATUS, CD_FORMA_PAGAMENTO, CD_VENDEDOR, DT_EMISSAO_NF, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_DDD_CLIENTE, NR_TELEFONE_CLIENTE, " & _
                            "NR_FAX_CLIENTE, NR_CELULAR_CLIENTE, NR_CPFCNPJ_CLIENTE, NR_IE_CLIENTE, NR_CEP_CLIENTE, NR_NUMERO_CLIENTE, VL_FRETE, VL_SEGURO, VL_OUTRAS, " & _
                            "VL_DESCONTO, VL_PRODUTOS, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, DS_ORIGEM, DS_CLIENTE, " & _
                            "DS_VEICULO, DS_RESPONSAVEL, DS_ENDERECO_CLIENTE, DS_BAIRRO_CLIENTE, DS_LETRA_CLIENTE, DS_COMPLEMENTO_CLIENTE, DS_CIDADE_CLIENTE, " & _
                            "DS_UF_CLIENTE, DS_FORMA_PAGAMENTO, DS_VENDEDOR, DS_STATUS, DS_CARTEIRA " & _
                            "FROM DBO.SEL_CARGAS_PEDIDOS WHERE CD_CARGA = " & lbl_Codigo_Carga.Text)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados NF Faturamento - Itens."
            Application.DoEvents()
            ' Item rows go to their own temporary table with a shorter column set that adds
            ' per-item quantity and unit, total and discount values. As with the headers, both
            ' lists must line up position by position.
            CnBanco.Execute("INSERT INTO DBO.TMP_CARGAS_NOTAS_FISCAIS_ITENS (CD_LANCAMENTO, CD_CARGA, " & _
                            "    CD_USUARIO,         CD_CLIENTE, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, CD_IDENTIFICACAO, DS_TIPO_EMBALAGEM, DT_EMISSAO_NF, " & _
                            "NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_QUANTIDADE, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_PRODUTOS, VL_TOTAL, " & _
                            "VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, VL_UNITARIO, VL_TOTAL_ITEM, VL_DESCONTO_ITEM, CD_ORIGEM, " & _
                            "DS_ORIGEM, DS_CLIENTE) " & _
                            "SELECT                                          CD_LANCAMENTO, CD_CARGA, " & Codigo_Usuario & _
                            ", CD_CLIENTE, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, CD_IDENTIFICACAO, DS_TIPO_EMBALAGEM, DT_EMISSAO_NF, " & _
                            "NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_QUANTIDADE, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_PRODUTOS, VL_TOTAL, " & _
                            "VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, VL_UNITARIO, VL_TOTAL_ITEM, VL_DESCONTO_ITEM, CD_ORIGEM, " & _
                            "DS_ORIGEM, DS_CLIENTE FROM DBO.SEL_CARGAS_NF_FATURAMENTO_ITENS WHERE CD_CARGA = " & lbl_Codigo_Carga.Text)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados NF Outras - Itens."
            Application.DoEvents()
            ' This appends the items from the second view to the same item table.
            CnBanco.Execute("INSERT INTO DBO.TMP_CARGAS_NOTAS_FISCAIS_ITENS (CD_LANCAMENTO, CD_CARGA, " & _
                            "    CD_USUARIO,         CD_CLIENTE, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, CD_IDENTIFICACAO, DS_TIPO_EMBALAGEM, DT_EMISSAO_NF, " & _
                            "NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_QUANTIDADE, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_PRODUTOS, VL_TOTAL, " & _
                            "VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, VL_UNITARIO, VL_TOTAL_ITEM, VL_DESCONTO_ITEM, CD_ORIGEM, " & _
                            "DS_ORIGEM, DS_CLIENTE) " & _
                            "SELECT                                          CD_LANCAMENTO, CD_CARGA, " & Codigo_Usuario & _
                            ", CD_CLIENTE, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, CD_IDENTIFICACAO, DS_TIPO_EMBALAGEM, DT_EMISSAO_NF, " & _
                            "NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_QUANTIDADE, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_PRODUTOS, VL_TOTAL, " & _
                            "VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, VL_UNITARIO, VL_TOTAL_ITEM, VL_DESCONTO_ITEM, CD_ORIGEM, " & _
                            "DS_ORIGEM, DS_CLIENTE FROM DBO.SEL_CARGAS_NF_EMITIDAS_ITENS WHERE CD_CARGA = " & lbl_Codigo_Carga.Text)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Pedidos - Itens."
            Application.DoEvents()
            ' This appends the third view's items, which completes the item data the report reads
            ' for this user.
            CnBanco.Execute("INSERT INTO DBO.TMP_CARGAS_NOTAS_FISCAIS_ITENS (CD_LANCAMENTO, CD_CARGA, " & _
                            "    CD_USUARIO,         CD_CLIENTE, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, CD_IDENTIFICACAO, DS_TIPO_EMBALAGEM, DT_EMISSAO_NF, " & _
                            "NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_QUANTIDADE, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_PRODUTOS, VL_TOTAL, " & _
                            "VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, VL_UNITARIO, VL_TOTAL_ITEM, VL_DESCONTO_ITEM, CD_ORIGEM, " & _
                            "DS_ORIGEM, DS_CLIENTE) " & _
                            "SELECT                                          CD_LANCAMENTO, CD_CARGA, " & Codigo_Usuario & _
                            ", CD_CLIENTE, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, CD_IDENTIFICACAO, DS_TIPO_EMBALAGEM, DT_EMISSAO_NF, " & _
                            "NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_QUANTIDADE, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_PRODUTOS, VL_TOTAL, " & _
                            "VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, VL_UNITARIO, VL_TOTAL_ITEM, VL_DESCONTO_ITEM, CD_ORIGEM, " & _
                            "DS_ORIGEM, DS_CLIENTE FROM DBO.SEL_CARGAS_PEDIDOS_ITENS WHERE CD_CARGA = " & lbl_Codigo_Carga.Text)

            ' The report is chosen only after all six inserts have finished. The selection formula
            ' filters on the load code, so label "125" gives {SEL_CARGAS.CD_CARGA} = 125.
            Select Case Comando

                Case 0
                    Ds_Formula_Relatorio = "{SEL_CARGAS.CD_CARGA} = " & lbl_Codigo_Carga.Text
                    Centra_Relatorio("rel_Cargas.lay", "RELATÓRIO DA CARGA", "Relatórios da Carga.", New Opcoes_Relatorio(True, True), "", 0)
                ' Case 1 uses the same filter and title as case 0 and differs only in the layout
                ' file.
                Case 1
                    Ds_Formula_Relatorio = "{SEL_CARGAS.CD_CARGA} = " & lbl_Codigo_Carga.Text
                    Centra_Relatorio("rel_Cargas_Selecionada_Produtos_Agrupados.lay", "RELATÓRIO DA CARGA", "Relatórios da Carga.", New Opcoes_Relatorio(True, True), "", 0)

            End Select
        Catch Ex As System.Exception
            ' Any failure, including one in the middle of the SQL sequence, lands here. The
            ' message and the method name go to Trata_Erros, and later steps are skipped.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "EVENTOS"

    ''' <summary>
    ''' Number-like and code columns are centred, while weight and money columns are right-aligned
    ''' in both grids. Columns are looked up by their designer names, so renaming one raises an
    ''' error here. The headers after the failing line then stay unaligned.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            'PEDIDOS

            dgv_Pesquisa.Columns("NR_SEQUENCIA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' X_INCLUIR is centred with the other narrow columns in the search grid.
            dgv_Pesquisa.Columns("X_INCLUIR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("NR_DOCUMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_ORIGEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Weights and totals are right-aligned so their header matches the column's numeric
            ' values.
            dgv_Pesquisa.Columns("NR_PESO_BRUTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_PESO_LIQUIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_ITENS_NF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("NR_QUANTIDADE_VOLUMES_NF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_INADIMPLENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            'CARGAS

            dgv_Carga.Columns("NR_SEQUENCIA_CARGA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Carga.Columns("NR_DOCUMENTO_CARGA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' The two button columns in the load grid get centred headers, like the sequence and
            ' document columns.
            dgv_Carga.Columns("BTN_REMOVER_NOTA_CARGA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Carga.Columns("BTN_ENTREGUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Carga.Columns("VL_TOTAL_CARGA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Carga.Columns("DS_ORIGEM_CARGA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' The load grid uses the same right alignment as the search grid for its weight
            ' columns.
            dgv_Carga.Columns("NR_PESO_BRUTO_CARGA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Carga.Columns("NR_PESO_LIQUIDO_CARGA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Carga.Columns("NR_ITENS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Carga.Columns("NR_QUANTIDADE_VOLUMES").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' With AutoGenerateColumns off, binding a data source fills only the designed columns.
            ' Otherwise it would add one extra column per source field, and the names used above
            ' would no longer be the only columns shown.
            dgv_Pesquisa.AutoGenerateColumns = False
            dgv_Carga.AutoGenerateColumns = False

        Catch Ex As System.Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "BOTÕES"
#End Region

    ''' <summary>
    ''' Saving is handed entirely to Gravar_Carga. This handler has no Try block of its own.
    ''' </summary>
    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        Call Gravar_Carga()
    End Sub

    Private Sub frm_Montagem_Cargas_Detalhamento_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Form cleanup on close is passed to Libera_Form, and any error it raises is reported
            ' instead of propagating.
            Libera_Form(Me)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' e.Shift is Boolean, so comparing it with 0 means the shortcut fires only when Shift is not
    ''' held. Setting e.Handled = False in each branch leaves the key unconsumed.
    ''' </summary>
    Private Sub frm_Montagem_Cargas_Detalhamento_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown

        Try
            ' This branch does not Exit Sub, unlike the branches after it. The later checks can
            ' only also fire if another shortcut shares the search key code.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                ' Ds_Documentos is shared state that is reset to empty before every search started
                ' from the keyboard.
                Ds_Documentos = ""
                e.Handled = False
                Call Pesquisar()
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' The table and view names passed here match the load data this form reads, and
                ' the report formula filters on SEL_CARGAS.
                Call Informacao_Tabelas(Me, "TBL_CARGAS", "SEL_CARGAS")
                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                ' The print key always requests layout 0. Layout 1 is not reached from this
                ' handler.
                Call Relatorio(0)
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Close raises FormClosed, which runs the Libera_Form cleanup above.
                Close()
                Exit Sub
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Montagem_Cargas_Detalhamento_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Each key press is handed to Enter_Tab together with the form.
            Call Enter_Tab(Me, e)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' The button simulates its shortcut: the key description is wrapped in braces for
            ' SendKeys. For example, a description of F5 would send {F5}. The key goes to the
            ' active window, so it reaches this form's KeyDown while the form has focus.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch Ex As System.Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            ' The help button sends the Cd_Ajuda key the same way, through SendKeys.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch Ex As System.Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            ' The info button sends Cd_InfoTab, which KeyDown handles by calling
            ' Informacao_Tabelas.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch Ex As System.Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
