Partial Class frm_Consulta_Estoque
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim DataGridViewCellStyle139 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle140 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle141 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle142 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle143 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle144 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle145 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle146 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle147 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle148 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle149 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle150 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle151 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle152 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle153 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle154 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle155 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle156 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle157 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle158 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle159 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle160 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle161 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle162 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle163 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle164 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle165 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle166 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle167 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle168 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle169 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle170 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle171 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle172 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle173 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle174 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle175 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle176 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle177 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle178 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle179 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.NR_QUANTIDADE_ALMOXARIFADO_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ALMOXARIFADO_TOTAL.DataPropertyName = "NR_QUANTIDADE_ALMOXARIFADO"
        DataGridViewCellStyle139.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle139.Format = "N2"
        DataGridViewCellStyle139.NullValue = "0"
        Me.NR_QUANTIDADE_ALMOXARIFADO_TOTAL.DefaultCellStyle = DataGridViewCellStyle139
        Me.NR_QUANTIDADE_ALMOXARIFADO_TOTAL.HeaderText = "Almox. Ded."
        Me.NR_QUANTIDADE_ALMOXARIFADO_TOTAL.Name = "NR_QUANTIDADE_ALMOXARIFADO_TOTAL"
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL.DataPropertyName = "NR_ESTOQUE_DISPONIVEL"
        DataGridViewCellStyle140.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle140.Format = "N2"
        DataGridViewCellStyle140.NullValue = "0"
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL.DefaultCellStyle = DataGridViewCellStyle140
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL.HeaderText = "Total"
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL.Name = "NR_ESTOQUE_DISPONIVEL_TOTAL"
        Me.NR_INDICE_FILIAL_TOTAL.DataPropertyName = "NR_INDICE_FILIAL"
        Me.NR_INDICE_FILIAL_TOTAL.HeaderText = "NR_INDICE_FILIAL"
        Me.NR_INDICE_FILIAL_TOTAL.Name = "NR_INDICE_FILIAL_TOTAL"
        Me.NR_INDICE_FILIAL_TOTAL.Visible = False
        Me.NR_CPFCNPJ_FILIAL_TOTAL.DataPropertyName = "NR_CPFCNPJ_FILIAL"
        Me.NR_CPFCNPJ_FILIAL_TOTAL.HeaderText = "NR_CPFCNPJ_FILIAL_TOTAL"
        Me.NR_CPFCNPJ_FILIAL_TOTAL.Name = "NR_CPFCNPJ_FILIAL_TOTAL"
        Me.NR_CPFCNPJ_FILIAL_TOTAL.Visible = False
        Me.NR_ESTOQUE_MINIMO_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_MINIMO_TOTAL.DataPropertyName = "NR_ESTOQUE_MINIMO"
        Me.NR_ESTOQUE_MINIMO_TOTAL.HeaderText = "NR_ESTOQUE_MINIMO"
        Me.NR_ESTOQUE_MINIMO_TOTAL.Name = "NR_ESTOQUE_MINIMO_TOTAL"
        Me.NR_ESTOQUE_MINIMO_TOTAL.Visible = False
        Me.NR_QUANTIDADE_VENDA_MES_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_VENDA_MES_TOTAL.DataPropertyName = "NR_QUANTIDADE_VENDA_MES"
        DataGridViewCellStyle141.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle141.Format = "N2"
        DataGridViewCellStyle141.NullValue = "0"
        Me.NR_QUANTIDADE_VENDA_MES_TOTAL.DefaultCellStyle = DataGridViewCellStyle141
        Me.NR_QUANTIDADE_VENDA_MES_TOTAL.HeaderText = "V.M."
        Me.NR_QUANTIDADE_VENDA_MES_TOTAL.Name = "NR_QUANTIDADE_VENDA_MES_TOTAL"
        Me.NR_QUANTIDADE_VENDA_ANO_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_VENDA_ANO_TOTAL.DataPropertyName = "NR_QUANTIDADE_VENDA_ANO"
        DataGridViewCellStyle142.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle142.Format = "N2"
        DataGridViewCellStyle142.NullValue = "0"
        Me.NR_QUANTIDADE_VENDA_ANO_TOTAL.DefaultCellStyle = DataGridViewCellStyle142
        Me.NR_QUANTIDADE_VENDA_ANO_TOTAL.HeaderText = "V.A."
        Me.NR_QUANTIDADE_VENDA_ANO_TOTAL.Name = "NR_QUANTIDADE_VENDA_ANO_TOTAL"
        Me.NR_QUANTIDADE_FATURADO_ANO_PASSADO_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_FATURADO_ANO_PASSADO_TOTAL.DataPropertyName = "NR_QUANTIDADE_FATURADO_ANO_PASSADO"
        Me.NR_QUANTIDADE_FATURADO_ANO_PASSADO_TOTAL.HeaderText = "V.A.A"
        Me.NR_QUANTIDADE_FATURADO_ANO_PASSADO_TOTAL.Name = "NR_QUANTIDADE_FATURADO_ANO_PASSADO_TOTAL"
        Me.X_BARRA_VERTICAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_BARRA_VERTICAL.HeaderText = "X_BARRA_VERTICAL"
        Me.X_BARRA_VERTICAL.Name = "X_BARRA_VERTICAL"
        Me.X_BARRA_VERTICAL.Visible = False
        Me.X_BARRA_VERTICAL.Width = 17
        Me.CD_TIPO_ITEM_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_TIPO_ITEM_TOTAL.DataPropertyName = "CD_TIPO_ITEM"
        Me.CD_TIPO_ITEM_TOTAL.HeaderText = "CD_TIPO_ITEM"
        Me.CD_TIPO_ITEM_TOTAL.Name = "CD_TIPO_ITEM_TOTAL"
        Me.CD_TIPO_ITEM_TOTAL.Visible = False
        Me.NR_QUANTIDADE_COMPRA_PENDENTE_TOTAIS.HeaderText = "NR_QUANTIDADE_COMPRA_PENDENTE"
        Me.NR_QUANTIDADE_COMPRA_PENDENTE_TOTAIS.Name = "NR_QUANTIDADE_COMPRA_PENDENTE_TOTAIS"
        Me.DS_IMAGEM_ESTOQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_IMAGEM_ESTOQUE.HeaderText = ""
        Me.DS_IMAGEM_ESTOQUE.Name = "DS_IMAGEM_ESTOQUE"
        Me.DS_IMAGEM_ESTOQUE.ToolTipText = "Verde - POSSUI ESTOQUE    Vermelho - SEM ESTOQUE    Amarelo - ESTOQUE MINIMO"
        Me.DS_IMAGEM_ESTOQUE.Width = 30
        Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle143.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL.DefaultCellStyle = DataGridViewCellStyle143
        Me.CD_FILIAL.HeaderText = "Cód."
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.Width = 40
        Me.DS_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FILIAL.DataPropertyName = "DS_FILIAL"
        DataGridViewCellStyle144.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_FILIAL.DefaultCellStyle = DataGridViewCellStyle144
        Me.DS_FILIAL.HeaderText = "Filial"
        Me.DS_FILIAL.Name = "DS_FILIAL"
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle145.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle145
        Me.CD_MATERIAL.HeaderText = "Cód."
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.Width = 75
        Me.CD_CODBARRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CODBARRA.DataPropertyName = "CD_CODBARRA"
        Me.CD_CODBARRA.HeaderText = "Cód. Barras"
        Me.CD_CODBARRA.Name = "CD_CODBARRA"
        Me.CD_IDENTIFICACAO_ESTQOUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_IDENTIFICACAO_ESTQOUE.DataPropertyName = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO_ESTQOUE.HeaderText = "Cód. Identificação"
        Me.CD_IDENTIFICACAO_ESTQOUE.Name = "CD_IDENTIFICACAO_ESTQOUE"
        Me.CD_IDENTIFICACAO_ESTQOUE.Width = 135
        Me.CD_INTELIGENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_INTELIGENTE.DataPropertyName = "CD_INTELIGENTE"
        Me.CD_INTELIGENTE.HeaderText = "Cód. Intelig."
        Me.CD_INTELIGENTE.Name = "CD_INTELIGENTE"
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL.HeaderText = "Material"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        Me.DS_MATERIAL.Width = 175
        Me.DS_UNIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle146.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_UNIDADE.DefaultCellStyle = DataGridViewCellStyle146
        Me.DS_UNIDADE.HeaderText = "Unidade"
        Me.DS_UNIDADE.Name = "DS_UNIDADE"
        Me.DS_UNIDADE.Width = 65
        Me.CD_TIPO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_TIPO.DataPropertyName = "CD_TIPO"
        Me.CD_TIPO.HeaderText = "Tipo"
        Me.CD_TIPO.Name = "CD_TIPO"
        Me.CD_TIPO.Width = 65
        Me.DS_TIPO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_TIPO.DataPropertyName = "DS_TIPO"
        Me.DS_TIPO.HeaderText = "Descrição Tipo"
        Me.DS_TIPO.Name = "DS_TIPO"
        Me.DS_TIPO.Width = 65
        Me.CD_NCM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_NCM.DataPropertyName = "CD_NCM"
        Me.CD_NCM.HeaderText = "NCM"
        Me.CD_NCM.Name = "CD_NCM"
        Me.CD_NCM.Width = 70
        Me.DS_MARCA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MARCA.DataPropertyName = "DS_MARCA"
        Me.DS_MARCA.HeaderText = "Marca"
        Me.DS_MARCA.Name = "DS_MARCA"
        Me.DS_MARCA.Width = 120
        Me.DS_LOCALIZACAO_ESTOQUE_CADASTRO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_LOCALIZACAO_ESTOQUE_CADASTRO.DataPropertyName = "DS_LOCALIZACAO_ESTOQUE_CADASTRO"
        Me.DS_LOCALIZACAO_ESTOQUE_CADASTRO.HeaderText = "Loc. Estoq."
        Me.DS_LOCALIZACAO_ESTOQUE_CADASTRO.Name = "DS_LOCALIZACAO_ESTOQUE_CADASTRO"
        Me.DS_LOCALIZACAO_ESTOQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_LOCALIZACAO_ESTOQUE.DataPropertyName = "DS_LOCALIZACAO_ESTOQUE"
        Me.DS_LOCALIZACAO_ESTOQUE.HeaderText = "Loc. Livre Estoq."
        Me.DS_LOCALIZACAO_ESTOQUE.Name = "DS_LOCALIZACAO_ESTOQUE"
        Me.DS_LOCALIZACAO_ESTOQUE.Width = 125
        Me.DS_COR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_COR.DataPropertyName = "DS_COR"
        Me.DS_COR.HeaderText = "Cor"
        Me.DS_COR.Name = "DS_COR"
        Me.DS_COR.Width = 75
        Me.DS_TAMANHO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_TAMANHO.DataPropertyName = "DS_TAMANHO"
        Me.DS_TAMANHO.HeaderText = "Tamanho"
        Me.DS_TAMANHO.Name = "DS_TAMANHO"
        Me.DT_ULTIMA_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_ULTIMA_COMPRA.DataPropertyName = "DT_ULTIMA_COMPRA"
        DataGridViewCellStyle147.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_ULTIMA_COMPRA.DefaultCellStyle = DataGridViewCellStyle147
        Me.DT_ULTIMA_COMPRA.HeaderText = "Dt. Última Compra"
        Me.DT_ULTIMA_COMPRA.Name = "DT_ULTIMA_COMPRA"
        Me.DT_ULTIMA_COMPRA.Width = 135
        Me.NR_INDICE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_INDICE.DataPropertyName = "NR_INDICE"
        DataGridViewCellStyle148.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_INDICE.DefaultCellStyle = DataGridViewCellStyle148
        Me.NR_INDICE.HeaderText = "Indice"
        Me.NR_INDICE.Name = "NR_INDICE"
        Me.NR_INDICE.Width = 50
        Me.VL_CUSTO_MEDIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO_MEDIO.DataPropertyName = "VL_CUSTO_MEDIO"
        DataGridViewCellStyle149.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_CUSTO_MEDIO.DefaultCellStyle = DataGridViewCellStyle149
        Me.VL_CUSTO_MEDIO.HeaderText = "Vl. Custo"
        Me.VL_CUSTO_MEDIO.Name = "VL_CUSTO_MEDIO"
        Me.VL_CUSTO_MEDIO.Visible = False
        Me.VL_CUSTO_FINAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO_FINAL.DataPropertyName = "VL_CUSTO_FINAL"
        DataGridViewCellStyle150.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_CUSTO_FINAL.DefaultCellStyle = DataGridViewCellStyle150
        Me.VL_CUSTO_FINAL.HeaderText = "Vl. Custo Final"
        Me.VL_CUSTO_FINAL.Name = "VL_CUSTO_FINAL"
        Me.VL_CUSTO_FINAL.Width = 115
        Me.VL_CUSTO_MEDIO_ESTOQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO_MEDIO_ESTOQUE.DataPropertyName = "VL_CUSTO_MEDIO"
        DataGridViewCellStyle151.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_CUSTO_MEDIO_ESTOQUE.DefaultCellStyle = DataGridViewCellStyle151
        Me.VL_CUSTO_MEDIO_ESTOQUE.HeaderText = "Vl. Custo Médio"
        Me.VL_CUSTO_MEDIO_ESTOQUE.Name = "VL_CUSTO_MEDIO_ESTOQUE"
        Me.VL_CUSTO_MEDIO_ESTOQUE.Width = 120
        Me.VL_CUSTO_REPOSICAO_ESTOQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO_REPOSICAO_ESTOQUE.DataPropertyName = "VL_CUSTO_REPOSICAO"
        DataGridViewCellStyle152.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_CUSTO_REPOSICAO_ESTOQUE.DefaultCellStyle = DataGridViewCellStyle152
        Me.VL_CUSTO_REPOSICAO_ESTOQUE.HeaderText = "Vl. Custo Rep."
        Me.VL_CUSTO_REPOSICAO_ESTOQUE.Name = "VL_CUSTO_REPOSICAO_ESTOQUE"
        Me.VL_CUSTO_REPOSICAO_ESTOQUE.Width = 110
        Me.VL_MINIMO_VENDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_MINIMO_VENDA.DataPropertyName = "VL_MINIMO_VENDA"
        DataGridViewCellStyle153.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_MINIMO_VENDA.DefaultCellStyle = DataGridViewCellStyle153
        Me.VL_MINIMO_VENDA.HeaderText = "Vl. Mínimo"
        Me.VL_MINIMO_VENDA.Name = "VL_MINIMO_VENDA"
        Me.VL_VENDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_VENDA.DataPropertyName = "VL_VENDA"
        DataGridViewCellStyle154.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_VENDA.DefaultCellStyle = DataGridViewCellStyle154
        Me.VL_VENDA.HeaderText = "Vl. Venda"
        Me.VL_VENDA.Name = "VL_VENDA"
        Me.VL_VENDA_DOIS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_VENDA_DOIS.DataPropertyName = "VL_VENDA_DOIS"
        DataGridViewCellStyle155.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle155.Format = "N2"
        DataGridViewCellStyle155.NullValue = "0"
        Me.VL_VENDA_DOIS.DefaultCellStyle = DataGridViewCellStyle155
        Me.VL_VENDA_DOIS.HeaderText = "Vl. Venda Dois"
        Me.VL_VENDA_DOIS.Name = "VL_VENDA_DOIS"
        Me.VL_VENDA_DOIS.Width = 110
        Me.VL_VENDA_COM_IPI.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_VENDA_COM_IPI.DataPropertyName = "VL_VENDA_COM_IPI"
        DataGridViewCellStyle156.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle156.Format = "N3"
        DataGridViewCellStyle156.NullValue = Nothing
        Me.VL_VENDA_COM_IPI.DefaultCellStyle = DataGridViewCellStyle156
        Me.VL_VENDA_COM_IPI.HeaderText = "Vl. Venda Com IPI"
        Me.VL_VENDA_COM_IPI.Name = "VL_VENDA_COM_IPI"
        Me.VL_VENDA_COM_IPI.Width = 130
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.DataPropertyName = "NR_MARGEM_SITUACAO_TRIBUTARIA"
        DataGridViewCellStyle157.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.DefaultCellStyle = DataGridViewCellStyle157
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.HeaderText = "% ST"
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.Name = "NR_MARGEM_SITUACAO_TRIBUTARIA"
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.Width = 80
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES.DataPropertyName = "NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES"
        DataGridViewCellStyle158.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES.DefaultCellStyle = DataGridViewCellStyle158
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES.HeaderText = "% ST Simples"
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES.Name = "NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES"
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES.Width = 115
        Me.NR_ESTOQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE.DataPropertyName = "NR_ESTOQUE"
        DataGridViewCellStyle159.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle159.Format = "N2"
        DataGridViewCellStyle159.NullValue = "0"
        Me.NR_ESTOQUE.DefaultCellStyle = DataGridViewCellStyle159
        Me.NR_ESTOQUE.HeaderText = "Disponivel"
        Me.NR_ESTOQUE.Name = "NR_ESTOQUE"
        Me.NR_QUANTIDADE_COMPRA_PENDENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_COMPRA_PENDENTE.DataPropertyName = "NR_QUANTIDADE_COMPRA_PENDENTE"
        DataGridViewCellStyle160.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle160.Format = "N4"
        DataGridViewCellStyle160.NullValue = "0"
        Me.NR_QUANTIDADE_COMPRA_PENDENTE.DefaultCellStyle = DataGridViewCellStyle160
        Me.NR_QUANTIDADE_COMPRA_PENDENTE.HeaderText = "Qtde. em Compras Pendentes"
        Me.NR_QUANTIDADE_COMPRA_PENDENTE.Name = "NR_QUANTIDADE_COMPRA_PENDENTE"
        Me.NR_QUANTIDADE_COMPRA_PENDENTE.ReadOnly = True
        Me.NR_RESERVADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_RESERVADO.DataPropertyName = "NR_ESTOQUE_RESERVADO"
        DataGridViewCellStyle161.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle161.Format = "N2"
        DataGridViewCellStyle161.NullValue = "0"
        Me.NR_RESERVADO.DefaultCellStyle = DataGridViewCellStyle161
        Me.NR_RESERVADO.HeaderText = "Reservado"
        Me.NR_RESERVADO.Name = "NR_RESERVADO"
        Me.NR_RESERVADO.Visible = False
        Me.NR_QUANTIDADE_ORDEM_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_COMPRA.DataPropertyName = "NR_QUANTIDADE_ORDEM_COMPRA"
        DataGridViewCellStyle162.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle162.Format = "N2"
        DataGridViewCellStyle162.NullValue = "0"
        Me.NR_QUANTIDADE_ORDEM_COMPRA.DefaultCellStyle = DataGridViewCellStyle162
        Me.NR_QUANTIDADE_ORDEM_COMPRA.HeaderText = "Ordem Compra"
        Me.NR_QUANTIDADE_ORDEM_COMPRA.Name = "NR_QUANTIDADE_ORDEM_COMPRA"
        Me.NR_QUANTIDADE_ORDEM_COMPRA.Width = 115
        Me.NR_QUANTIDADE_ORDEM_COMPRA_PENDENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_COMPRA_PENDENTE.DataPropertyName = "NR_QUANTIDADE_ORDEM_COMPRA_PENDENTE"
        DataGridViewCellStyle163.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle163.Format = "N2"
        DataGridViewCellStyle163.NullValue = "0"
        Me.NR_QUANTIDADE_ORDEM_COMPRA_PENDENTE.DefaultCellStyle = DataGridViewCellStyle163
        Me.NR_QUANTIDADE_ORDEM_COMPRA_PENDENTE.HeaderText = "Ord. Com. Pend."
        Me.NR_QUANTIDADE_ORDEM_COMPRA_PENDENTE.Name = "NR_QUANTIDADE_ORDEM_COMPRA_PENDENTE"
        Me.NR_QUANTIDADE_ORDEM_COMPRA_PENDENTE.ToolTipText = "NÃO SOMA NOS TOTAIS DE ESTOQUE (APENAS EXIBE A QUANTIDADE DE ORDEM DE COMPRA PEND" &
    "ENTE)."
        Me.NR_QUANTIDADE_ORDEM_COMPRA_PENDENTE.Width = 120
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO.DataPropertyName = "NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO"
        DataGridViewCellStyle164.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle164.Format = "N2"
        DataGridViewCellStyle164.NullValue = "0"
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO.DefaultCellStyle = DataGridViewCellStyle164
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO.HeaderText = "O.P. Consumo"
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO.Name = "NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO"
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO.Width = 115
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO.DataPropertyName = "NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO"
        DataGridViewCellStyle165.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle165.Format = "N2"
        DataGridViewCellStyle165.NullValue = "0"
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO.DefaultCellStyle = DataGridViewCellStyle165
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO.HeaderText = "O.P. Produção"
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO.Name = "NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO"
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO.Width = 115
        Me.NR_QUANTIDADE_ORCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORCAMENTO.DataPropertyName = "NR_QUANTIDADE_ORCAMENTO"
        DataGridViewCellStyle166.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle166.Format = "N2"
        DataGridViewCellStyle166.NullValue = "0"
        Me.NR_QUANTIDADE_ORCAMENTO.DefaultCellStyle = DataGridViewCellStyle166
        Me.NR_QUANTIDADE_ORCAMENTO.HeaderText = "Orçamento"
        Me.NR_QUANTIDADE_ORCAMENTO.Name = "NR_QUANTIDADE_ORCAMENTO"
        Me.NR_QUANTIDADE_ORDEM_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_SERVICO.DataPropertyName = "NR_QUANTIDADE_ORDEM_SERVICO"
        DataGridViewCellStyle167.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle167.Format = "N2"
        DataGridViewCellStyle167.NullValue = Nothing
        Me.NR_QUANTIDADE_ORDEM_SERVICO.DefaultCellStyle = DataGridViewCellStyle167
        Me.NR_QUANTIDADE_ORDEM_SERVICO.HeaderText = "Or. Serviço"
        Me.NR_QUANTIDADE_ORDEM_SERVICO.Name = "NR_QUANTIDADE_ORDEM_SERVICO"
        Me.NR_QUANTIDADE_ORDEM_SERVICO_MATERIA_PRIMA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_SERVICO_MATERIA_PRIMA.DataPropertyName = "NR_QUANTIDADE_ORDEM_SERVICO_MATERIA_PRIMA"
        DataGridViewCellStyle168.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle168.Format = "N2"
        DataGridViewCellStyle168.NullValue = "0"
        Me.NR_QUANTIDADE_ORDEM_SERVICO_MATERIA_PRIMA.DefaultCellStyle = DataGridViewCellStyle168
        Me.NR_QUANTIDADE_ORDEM_SERVICO_MATERIA_PRIMA.HeaderText = "Or. Serv. M.P."
        Me.NR_QUANTIDADE_ORDEM_SERVICO_MATERIA_PRIMA.Name = "NR_QUANTIDADE_ORDEM_SERVICO_MATERIA_PRIMA"
        Me.NR_QUANTIDADE_ORDEM_SERVICO_MATERIA_PRIMA.Width = 115
        Me.NR_QUANTIDADE_ENTREGA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ENTREGA.DataPropertyName = "NR_QUANTIDADE_ENTREGA"
        DataGridViewCellStyle169.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle169.Format = "N2"
        DataGridViewCellStyle169.NullValue = "0"
        Me.NR_QUANTIDADE_ENTREGA.DefaultCellStyle = DataGridViewCellStyle169
        Me.NR_QUANTIDADE_ENTREGA.HeaderText = "Pend. Entrega Futura"
        Me.NR_QUANTIDADE_ENTREGA.Name = "NR_QUANTIDADE_ENTREGA"
        Me.NR_QUANTIDADE_ENTREGA.ReadOnly = True
        Me.NR_QUANTIDADE_ENTREGA.Width = 150
        Me.NR_QUANTIDADE_PEDIDOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_PEDIDOS.DataPropertyName = "NR_QUANTIDADE_PEDIDOS"
        DataGridViewCellStyle170.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle170.Format = "N2"
        DataGridViewCellStyle170.NullValue = "0"
        Me.NR_QUANTIDADE_PEDIDOS.DefaultCellStyle = DataGridViewCellStyle170
        Me.NR_QUANTIDADE_PEDIDOS.HeaderText = "Pedidos"
        Me.NR_QUANTIDADE_PEDIDOS.Name = "NR_QUANTIDADE_PEDIDOS"
        Me.NR_QUANTIDADE_PRE_VENDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_PRE_VENDA.DataPropertyName = "NR_QUANTIDADE_PRE_VENDA"
        DataGridViewCellStyle171.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle171.Format = "N2"
        DataGridViewCellStyle171.NullValue = "0"
        Me.NR_QUANTIDADE_PRE_VENDA.DefaultCellStyle = DataGridViewCellStyle171
        Me.NR_QUANTIDADE_PRE_VENDA.HeaderText = "Pré-Venda"
        Me.NR_QUANTIDADE_PRE_VENDA.Name = "NR_QUANTIDADE_PRE_VENDA"
        Me.NR_QUANTIDADE_REQUISICAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_REQUISICAO.DataPropertyName = "NR_QUANTIDADE_REQUISICAO"
        DataGridViewCellStyle172.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle172.Format = "N2"
        DataGridViewCellStyle172.NullValue = "0"
        Me.NR_QUANTIDADE_REQUISICAO.DefaultCellStyle = DataGridViewCellStyle172
        Me.NR_QUANTIDADE_REQUISICAO.HeaderText = "Req. Saída"
        Me.NR_QUANTIDADE_REQUISICAO.Name = "NR_QUANTIDADE_REQUISICAO"
        Me.NR_QUANTIDADE_TRANSFERENCIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_TRANSFERENCIA.DataPropertyName = "NR_QUANTIDADE_TRANSFERENCIA"
        DataGridViewCellStyle173.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle173.Format = "N2"
        DataGridViewCellStyle173.NullValue = "0"
        Me.NR_QUANTIDADE_TRANSFERENCIA.DefaultCellStyle = DataGridViewCellStyle173
        Me.NR_QUANTIDADE_TRANSFERENCIA.HeaderText = "Solic. Transf."
        Me.NR_QUANTIDADE_TRANSFERENCIA.Name = "NR_QUANTIDADE_TRANSFERENCIA"
        Me.NR_QUANTIDADE_TRANSFERENCIA.Width = 110
        Me.NR_QUANTIDADE_ALMOXARIFADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ALMOXARIFADO.DataPropertyName = "NR_QUANTIDADE_ALMOXARIFADO"
        DataGridViewCellStyle174.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle174.Format = "N2"
        DataGridViewCellStyle174.NullValue = "0"
        Me.NR_QUANTIDADE_ALMOXARIFADO.DefaultCellStyle = DataGridViewCellStyle174
        Me.NR_QUANTIDADE_ALMOXARIFADO.HeaderText = "Almox. Ded."
        Me.NR_QUANTIDADE_ALMOXARIFADO.Name = "NR_QUANTIDADE_ALMOXARIFADO"
        Me.NR_QUANTIDADE_VENDAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_VENDAS.DataPropertyName = "NR_QUANTIDADE_VENDAS"
        DataGridViewCellStyle175.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle175.Format = "N2"
        DataGridViewCellStyle175.NullValue = Nothing
        Me.NR_QUANTIDADE_VENDAS.DefaultCellStyle = DataGridViewCellStyle175
        Me.NR_QUANTIDADE_VENDAS.HeaderText = "Vendas"
        Me.NR_QUANTIDADE_VENDAS.Name = "NR_QUANTIDADE_VENDAS"
        Me.NR_QUANTIDADE_VENDAS.ReadOnly = True
        Me.NR_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_TOTAL.DataPropertyName = "NR_ESTOQUE_DISPONIVEL"
        DataGridViewCellStyle176.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle176.Format = "N2"
        DataGridViewCellStyle176.NullValue = "0"
        Me.NR_TOTAL.DefaultCellStyle = DataGridViewCellStyle176
        Me.NR_TOTAL.HeaderText = "Total"
        Me.NR_TOTAL.Name = "NR_TOTAL"
        Me.NR_INDICE_FILIAL.DataPropertyName = "NR_INDICE_FILIAL"
        Me.NR_INDICE_FILIAL.HeaderText = "NR_INDICE_FILIAL"
        Me.NR_INDICE_FILIAL.Name = "NR_INDICE_FILIAL"
        Me.NR_INDICE_FILIAL.Visible = False
        Me.NR_CPFCNPJ_FILIAL.DataPropertyName = "NR_CPFCNPJ_FILIAL"
        Me.NR_CPFCNPJ_FILIAL.HeaderText = "NR_CPFCNPJ_FILIAL"
        Me.NR_CPFCNPJ_FILIAL.Name = "NR_CPFCNPJ_FILIAL"
        Me.NR_CPFCNPJ_FILIAL.Visible = False
        Me.NR_ESTOQUE_MINIMO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_MINIMO.DataPropertyName = "NR_ESTOQUE_MINIMO"
        Me.NR_ESTOQUE_MINIMO.HeaderText = "NR_ESTOQUE_MINIMO"
        Me.NR_ESTOQUE_MINIMO.Name = "NR_ESTOQUE_MINIMO"
        Me.NR_ESTOQUE_MINIMO.Visible = False
        Me.NR_QUANTIDADE_VENDA_MES.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_VENDA_MES.DataPropertyName = "NR_QUANTIDADE_VENDA_MES"
        DataGridViewCellStyle177.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle177.Format = "N2"
        DataGridViewCellStyle177.NullValue = "0"
        Me.NR_QUANTIDADE_VENDA_MES.DefaultCellStyle = DataGridViewCellStyle177
        Me.NR_QUANTIDADE_VENDA_MES.HeaderText = "V.M."
        Me.NR_QUANTIDADE_VENDA_MES.Name = "NR_QUANTIDADE_VENDA_MES"
        Me.NR_QUANTIDADE_VENDA_ANO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_VENDA_ANO.DataPropertyName = "NR_QUANTIDADE_VENDA_ANO"
        DataGridViewCellStyle178.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle178.Format = "N2"
        DataGridViewCellStyle178.NullValue = "0"
        Me.NR_QUANTIDADE_VENDA_ANO.DefaultCellStyle = DataGridViewCellStyle178
        Me.NR_QUANTIDADE_VENDA_ANO.HeaderText = "V.A."
        Me.NR_QUANTIDADE_VENDA_ANO.Name = "NR_QUANTIDADE_VENDA_ANO"
        Me.NR_QUANTIDADE_FATURADO_ANO_PASSADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_FATURADO_ANO_PASSADO.DataPropertyName = "NR_QUANTIDADE_FATURADO_ANO_PASSADO"
        DataGridViewCellStyle179.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle179.Format = "N2"
        Me.NR_QUANTIDADE_FATURADO_ANO_PASSADO.DefaultCellStyle = DataGridViewCellStyle179
        Me.NR_QUANTIDADE_FATURADO_ANO_PASSADO.HeaderText = "V.A.A"
        Me.NR_QUANTIDADE_FATURADO_ANO_PASSADO.Name = "NR_QUANTIDADE_FATURADO_ANO_PASSADO"
        Me.NR_QUANTIDADE_FATURADO_ANO_PASSADO.ReadOnly = True
        Me.CD_TIPO_ITEM_ESTOQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_TIPO_ITEM_ESTOQUE.DataPropertyName = "CD_TIPO_ITEM"
        Me.CD_TIPO_ITEM_ESTOQUE.HeaderText = "CD_TIPO_ITEM"
        Me.CD_TIPO_ITEM_ESTOQUE.Name = "CD_TIPO_ITEM_ESTOQUE"
        Me.CD_TIPO_ITEM_ESTOQUE.Visible = False
        '
        'frm_Consulta_Estoque
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1344, 741)
        Me.Controls.Add(Me.scPrincipal)
        Me.Controls.Add(Me.nav_Bar)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Consulta_Estoque"
        Me.Tag = "3"
        Me.Text = "Consulta Estoque"
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar.ResumeLayout(False)
        Me.nav_Bar.PerformLayout()
        Me.Panel75.ResumeLayout(False)
        Me.Panel75.PerformLayout()
        Me.Panel74.ResumeLayout(False)
        Me.Panel74.PerformLayout()
        Me.tab_Principal.ResumeLayout(False)
        Me.tab_Estoque.ResumeLayout(False)
        Me.tab_Estoque.PerformLayout()
        CType(Me.dgv_Estoque, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Caracteristicas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Estoque_Totais, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Genericos.ResumeLayout(False)
        CType(Me.dgv_Genericos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Agregados.ResumeLayout(False)
        CType(Me.dgv_Agregados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Series.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgv_Series, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvDetalhamentoMovimentacaoSeries, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Lotes.ResumeLayout(False)
        CType(Me.dgv_Lotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Localizacao_Estoque.ResumeLayout(False)
        CType(Me.dgv_Localizacao_Estoque_Filial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Codigo_Identificacao.ResumeLayout(False)
        CType(Me.dgv_Codigos_Identificacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Almoxarifado.ResumeLayout(False)
        CType(Me.dgv_Almoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Tabela_Preco.ResumeLayout(False)
        CType(Me.dgv_Tabela_Preco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Foto_Produto.ResumeLayout(False)
        CType(Me.pic_Produto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Pesquisa_Foto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_VlVenda_Indice_Pagamento.ResumeLayout(False)
        CType(Me.dgv_VlVenda_Indice_Pagamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Ordens_Compra.ResumeLayout(False)
        CType(Me.dgv_OrdensDeCompra, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scPrincipal.Panel1.ResumeLayout(False)
        Me.scPrincipal.Panel2.ResumeLayout(False)
        CType(Me.scPrincipal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scPrincipal.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel20.ResumeLayout(False)
        Me.Panel20.PerformLayout()
        Me.pnlNumeroSerie.ResumeLayout(False)
        Me.pnlNumeroSerie.PerformLayout()
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        Me.Panel17.ResumeLayout(False)
        Me.Panel17.PerformLayout()
        Me.Panel16.ResumeLayout(False)
        Me.Panel16.PerformLayout()
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.pnl_FrPagto.ResumeLayout(False)
        Me.pnl_FrPagto.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
