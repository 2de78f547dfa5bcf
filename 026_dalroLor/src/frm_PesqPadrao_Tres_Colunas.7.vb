' Prepares a generic search form with three base grid columns the first time it is displayed. It
' loads toolbar icons from the main form's image list and runs the shared form setup. It then
' reads the caller name held in frm_Chamou to set the window title, relabel and resize the
' DS_CAMPO_DOIS and DS_CAMPO_TRES columns, add extra data-bound columns and fill the search-field
' combo. Finally it restores the chosen search field and search method from Codigo_Campo and
' X_Metodo. Those indexes only make sense against the combo list built earlier in the same pass,
' so the order of steps matters.
Partial Public Class frm_PesqPadrao_Tres_Colunas
    Inherits Form

    ''' <summary>
    ''' Takes icons by fixed position from frm_Principal.img_Menus, so the positions here must match
    ''' that image list's order. If an index is beyond the list, Item throws and the rest of the
    ''' assignments are skipped. The buttons set before the failure keep their new images and the
    ''' rest keep their old ones.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            ' Giving the nav bar the same ImageList lets its items show images by index from this
            ' shared list.
            Me.Nav_Bar.ImageList = frm_Principal.img_Menus
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_MultiSelecao.Image = frm_Principal.img_Menus.Images.Item(11)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
        Catch ex As Exception
            ' GetCurrentMethod().Name adds this method's own name (Carrega_Imagens) to the
            ' message, so the error report shows where the failure happened.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Form.Shown fires only the first time the form is displayed. The columns added below are
    ''' therefore created once per form instance and do not pile up. Because everything sits in one
    ''' Try, any exception skips the steps after it, including the final combo selections.
    ''' </summary>
    Private Sub frm_PesqPadrao_Tres_Colunas_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            ' Carrega_Imagens has its own Try/Catch, so a missing icon is reported there and does
            ' not stop the grid and combo setup that follows.
            Carrega_Imagens()
            Dicas_BarraMenu(Me, Nav_Bar)
            Carrega_Configuracoes_Formulario(Me)


            ' When no caller name was given, the form's own frm_Nome is used as the key. For
            ' example, with frm_Chamou = "" and frm_Nome = "frm_CME", the frm_CME branch below is
            ' taken.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If


            ' The combo is rebuilt from scratch so that its item positions match what Codigo_Campo
            ' expects. Index 0 is always CÓDIGO, and each branch appends its own fields from index
            ' 1 on.
            cmb_Campos.Items.Clear()
            cmb_Campos.Items.Add("CÓDIGO")


            ' Each branch assumes the grid already has columns named DS_CAMPO_DOIS and
            ' DS_CAMPO_TRES. A missing name makes Columns(...) return Nothing and the property
            ' access throw. A caller name that matches no Case keeps the default headers and
            ' leaves only CÓDIGO in the combo.
            Select Case frm_Chamou
                ' For this caller the combo ends up as 0 = CÓDIGO, 1 = NOME, 2 = SERIE.
                Case "frmCadastroPOS"
                    Me.Text = "Pesquisa Pos"
                    ' The second column is kept narrow and the third is made very wide (1100), so
                    ' the third takes most of the visible grid width.
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").Width = 50
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Nome Pos"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Série Pos"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").Width = 1100

                    cmb_Campos.Items.Add("NOME")
                    cmb_Campos.Items.Add("SERIE")
                ' Adds only DESCRIÇÃO, so valid Codigo_Campo values here are 0 and 1.
                Case "frm_Fracionamento_Entrada_Produto_Saida"
                    Me.Text = "Pesquisa Produtos Saída"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").Width = 50
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Cod. Material"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Ds. Material"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").Width = 1100

                    cmb_Campos.Items.Add("DESCRIÇÃO")
                ' Besides relabelling the two base columns, this caller gets two extra data-bound
                ' columns and a single extra search field, ITEM NF, at index 1.
                Case "frm_Outras_Notas_Copia_Declaracao_Adicao"
                    Me.Text = "Pesquisa Adições"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Item NF"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").Width = 150

                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Nro. Adição"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").Width = 150

                    cmb_Campos.Items.Add("ITEM NF")

                    ' Setting DataPropertyName ties the new column to the data source field of the
                    ' same name, so it fills when the grid is bound. Setting Name lets code find
                    ' it later with Columns("NR_ADICAO_SEQUENCIAL").
                    Dim dgvBankNumberColumn As DataGridViewColumn = New DataGridViewTextBoxColumn()
                    dgvBankNumberColumn.HeaderText = "Nro. Seq. Adição"
                    ' AutoSizeMode None keeps the fixed width set below instead of letting the
                    ' grid resize the column.
                    dgvBankNumberColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    dgvBankNumberColumn.DataPropertyName = "NR_ADICAO_SEQUENCIAL"
                    dgvBankNumberColumn.Name = "NR_ADICAO_SEQUENCIAL"
                    dgvBankNumberColumn.Width = 100
                    dgvBankNumberColumn.Visible = True
                    Me.dgv_Pesquisa.Columns.Add(dgvBankNumberColumn)

                    ' Same pattern for the manufacturer code, bound and named CD_FABRICANTE, with
                    ' a fixed width of 110.
                    Dim dgvBankNumberColumn2 As DataGridViewColumn = New DataGridViewTextBoxColumn()
                    dgvBankNumberColumn2.HeaderText = "Cód. Fabricante"
                    dgvBankNumberColumn2.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    dgvBankNumberColumn2.DataPropertyName = "CD_FABRICANTE"
                    dgvBankNumberColumn2.Name = "CD_FABRICANTE"
                    dgvBankNumberColumn2.Width = 110
                    dgvBankNumberColumn2.Visible = True
                    Me.dgv_Pesquisa.Columns.Add(dgvBankNumberColumn2)


                ' Adds no combo items, so only CÓDIGO (index 0) can be selected for this caller.
                Case "frm_Receita_Realizar"

                    Me.Text = "Pesquisa Custo Orçado"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Filial"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").Width = 200

                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Centro Custo"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").Width = 100

                Case "frm_Custos_Orcados"

                    Me.Text = "Pesquisa Custo Orçado"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Filial"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").Width = 200

                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Centro Custo"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").Width = 100

                ' The combo is built alongside the columns: 0 = CÓDIGO, 1 = EMPRESA, 2 = FILIAL, 3
                ' = DT INICIO, 4 = DT FIM. With five items, Codigo_Campo must be between 0 and 4.
                Case "frm_Configuracoes_Periodo_Contabil"
                    Me.Text = "Pesquisa Configuração de Período Contábil/Fiscal"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Empresa"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").Width = 150

                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Filial"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").Width = 150

                    cmb_Campos.Items.Add("EMPRESA")
                    cmb_Campos.Items.Add("FILIAL")

                    ' Adds three bound columns after the base ones, in order: period
                    ' (X_PERIODO_FECHADO_EXTENSO), then DT_INICIO, then DT_FIM. Each has a fixed
                    ' width.
                    Dim dgvBankNumberColumn As DataGridViewColumn = New DataGridViewTextBoxColumn()
                    dgvBankNumberColumn.HeaderText = "Período"
                    dgvBankNumberColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    dgvBankNumberColumn.DataPropertyName = "X_PERIODO_FECHADO_EXTENSO"
                    dgvBankNumberColumn.Name = "X_PERIODO_FECHADO_EXTENSO"
                    dgvBankNumberColumn.Width = 100
                    dgvBankNumberColumn.Visible = True
                    Me.dgv_Pesquisa.Columns.Add(dgvBankNumberColumn)

                    Dim dgvBankNumberColumn2 As DataGridViewColumn = New DataGridViewTextBoxColumn()
                    dgvBankNumberColumn2.HeaderText = "Dt. Início"
                    dgvBankNumberColumn2.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    dgvBankNumberColumn2.DataPropertyName = "DT_INICIO"
                    dgvBankNumberColumn2.Name = "DT_INICIO"
                    dgvBankNumberColumn2.Width = 110
                    dgvBankNumberColumn2.Visible = True
                    Me.dgv_Pesquisa.Columns.Add(dgvBankNumberColumn2)
                    ' DT INICIO is added right after its column, which puts it at combo index 3.
                    cmb_Campos.Items.Add("DT INICIO")

                    Dim dgvBankNumberColumn3 As DataGridViewColumn = New DataGridViewTextBoxColumn()
                    dgvBankNumberColumn3.HeaderText = "Dt. Fim"
                    dgvBankNumberColumn3.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    dgvBankNumberColumn3.DataPropertyName = "DT_FIM"
                    dgvBankNumberColumn3.Name = "DT_FIM"
                    dgvBankNumberColumn3.Width = 110
                    dgvBankNumberColumn3.Visible = True
                    Me.dgv_Pesquisa.Columns.Add(dgvBankNumberColumn3)
                    cmb_Campos.Items.Add("DT FIM")

                ' Both caller names share one layout: headers Nome and Transportador, with combo
                ' fields 1 = NOME and 2 = TRANSPORTADOR.
                Case "frm_Tabela_Frete_PedidoWeb",
                "frm_Entidades_Tabela_Frete_Vinculadas"
                    Me.Text = "Pesquisa Tabela de Frete"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Nome"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Transportador"

                    cmb_Campos.Items.Add("NOME")
                    cmb_Campos.Items.Add("TRANSPORTADOR")
                ' Every warehouse-related caller listed here gets the same layout. The combo holds
                ' 0 = CÓDIGO, 1 = OBSERVAÇÃO and 2 = DESCRIÇÃO.
                Case "frm_Materiais_Almoxarifado",
                "frm_Pedidos_Configuracoes_Almoxarifado",
                "frm_Pedidos_Balcao_Almoxarifado",
                "frm_Pedidos_Rapido_Almoxarifado",
                "frm_Importar_NFe_Almoxarifado",
                "frm_Importar_CTe_Almoxarifado",
                "frm_Materiais_Ficha_Tecnica_Almoxarifado",
                "frm_Importar_NFe_NotaFiscal_Entrada_Almoxarifado",
                "frm_Importar_NFe_Outras_Notas_Almoxarifado",
                "frm_Materiais_Almoxarifado_Transferencias_Almoxarifado_Saida",
                "frm_Materiais_Almoxarifado_Transferencias_Almoxarifado_Entrada",
                "frm_Consulta_Estoque_Almoxarifado",
                "frm_Rel_Materiais_Almoxarifado",
                "frm_Materiais_Contagem_Estoque_Itens_Almoxarifado",
                "frm_Filial_Almoxarifado",
                "frm_Fracionamento_Saida_Almoxarifado",
                "frm_Fracionamento_Entrada_Almoxarifado",
                "frm_Ordem_Producao_Produto_Produzido_Almoxarifado",
                "frm_Ordem_Producao_Consumo_Almoxarifado",
                "frm_Pedidos_Itens_Almoxarifado",
                "frm_Orcamentos_Itens_Almoxarifado",
                "frm_Requisicao_Itens_Almoxarifado",
                "frm_Outras_Notas_Itens_Almoxarifado",
                "frm_Outras_Notas_Itens_Almoxarifado_Destino",
                "frm_NotaFiscal_Entrada_Itens_Almoxarifado",
                "frm_Notas_Faturamento_Itens_Almoxarifado",
                "frm_Vendedor_Almoxarifado",
                "frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Almoxarifado",
                "frm_Ordem_Servico_Materia_Prima_Almoxarifado",
                "frm_Ordem_Servico_Produtos_Almoxarifado"

                    Me.Text = "Pesquisa Almoxarifados"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Almoxarifado"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Observação"
                    cmb_Campos.Items.Add("OBSERVAÇÃO")
                    cmb_Campos.Items.Add("DESCRIÇÃO")

                    ' Only the third column's width is fixed here. The second column keeps the
                    ' width it already has.
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").Width = 150

                    ' Adds a bound column for X_PERMITE_VENDER. Because Visible is False, each row
                    ' carries that value and code can read it through Columns("X_PERMITE_VENDER")
                    ' without the user seeing it.
                    Dim dgvBankNumberColumn As DataGridViewColumn = New DataGridViewTextBoxColumn()
                    dgvBankNumberColumn.HeaderText = "X_PERMITE_VENDER"
                    dgvBankNumberColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    dgvBankNumberColumn.DataPropertyName = "X_PERMITE_VENDER"
                    dgvBankNumberColumn.Name = "X_PERMITE_VENDER"
                    dgvBankNumberColumn.Width = 40
                    dgvBankNumberColumn.Visible = False
                    Me.dgv_Pesquisa.Columns.Add(dgvBankNumberColumn)

                ' All six callers get the Operação/Grupo headers and the GRUPO field at index 1.
                ' The nested Select below adds more only for some of them.
                Case "frm_CME_Operacao_ST",
                "frm_NotaFiscal_Entrada_Complementar_Operacao",
                "frm_Notas_Faturamento_Complementar_Operacao",
                "frm_Outras_Notas_Complementar_Operacao",
                "frm_CME_Operacao_Integracao",
                "frm_CME"

                    Me.Text = "Pesquisa Operações Substituição Tributária"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Operação"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Grupo"
                    cmb_Campos.Items.Add("GRUPO")

                    ' Only the three callers ending in _Complementar_Operacao get the UF and
                    ' adjustment-code columns and the combo entries 2 = UF and 3 = CÓDIGO AJUSTE.
                    ' frm_CME, frm_CME_Operacao_ST and frm_CME_Operacao_Integracao stop at index
                    ' 1.
                    Select Case frm_Chamou
                        Case "frm_NotaFiscal_Entrada_Complementar_Operacao",
                        "frm_Notas_Faturamento_Complementar_Operacao",
                        "frm_Outras_Notas_Complementar_Operacao"

                            ' These two columns are bound through DataPropertyName (DS_UF,
                            ' DS_CODIGO_AJUSTE_OPERACAO) but are given no Name. They show data,
                            ' but a lookup by those field names through Columns(...) would not
                            ' find them.
                            Dim dgvBankNumberColumn As DataGridViewColumn = New DataGridViewTextBoxColumn()
                            dgvBankNumberColumn.HeaderText = "UF"
                            dgvBankNumberColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                            dgvBankNumberColumn.DataPropertyName = "DS_UF"
                            dgvBankNumberColumn.Width = 40
                            Me.dgv_Pesquisa.Columns.Add(dgvBankNumberColumn)

                            Dim dgvBankNumberColumn2 As DataGridViewColumn = New DataGridViewTextBoxColumn()
                            dgvBankNumberColumn2.HeaderText = "Cód. Ajuste"
                            dgvBankNumberColumn2.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                            dgvBankNumberColumn2.DataPropertyName = "DS_CODIGO_AJUSTE_OPERACAO"
                            dgvBankNumberColumn2.Width = 100
                            Me.dgv_Pesquisa.Columns.Add(dgvBankNumberColumn2)

                            cmb_Campos.Items.Add("UF")
                            cmb_Campos.Items.Add("CÓDIGO AJUSTE")

                    End Select

                ' The code column is fixed at 125 wide and centred, and the description column is
                ' set to fill whatever width is left.
                Case "frm_CME_Anexo"
                    Me.Text = "Pesquisa Anexo"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Cod. Anexo"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Descrição"
                    cmb_Campos.Items.Add("DESCRIÇÃO")

                    ' AutoSizeMode None must be set before the width so the grid does not replace
                    ' the 125 with an automatic size.
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").Width = 125
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    ' Fill makes DS_CAMPO_TRES take the grid width left over after the other
                    ' columns.
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

                ' Promotion callers show the validity in a narrow 80-wide third column. The combo
                ' holds 1 = PROMOÇÃO and 2 = DATA VALIDADE.
                Case "frm_Materiais_Promocao_Nome",
                "frm_Rel_Faturamento_Promocao",
                "frm_Rel_Materiais_Promocao",
                "frm_Materiais_Etiquetas",
                "frm_Materiais_Promocao_Agrupamento",
                "frm_Materiais_Promocao",
                "frm_Materiais_Promocao_Exclusao_Multipla"
                    Me.Text = "Pesquisa de Nome das Promoções"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Promoção"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Validade"
                    cmb_Campos.Items.Add("PROMOÇÃO")
                    cmb_Campos.Items.Add("DATA VALIDADE")
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").Width = 80
                ' Only INDÍCE is added, so Codigo_Campo may be 0 or 1 for these callers.
                Case "frm_Contratos_Gestao_Indices_Indices",
                "frmOrcamentosGerarContratos_Indices",
                "frm_Contratos_Gestao_Indices",
                "frm_Contratos_Manutencao_Indices"

                    Me.Text = "Pesquisa Indíces para Contratos"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Indíce"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Tipo"

                    cmb_Campos.Items.Add("INDÍCE")

                ' These email-configuration callers search by 1 = CONFIGURAÇÃO or 2 = SMTP.
                Case "frm_Email_Configuracao_Email_Configuracao",
                "frm_Usuarios_Email_Configuracao",
                "frm_Financeiro_Configuracoes_CartaCobranca"
                    Me.Text = "Pesquisa Configuração Email"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Configuração"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "SMTP"

                    cmb_Campos.Items.Add("CONFIGURAÇÃO")
                    cmb_Campos.Items.Add("SMTP")

                ' Same headers and combo items as the period-configuration branch, but without its
                ' extra date columns.
                Case "frm_Compras_Configuracoes"
                    Me.Text = "Pesquisa Configuração de Copmras"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Empresa"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Filial"

                    cmb_Campos.Items.Add("EMPRESA")
                    cmb_Campos.Items.Add("FILIAL")

                ' The combo gets 1 = NOME FILIAL and 2 = CÓDIGO FILIAL, and a bound, centred
                ' CD_FILIAL column of fixed width 90 is added.
                Case "frm_NFSe_Configuracoes"
                    Me.Text = "Pesquisa Configuração NFSe"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Filial"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Ambiente"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Ambiente"

                    cmb_Campos.Items.Add("NOME FILIAL")
                    cmb_Campos.Items.Add("CÓDIGO FILIAL")

                    Dim dgvBankNumberColumn As DataGridViewColumn = New DataGridViewTextBoxColumn()
                    dgvBankNumberColumn.HeaderText = "Cód. Filial"
                    dgvBankNumberColumn.DataPropertyName = "CD_FILIAL"
                    dgvBankNumberColumn.Name = "CD_FILIAL"
                    dgvBankNumberColumn.Width = 90
                    dgvBankNumberColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    dgvBankNumberColumn.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
                    dgvBankNumberColumn.Visible = True
                    Me.dgv_Pesquisa.Columns.Add(dgvBankNumberColumn)
                    ' The column is added at the end of Columns, and DisplayIndex 1 then moves it
                    ' on screen to the second position. The columns shown from that position on
                    ' shift one place to the right, while the column's index in the Columns
                    ' collection stays last.
                    dgv_Pesquisa.Columns("CD_FILIAL").DisplayIndex = 1

                ' The NFe, DCe and CTe configuration branches share the same Filial/Ambiente
                ' headers, and each adds only FILIAL at combo index 1.
                Case "frm_NFe_Configuracoes"
                    Me.Text = "Pesquisa Configuração NFe"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Filial"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Ambiente"

                    cmb_Campos.Items.Add("FILIAL")
                Case "frm_DCe_Configuracoes"
                    Me.Text = "Pesquisa Configuração De Declaração de Conteúdo"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Filial"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Ambiente"

                    cmb_Campos.Items.Add("FILIAL")
                Case "frm_CTe_Configuracoes"
                    Me.Text = "Pesquisa Configuração CTe"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Filial"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Ambiente"

                    cmb_Campos.Items.Add("FILIAL")

                ' Country callers relabel the third column Bacen and add PAIS at index 1.
                Case "frm_Pais_Pais",
                "frm_Estados_Pais",
                "frm_Ordem_Servico_Pais_Origem",
                "frm_Ordem_Servico_Pais_Destino",
                "frm_Ordem_Servico_Pais_Origem_Carga",
                 "frm_Ordem_Servico_Pais_Destino_Carga"

                    Me.Text = "Pesquisa País"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "País"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Bacen"

                    cmb_Campos.Items.Add("PAIS")

                ' State callers get a fourth column. The combo holds 1 = ESTADO and 2 = UF.
                Case "frm_Busca_Dados_SEFAZ_UF",
                "frm_Estados_Estados",
                "frm_Grade_Tributaria_Duplicar_UF_Estados",
                "frm_Transportador_Veiculos_Detalhamento_Estados",
                "frm_Transportador_Veiculos_Detalhamento_Reboque_Estados",
                "frm_Transportador_Veiculos_Detalhamento_Reboque_Extra_Estados",
                "frm_Rel_Faturamento_Estados_Prestacao_Servico",
                "frm_UF_Consumo_Produto_NF_Estados",
                "frm_Simulador_Venda_Estados_Origem",
                "frm_Simulador_Venda_Estados_Destino",
                "frm_Rel_Fiscal_Estados",
                "frm_Rel_Faturamento_Estados",
                 "frm_Rel_Faturamento_Estados_Busca",
                 "frm_Transportador_Veiculos_Estados",
                 "frm_Transportador_Veiculos_Reboque_Estados",
                 "frm_Transportador_Veiculos_Reboque_Extra_Estados",
                 "frm_Cidades_Estados",
                 "frm_Grade_Tributaria_Manutencao_Estados",
                 "frm_Grade_Tributaria_Itens_Estados",
                 "frm_Materiais_Indice_Margem_Lucro_Estados",
                 "frm_Filial_Substituto_Tributario_Estados",
                 "frm_Materiais_Margem_ST_Estados_Estados",
                 "frm_Rel_Cadastros_UF_Estados",
                 "frm_NotaFiscal_Entrada_Documento_Arrecadacao_Estados",
                 "frm_Entidades_Funcionario_Salarios_Estados",
                 "frm_Entidades_Manutencao_Estados",
                 "frm_Contabilidade_Cadastro_de_Complementares_Estados",
                 "frm_Tabela_Frete_PedidoWeb_Itens_Estados",
                 "frm_Metas_Estados_Estados",
                 "frm_Rel_Faturamento_Metas_Vendas_Estados",
                 "frm_Rel_Faturamento_Metas_Venda_Analise_Estados",
                 "frm_Filial_Configuracoes_Markup_UF_Estados",
                 "frm_Notas_Faturamento_Documento_Arrecadacao",
                 "frm_Materiais_Aliquota_DIFAL_FCP_Estados",
                 "DeclaracaoImportacaoView_Estados",
                 "frm_Materiais_NBS_Estado_Estados"
                    Me.Text = "Pesquisa Estados/UF"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Estado"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Sigla"
                    cmb_Campos.Items.Add("ESTADO")
                    cmb_Campos.Items.Add("UF")
                    ' This Columns.Add overload creates a text column with name DS_CAMPO_QUATRO
                    ' and header País. Its width, sizing mode and binding are then set through
                    ' that name.
                    dgv_Pesquisa.Columns.Add("DS_CAMPO_QUATRO", "País")
                    dgv_Pesquisa.Columns("DS_CAMPO_QUATRO").Width = 150
                    dgv_Pesquisa.Columns("DS_CAMPO_QUATRO").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    ' Binding to DS_CAMPO_QUATRO means the data source must supply a field with
                    ' that name for the País column to show values.
                    dgv_Pesquisa.Columns("DS_CAMPO_QUATRO").DataPropertyName = "DS_CAMPO_QUATRO"

                ' The cheque line callers add only LINHA at index 1.
                Case "frm_Financeiro_Cheques_Emitidos_Movimentacao_Linha",
                "frm_Financeiro_Cheques_Recebidos_Movimentacao_Linha"
                    Me.Text = "Pesquisa Linhas de Cheque"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Linha de Cheque"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Grupo"
                    cmb_Campos.Items.Add("LINHA")

                ' Unit callers relabel the columns Unidade and Abreviatura, with UNIDADE at combo
                ' index 1.
                Case "frm_Materiais_Unidade_Unidade",
                "frm_Materiais_Unidade_Indice",
                "frm_Importar_NFe_Produtos_Semelhantes",
                "frm_Importar_NFe_Produtos_Semelhantes_Multiplo",
                "DeclaracaoImportacaoProdutosSemelhantes",
                "frm_Compras_Ordem_Compra_Itens_Unidade",
                "frm_Ordem_Servico_Materia_Prima_Unidade",
                "frm_Materiais_Contagem_Estoque_Itens_Unidade",
                "frm_Outras_Notas_Itens_Unidade",
                "frm_Servicos_Unidade",
                "frm_Materiais_Unidade",
                "frm_Lotes_Unidade",
                "frm_NotaFiscal_Entrada_Itens_Unidade",
                "frm_Requisicao_Itens_Unidade",
                "frm_Materiais_Fornecedor_Unidade",
                "frm_Materiais_FCI_Unidade"
                    Me.Text = "Pesquisa Unidades"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Unidade"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Abreviatura"
                    cmb_Campos.Items.Add("UNIDADE")

                ' Federal activity callers search by 1 = ATIVIDADE or 2 = CNAE.
                Case "frm_Atividade_Federal_Atividade_Federal",
                "frm_Clientes_Atividade_Federal",
                "frm_Vendedor_Atividade_Federal",
                "frm_Fornecedor_Atividade_Federal",
                "frm_Transportador_Atividade_Federal",
                "frm_Servicos_Atividade_Federal"
                    Me.Text = "Pesquisa Atividade Federal"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Atividade"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "CNAE"
                    cmb_Campos.Items.Add("ATIVIDADE")
                    cmb_Campos.Items.Add("CNAE")

                ' The combo holds 1 = TELA and 2 = FORMULÁRIO.
                Case "frm_Formularios_Formularios"
                    Me.Text = "Pesquisa Formulários"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Tela"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Formulário"
                    cmb_Campos.Items.Add("TELA")
                    cmb_Campos.Items.Add("FORMULÁRIO")

                ' This branch uses the same two combo entries as the one above but different grid
                ' headers, so index meanings match across both callers.
                Case "frm_Programas_Externos_Formularios"
                    Me.Text = "Pesquisa Programas Externos"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Nome da Tela"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Nome do Programa Externo"
                    cmb_Campos.Items.Add("TELA")
                    cmb_Campos.Items.Add("FORMULÁRIO")


                ' Only GRADE is added, at index 1.
                Case "frm_Grade_Tributaria_Grade_Tributaria"
                    Me.Text = "Pesquisa Grade Tributária"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Grade"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Observação"
                    cmb_Campos.Items.Add("GRADE")

                ' The second column is labelled Observação, while the combo entry at index 1 is
                ' ENQUADRAMENTO.
                Case "frm_CME_EnquadramentoIPI"
                    Me.Text = "Pesquisa Enquadramento IPI"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Observação"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Grupo CST"
                    cmb_Campos.Items.Add("ENQUADRAMENTO")

                ' Both callers share the Fornecedor/Banco headers and search by BANCO at index 1.
                Case "frm_Financeiro_Titulos_APagar_Parcelas_Conta_Corrente_Analise_Credito",
                "frm_Conta_Corrente_Analise_Credito"
                    Me.Text = "Pesquisa Contas de Fornecedores"
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Fornecedor"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Banco"
                    cmb_Campos.Items.Add("BANCO")

                ' The combo entry CEST at index 1 is the only extra field; the grid headers show
                ' Observação and NCM.
                Case "frm_Materiais_CEST"
                    Me.Text = "Pesquisa Código Especificador da Substituição Tributária."
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Observação"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "NCM"
                    cmb_Campos.Items.Add("CEST")

                ' Both callers search by 1 = SITUAÇÃO or 2 = TIPO.
                Case "frmSituacaoTitulos",
                "frm_Financeiro_Baixa_TitulosSituacaoTitulo"
                    Me.Text = "Pesquisa Situação dos Títulos."
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Situação"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Tipo"
                    cmb_Campos.Items.Add("SITUAÇÃO")
                    cmb_Campos.Items.Add("TIPO")

                ' The three classification callers search by 1 = CLASSIFICACAO or 2 = OBSERVACAO.
                Case "frm_Materiais_Classificacao_Classificacao_Item",
                "frm_Materiais_Classificacao_Item_Classificacao_Item",
                "frm_Materiais_Classificacao_Item_Classificacao"
                    Me.Text = "Pesquisa Classificação Itens."
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Classificação"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Observação"
                    cmb_Campos.Items.Add("CLASSIFICACAO")
                    cmb_Campos.Items.Add("OBSERVACAO")

                ' Only the third column is relabelled here. The second column keeps its default
                ' header but is narrowed to 75, while the third is widened to 1550.
                Case "frm_Materiais_Classificacao_Item"
                    Me.Text = "Pesquisa Classificação Itens."
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Classificação"
                    cmb_Campos.Items.Add("CLASSIFICACAO")

                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").Width = 75
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").Width = 1550

                ' Both callers search by 1 = ALMOXARIFADO or 2 = OBSERVACAO.
                Case "frm_Atualiza_Almoxarifado_Item",
                "frm_Atualiza_Almoxarifado_Item_Destino"
                    Me.Text = "Pesquisa Almoxarifado."
                    dgv_Pesquisa.Columns("DS_CAMPO_DOIS").HeaderText = "Almoxarifado"
                    dgv_Pesquisa.Columns("DS_CAMPO_TRES").HeaderText = "Observação"

                    cmb_Campos.Items.Add("ALMOXARIFADO")
                    cmb_Campos.Items.Add("OBSERVACAO")

            End Select

            ' The index refers to the list just built, so its meaning depends on the caller. For
            ' example, 2 means SERIE for frmCadastroPOS but FILIAL for frm_Compras_Configuracoes.
            ' A value past the last item throws, so the method selection below is skipped and the
            ' error goes to Trata_Erros.
            cmb_Campos.SelectedIndex = Codigo_Campo
            ' Convert.ToInt32 turns X_Metodo into the method index. If the conversion fails, or
            ' the result is outside cmb_Metodo's items, this throws into the Catch below.
            cmb_Metodo.SelectedIndex = Convert.ToInt32(X_Metodo)

        Catch ex As Exception
            ' The message carries this handler's name (frm_PesqPadrao_Tres_Colunas_Shown) along
            ' with the form's Name, so the error report points to this setup step.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
