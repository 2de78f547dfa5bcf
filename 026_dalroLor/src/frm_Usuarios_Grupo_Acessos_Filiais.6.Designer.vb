Partial Public Class frm_Usuarios_Grupo_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        '
        'btn_Filial_Permissao
        '
        Me.btn_Filial_Permissao.UseVisualStyleBackColor = True
        '
        'CD_FORMULARIO
        '
        Me.CD_FORMULARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FORMULARIO.DataPropertyName = "CD_FORMULARIO"
        Me.CD_FORMULARIO.HeaderText = "Cód."
        Me.CD_FORMULARIO.Name = "CD_FORMULARIO"
        Me.CD_FORMULARIO.ReadOnly = True
        Me.CD_FORMULARIO.Width = 65
        '
        'DS_FORMULARIO
        '
        Me.DS_FORMULARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_FORMULARIO.DataPropertyName = "DS_FORMULARIO"
        Me.DS_FORMULARIO.HeaderText = "Formulário"
        Me.DS_FORMULARIO.Name = "DS_FORMULARIO"
        Me.DS_FORMULARIO.ReadOnly = True
        '
        'X_ACESSO
        '
        Me.X_ACESSO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_ACESSO.DataPropertyName = "X_ACESSO"
        Me.X_ACESSO.HeaderText = "Acesso"
        Me.X_ACESSO.Name = "X_ACESSO"
        Me.X_ACESSO.Width = 75
        '
        'X_VISUALIZAR
        '
        Me.X_VISUALIZAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_VISUALIZAR.DataPropertyName = "X_VISUALIZAR"
        Me.X_VISUALIZAR.HeaderText = "Visualizar"
        Me.X_VISUALIZAR.Name = "X_VISUALIZAR"
        Me.X_VISUALIZAR.Width = 75
        '
        'X_INCLUIR
        '
        Me.X_INCLUIR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_INCLUIR.DataPropertyName = "X_INCLUIR"
        Me.X_INCLUIR.HeaderText = "Incluir"
        Me.X_INCLUIR.Name = "X_INCLUIR"
        Me.X_INCLUIR.Width = 75
        '
        'X_ALTERAR
        '
        Me.X_ALTERAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_ALTERAR.DataPropertyName = "X_ALTERAR"
        Me.X_ALTERAR.HeaderText = "Alterar"
        Me.X_ALTERAR.Name = "X_ALTERAR"
        Me.X_ALTERAR.Width = 75
        '
        'X_EXCLUIR
        '
        Me.X_EXCLUIR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_EXCLUIR.DataPropertyName = "X_EXCLUIR"
        Me.X_EXCLUIR.HeaderText = "Excluir"
        Me.X_EXCLUIR.Name = "X_EXCLUIR"
        Me.X_EXCLUIR.Width = 75
        '
        'X_METODO
        '
        Me.X_METODO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_METODO.DataPropertyName = "X_METODO"
        Me.X_METODO.HeaderText = "Método"
        Me.X_METODO.Name = "X_METODO"
        Me.X_METODO.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.X_METODO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.X_METODO.Width = 60
        '
        'X_OCULTA_PESQUISA
        '
        Me.X_OCULTA_PESQUISA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_OCULTA_PESQUISA.DataPropertyName = "X_OCULTA_PESQUISA"
        Me.X_OCULTA_PESQUISA.HeaderText = "Oculta Pesq."
        Me.X_OCULTA_PESQUISA.Name = "X_OCULTA_PESQUISA"
        Me.X_OCULTA_PESQUISA.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.X_OCULTA_PESQUISA.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column1.DataPropertyName = "CD_CAMPO"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle2
        Me.Column1.HeaderText = "Pesq."
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 40
        '
        'X_HABILITA_CAMPOS_FATURAMENTO
        '
        Me.X_HABILITA_CAMPOS_FATURAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_HABILITA_CAMPOS_FATURAMENTO.DataPropertyName = "X_HABILITA_CAMPOS"
        Me.X_HABILITA_CAMPOS_FATURAMENTO.HeaderText = "Hab. Campos"
        Me.X_HABILITA_CAMPOS_FATURAMENTO.Name = "X_HABILITA_CAMPOS_FATURAMENTO"
        Me.X_HABILITA_CAMPOS_FATURAMENTO.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.X_HABILITA_CAMPOS_FATURAMENTO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.X_HABILITA_CAMPOS_FATURAMENTO.Width = 95
        '
        'NR_DIAS_ALTERAR_DADOS_FATURAMENTO
        '
        Me.NR_DIAS_ALTERAR_DADOS_FATURAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DIAS_ALTERAR_DADOS_FATURAMENTO.DataPropertyName = "NR_DIAS_ALTERAR_DADOS"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DIAS_ALTERAR_DADOS_FATURAMENTO.DefaultCellStyle = DataGridViewCellStyle8
        Me.NR_DIAS_ALTERAR_DADOS_FATURAMENTO.HeaderText = "Dias Alt."
        Me.NR_DIAS_ALTERAR_DADOS_FATURAMENTO.Name = "NR_DIAS_ALTERAR_DADOS_FATURAMENTO"
        Me.NR_DIAS_ALTERAR_DADOS_FATURAMENTO.ToolTipText = "Número de Dias Permitido para Alteração de Dados"
        Me.NR_DIAS_ALTERAR_DADOS_FATURAMENTO.Width = 75
        '
        'DS_CAMPO_ORDENAR_FATURAMENTO
        '
        Me.DS_CAMPO_ORDENAR_FATURAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CAMPO_ORDENAR_FATURAMENTO.DataPropertyName = "DS_CAMPO_ORDENAR"
        Me.DS_CAMPO_ORDENAR_FATURAMENTO.HeaderText = "Campo Ordenar"
        Me.DS_CAMPO_ORDENAR_FATURAMENTO.Name = "DS_CAMPO_ORDENAR_FATURAMENTO"
        Me.DS_CAMPO_ORDENAR_FATURAMENTO.Width = 150
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "CD_FORMULARIO"
        Me.DataGridViewTextBoxColumn1.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 65
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "DS_FORMULARIO"
        Me.DataGridViewTextBoxColumn2.HeaderText = "Formulário"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn1.DataPropertyName = "X_ACESSO"
        Me.DataGridViewCheckBoxColumn1.HeaderText = "Acesso"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Width = 75
        '
        'DataGridViewCheckBoxColumn2
        '
        Me.DataGridViewCheckBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn2.DataPropertyName = "X_VISUALIZAR"
        Me.DataGridViewCheckBoxColumn2.HeaderText = "Visualizar"
        Me.DataGridViewCheckBoxColumn2.Name = "DataGridViewCheckBoxColumn2"
        Me.DataGridViewCheckBoxColumn2.Width = 75
        '
        'DataGridViewCheckBoxColumn3
        '
        Me.DataGridViewCheckBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn3.DataPropertyName = "X_INCLUIR"
        Me.DataGridViewCheckBoxColumn3.HeaderText = "Incluir"
        Me.DataGridViewCheckBoxColumn3.Name = "DataGridViewCheckBoxColumn3"
        Me.DataGridViewCheckBoxColumn3.Width = 75
        '
        'DataGridViewCheckBoxColumn4
        '
        Me.DataGridViewCheckBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn4.DataPropertyName = "X_ALTERAR"
        Me.DataGridViewCheckBoxColumn4.HeaderText = "Alterar"
        Me.DataGridViewCheckBoxColumn4.Name = "DataGridViewCheckBoxColumn4"
        Me.DataGridViewCheckBoxColumn4.Width = 75
        '
        'DataGridViewCheckBoxColumn5
        '
        Me.DataGridViewCheckBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn5.DataPropertyName = "X_EXCLUIR"
        Me.DataGridViewCheckBoxColumn5.HeaderText = "Excluir"
        Me.DataGridViewCheckBoxColumn5.Name = "DataGridViewCheckBoxColumn5"
        Me.DataGridViewCheckBoxColumn5.Width = 75
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column2.DataPropertyName = "X_METODO"
        Me.Column2.HeaderText = "Método"
        Me.Column2.Name = "Column2"
        Me.Column2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column2.Width = 60
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column3.DataPropertyName = "X_OCULTA_PESQUISA"
        Me.Column3.HeaderText = "Oculta Pesq."
        Me.Column3.Name = "Column3"
        Me.Column3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Column4
        '
        Me.Column4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column4.DataPropertyName = "CD_CAMPO"
        Me.Column4.HeaderText = "Pesq."
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 40
        '
        'X_HABILITA_CAMPOS_FINANCEIRO
        '
        Me.X_HABILITA_CAMPOS_FINANCEIRO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_HABILITA_CAMPOS_FINANCEIRO.DataPropertyName = "X_HABILITA_CAMPOS"
        Me.X_HABILITA_CAMPOS_FINANCEIRO.HeaderText = "Hab. Campos"
        Me.X_HABILITA_CAMPOS_FINANCEIRO.Name = "X_HABILITA_CAMPOS_FINANCEIRO"
        Me.X_HABILITA_CAMPOS_FINANCEIRO.Width = 95
        '
        'NR_DIAS_ALTERAR_DADOS_FINANCEIRO
        '
        Me.NR_DIAS_ALTERAR_DADOS_FINANCEIRO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DIAS_ALTERAR_DADOS_FINANCEIRO.DataPropertyName = "NR_DIAS_ALTERAR_DADOS"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DIAS_ALTERAR_DADOS_FINANCEIRO.DefaultCellStyle = DataGridViewCellStyle11
        Me.NR_DIAS_ALTERAR_DADOS_FINANCEIRO.HeaderText = "Dias Alt."
        Me.NR_DIAS_ALTERAR_DADOS_FINANCEIRO.Name = "NR_DIAS_ALTERAR_DADOS_FINANCEIRO"
        Me.NR_DIAS_ALTERAR_DADOS_FINANCEIRO.ToolTipText = "Número de Dias Permitido para Alteração de Dados"
        Me.NR_DIAS_ALTERAR_DADOS_FINANCEIRO.Width = 70
        '
        'DS_CAMPO_ORDENAR_FINANCEIRO
        '
        Me.DS_CAMPO_ORDENAR_FINANCEIRO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CAMPO_ORDENAR_FINANCEIRO.DataPropertyName = "DS_CAMPO_ORDENAR"
        Me.DS_CAMPO_ORDENAR_FINANCEIRO.HeaderText = "Campo Ordenar"
        Me.DS_CAMPO_ORDENAR_FINANCEIRO.Name = "DS_CAMPO_ORDENAR_FINANCEIRO"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "CD_FORMULARIO"
        Me.DataGridViewTextBoxColumn3.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Width = 65
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "DS_FORMULARIO"
        Me.DataGridViewTextBoxColumn4.HeaderText = "Formulário"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn6
        '
        Me.DataGridViewCheckBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn6.DataPropertyName = "X_ACESSO"
        Me.DataGridViewCheckBoxColumn6.HeaderText = "Acesso"
        Me.DataGridViewCheckBoxColumn6.Name = "DataGridViewCheckBoxColumn6"
        Me.DataGridViewCheckBoxColumn6.Width = 75
        '
        'DataGridViewCheckBoxColumn7
        '
        Me.DataGridViewCheckBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn7.DataPropertyName = "X_VISUALIZAR"
        Me.DataGridViewCheckBoxColumn7.HeaderText = "Visualizar"
        Me.DataGridViewCheckBoxColumn7.Name = "DataGridViewCheckBoxColumn7"
        Me.DataGridViewCheckBoxColumn7.Width = 75
        '
        'DataGridViewCheckBoxColumn8
        '
        Me.DataGridViewCheckBoxColumn8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn8.DataPropertyName = "X_INCLUIR"
        Me.DataGridViewCheckBoxColumn8.HeaderText = "Incluir"
        Me.DataGridViewCheckBoxColumn8.Name = "DataGridViewCheckBoxColumn8"
        Me.DataGridViewCheckBoxColumn8.Width = 75
        '
        'DataGridViewCheckBoxColumn9
        '
        Me.DataGridViewCheckBoxColumn9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn9.DataPropertyName = "X_ALTERAR"
        Me.DataGridViewCheckBoxColumn9.HeaderText = "Alterar"
        Me.DataGridViewCheckBoxColumn9.Name = "DataGridViewCheckBoxColumn9"
        Me.DataGridViewCheckBoxColumn9.Width = 75
        '
        'DataGridViewCheckBoxColumn10
        '
        Me.DataGridViewCheckBoxColumn10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn10.DataPropertyName = "X_EXCLUIR"
        Me.DataGridViewCheckBoxColumn10.HeaderText = "Excluir"
        Me.DataGridViewCheckBoxColumn10.Name = "DataGridViewCheckBoxColumn10"
        Me.DataGridViewCheckBoxColumn10.Width = 75
        '
        'Column5
        '
        Me.Column5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column5.DataPropertyName = "X_METODO"
        Me.Column5.HeaderText = "Método"
        Me.Column5.Name = "Column5"
        Me.Column5.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column5.Width = 60
        '
        'Column6
        '
        Me.Column6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column6.DataPropertyName = "X_OCULTA_PESQUISA"
        Me.Column6.HeaderText = "Oculta Pesq."
        Me.Column6.Name = "Column6"
        Me.Column6.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Column7
        '
        Me.Column7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column7.DataPropertyName = "CD_CAMPO"
        Me.Column7.HeaderText = "Pesq."
        Me.Column7.Name = "Column7"
        Me.Column7.Width = 40
        '
        'X_HABILITA_CAMPOS_ESTOQUE
        '
        Me.X_HABILITA_CAMPOS_ESTOQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_HABILITA_CAMPOS_ESTOQUE.DataPropertyName = "X_HABILITA_CAMPOS"
        Me.X_HABILITA_CAMPOS_ESTOQUE.HeaderText = "Hab. Campos"
        Me.X_HABILITA_CAMPOS_ESTOQUE.Name = "X_HABILITA_CAMPOS_ESTOQUE"
        Me.X_HABILITA_CAMPOS_ESTOQUE.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.X_HABILITA_CAMPOS_ESTOQUE.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.X_HABILITA_CAMPOS_ESTOQUE.Width = 95
        '
        'NR_DIAS_ALTERAR_DADOS_ESTOQUE
        '
        Me.NR_DIAS_ALTERAR_DADOS_ESTOQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DIAS_ALTERAR_DADOS_ESTOQUE.DataPropertyName = "NR_DIAS_ALTERAR_DADOS"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DIAS_ALTERAR_DADOS_ESTOQUE.DefaultCellStyle = DataGridViewCellStyle9
        Me.NR_DIAS_ALTERAR_DADOS_ESTOQUE.HeaderText = "Dias Alt."
        Me.NR_DIAS_ALTERAR_DADOS_ESTOQUE.Name = "NR_DIAS_ALTERAR_DADOS_ESTOQUE"
        Me.NR_DIAS_ALTERAR_DADOS_ESTOQUE.ToolTipText = "Número de Dias Permitido para Alteração de Dados"
        Me.NR_DIAS_ALTERAR_DADOS_ESTOQUE.Width = 70
        '
        'DS_CAMPO_ORDENAR_ESTOQUE
        '
        Me.DS_CAMPO_ORDENAR_ESTOQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CAMPO_ORDENAR_ESTOQUE.DataPropertyName = "DS_CAMPO_ORDENAR"
        Me.DS_CAMPO_ORDENAR_ESTOQUE.HeaderText = "Campo Ordenar"
        Me.DS_CAMPO_ORDENAR_ESTOQUE.Name = "DS_CAMPO_ORDENAR_ESTOQUE"
        Me.DS_CAMPO_ORDENAR_ESTOQUE.Width = 150
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "CD_FORMULARIO"
        Me.DataGridViewTextBoxColumn5.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 65
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "DS_FORMULARIO"
        Me.DataGridViewTextBoxColumn6.HeaderText = "Formulário"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn11
        '
        Me.DataGridViewCheckBoxColumn11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn11.DataPropertyName = "X_ACESSO"
        Me.DataGridViewCheckBoxColumn11.HeaderText = "Acesso"
        Me.DataGridViewCheckBoxColumn11.Name = "DataGridViewCheckBoxColumn11"
        Me.DataGridViewCheckBoxColumn11.Width = 75
        '
        'DataGridViewCheckBoxColumn12
        '
        Me.DataGridViewCheckBoxColumn12.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn12.DataPropertyName = "X_VISUALIZAR"
        Me.DataGridViewCheckBoxColumn12.HeaderText = "Visualizar"
        Me.DataGridViewCheckBoxColumn12.Name = "DataGridViewCheckBoxColumn12"
        Me.DataGridViewCheckBoxColumn12.Width = 75
        '
        'DataGridViewCheckBoxColumn13
        '
        Me.DataGridViewCheckBoxColumn13.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn13.DataPropertyName = "X_INCLUIR"
        Me.DataGridViewCheckBoxColumn13.HeaderText = "Incluir"
        Me.DataGridViewCheckBoxColumn13.Name = "DataGridViewCheckBoxColumn13"
        Me.DataGridViewCheckBoxColumn13.Width = 75
        '
        'DataGridViewCheckBoxColumn14
        '
        Me.DataGridViewCheckBoxColumn14.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn14.DataPropertyName = "X_ALTERAR"
        Me.DataGridViewCheckBoxColumn14.HeaderText = "Alterar"
        Me.DataGridViewCheckBoxColumn14.Name = "DataGridViewCheckBoxColumn14"
        Me.DataGridViewCheckBoxColumn14.Width = 75
        '
        'DataGridViewCheckBoxColumn15
        '
        Me.DataGridViewCheckBoxColumn15.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn15.DataPropertyName = "X_EXCLUIR"
        Me.DataGridViewCheckBoxColumn15.HeaderText = "Excluir"
        Me.DataGridViewCheckBoxColumn15.Name = "DataGridViewCheckBoxColumn15"
        Me.DataGridViewCheckBoxColumn15.Width = 75
        '
        'Column8
        '
        Me.Column8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column8.DataPropertyName = "X_METODO"
        Me.Column8.HeaderText = "Método"
        Me.Column8.Name = "Column8"
        Me.Column8.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column8.Width = 60
        '
        'Column9
        '
        Me.Column9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column9.DataPropertyName = "X_OCULTA_PESQUISA"
        Me.Column9.HeaderText = "Oculta Pesq."
        Me.Column9.Name = "Column9"
        Me.Column9.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Column10
        '
        Me.Column10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column10.DataPropertyName = "CD_CAMPO"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column10.DefaultCellStyle = DataGridViewCellStyle10
        Me.Column10.HeaderText = "Pesq."
        Me.Column10.Name = "Column10"
        Me.Column10.Width = 40
        '
        'X_HABILITA_CAMPOS_COMPRAS
        '
        Me.X_HABILITA_CAMPOS_COMPRAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_HABILITA_CAMPOS_COMPRAS.DataPropertyName = "X_HABILITA_CAMPOS"
        Me.X_HABILITA_CAMPOS_COMPRAS.HeaderText = "Hab. Campos"
        Me.X_HABILITA_CAMPOS_COMPRAS.Name = "X_HABILITA_CAMPOS_COMPRAS"
        Me.X_HABILITA_CAMPOS_COMPRAS.Width = 95
        '
        'NR_DIAS_ALTERAR_DADOS_COMPRA
        '
        Me.NR_DIAS_ALTERAR_DADOS_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DIAS_ALTERAR_DADOS_COMPRA.DataPropertyName = "NR_DIAS_ALTERAR_DADOS"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DIAS_ALTERAR_DADOS_COMPRA.DefaultCellStyle = DataGridViewCellStyle3
        Me.NR_DIAS_ALTERAR_DADOS_COMPRA.HeaderText = "Dias Alt."
        Me.NR_DIAS_ALTERAR_DADOS_COMPRA.Name = "NR_DIAS_ALTERAR_DADOS_COMPRA"
        Me.NR_DIAS_ALTERAR_DADOS_COMPRA.ToolTipText = "Número de Dias Permitido para Alteração de Dados"
        Me.NR_DIAS_ALTERAR_DADOS_COMPRA.Width = 70
        '
        'DS_CAMPO_ORDENAR_COMPRAS
        '
        Me.DS_CAMPO_ORDENAR_COMPRAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CAMPO_ORDENAR_COMPRAS.DataPropertyName = "DS_CAMPO_ORDENAR"
        Me.DS_CAMPO_ORDENAR_COMPRAS.HeaderText = "Campo Ordenar"
        Me.DS_CAMPO_ORDENAR_COMPRAS.Name = "DS_CAMPO_ORDENAR_COMPRAS"
        Me.DS_CAMPO_ORDENAR_COMPRAS.Width = 150
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "CD_FORMULARIO"
        Me.DataGridViewTextBoxColumn7.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Width = 65
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "DS_FORMULARIO"
        Me.DataGridViewTextBoxColumn8.HeaderText = "Formulário"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn16
        '
        Me.DataGridViewCheckBoxColumn16.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn16.DataPropertyName = "X_ACESSO"
        Me.DataGridViewCheckBoxColumn16.HeaderText = "Acesso"
        Me.DataGridViewCheckBoxColumn16.Name = "DataGridViewCheckBoxColumn16"
        Me.DataGridViewCheckBoxColumn16.Width = 75
        '
        'DataGridViewCheckBoxColumn17
        '
        Me.DataGridViewCheckBoxColumn17.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn17.DataPropertyName = "X_VISUALIZAR"
        Me.DataGridViewCheckBoxColumn17.HeaderText = "Visualizar"
        Me.DataGridViewCheckBoxColumn17.Name = "DataGridViewCheckBoxColumn17"
        Me.DataGridViewCheckBoxColumn17.Width = 75
        '
        'DataGridViewCheckBoxColumn18
        '
        Me.DataGridViewCheckBoxColumn18.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn18.DataPropertyName = "X_INCLUIR"
        Me.DataGridViewCheckBoxColumn18.HeaderText = "Incluir"
        Me.DataGridViewCheckBoxColumn18.Name = "DataGridViewCheckBoxColumn18"
        Me.DataGridViewCheckBoxColumn18.Width = 75
        '
        'DataGridViewCheckBoxColumn19
        '
        Me.DataGridViewCheckBoxColumn19.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn19.DataPropertyName = "X_ALTERAR"
        Me.DataGridViewCheckBoxColumn19.HeaderText = "Alterar"
        Me.DataGridViewCheckBoxColumn19.Name = "DataGridViewCheckBoxColumn19"
        Me.DataGridViewCheckBoxColumn19.Width = 75
        '
        'DataGridViewCheckBoxColumn20
        '
        Me.DataGridViewCheckBoxColumn20.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn20.DataPropertyName = "X_EXCLUIR"
        Me.DataGridViewCheckBoxColumn20.HeaderText = "Excluir"
        Me.DataGridViewCheckBoxColumn20.Name = "DataGridViewCheckBoxColumn20"
        Me.DataGridViewCheckBoxColumn20.Width = 75
        '
        'Column11
        '
        Me.Column11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column11.DataPropertyName = "X_METODO"
        Me.Column11.HeaderText = "Método"
        Me.Column11.Name = "Column11"
        Me.Column11.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column11.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column11.Width = 60
        '
        'Column12
        '
        Me.Column12.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column12.DataPropertyName = "X_OCULTA_PESQUISA"
        Me.Column12.HeaderText = "Oculta Pesq."
        Me.Column12.Name = "Column12"
        Me.Column12.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column12.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Column13
        '
        Me.Column13.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column13.DataPropertyName = "CD_CAMPO"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column13.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column13.HeaderText = "Pesq."
        Me.Column13.Name = "Column13"
        Me.Column13.Width = 40
        '
        'X_HABILITA_CAMPOS_GERENCIADOR
        '
        Me.X_HABILITA_CAMPOS_GERENCIADOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_HABILITA_CAMPOS_GERENCIADOR.DataPropertyName = "X_HABILITA_CAMPOS"
        Me.X_HABILITA_CAMPOS_GERENCIADOR.HeaderText = "Hab. Campos"
        Me.X_HABILITA_CAMPOS_GERENCIADOR.Name = "X_HABILITA_CAMPOS_GERENCIADOR"
        Me.X_HABILITA_CAMPOS_GERENCIADOR.Width = 95
        '
        'NR_DIAS_ALTERAR_DADOS_EMPRESA
        '
        Me.NR_DIAS_ALTERAR_DADOS_EMPRESA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DIAS_ALTERAR_DADOS_EMPRESA.DataPropertyName = "NR_DIAS_ALTERAR_DADOS"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DIAS_ALTERAR_DADOS_EMPRESA.DefaultCellStyle = DataGridViewCellStyle7
        Me.NR_DIAS_ALTERAR_DADOS_EMPRESA.HeaderText = "Dias Alt."
        Me.NR_DIAS_ALTERAR_DADOS_EMPRESA.Name = "NR_DIAS_ALTERAR_DADOS_EMPRESA"
        Me.NR_DIAS_ALTERAR_DADOS_EMPRESA.ToolTipText = "Número de Dias Permitido para Alteração de Dados"
        Me.NR_DIAS_ALTERAR_DADOS_EMPRESA.Width = 70
        '
        'DS_CAMPO_ORDENAR_EMPRESA
        '
        Me.DS_CAMPO_ORDENAR_EMPRESA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CAMPO_ORDENAR_EMPRESA.DataPropertyName = "DS_CAMPO_ORDENAR"
        Me.DS_CAMPO_ORDENAR_EMPRESA.HeaderText = "Campo Ordenar"
        Me.DS_CAMPO_ORDENAR_EMPRESA.Name = "DS_CAMPO_ORDENAR_EMPRESA"
        Me.DS_CAMPO_ORDENAR_EMPRESA.Width = 150
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn9.DataPropertyName = "CD_FORMULARIO"
        Me.DataGridViewTextBoxColumn9.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Width = 65
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn10.DataPropertyName = "DS_FORMULARIO"
        Me.DataGridViewTextBoxColumn10.HeaderText = "Formulário"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn21
        '
        Me.DataGridViewCheckBoxColumn21.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn21.DataPropertyName = "X_ACESSO"
        Me.DataGridViewCheckBoxColumn21.HeaderText = "Acesso"
        Me.DataGridViewCheckBoxColumn21.Name = "DataGridViewCheckBoxColumn21"
        Me.DataGridViewCheckBoxColumn21.Width = 75
        '
        'DataGridViewCheckBoxColumn22
        '
        Me.DataGridViewCheckBoxColumn22.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn22.DataPropertyName = "X_VISUALIZAR"
        Me.DataGridViewCheckBoxColumn22.HeaderText = "Visualizar"
        Me.DataGridViewCheckBoxColumn22.Name = "DataGridViewCheckBoxColumn22"
        Me.DataGridViewCheckBoxColumn22.Width = 75
        '
        'DataGridViewCheckBoxColumn23
        '
        Me.DataGridViewCheckBoxColumn23.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn23.DataPropertyName = "X_INCLUIR"
        Me.DataGridViewCheckBoxColumn23.HeaderText = "Incluir"
        Me.DataGridViewCheckBoxColumn23.Name = "DataGridViewCheckBoxColumn23"
        Me.DataGridViewCheckBoxColumn23.Width = 75
        '
        'DataGridViewCheckBoxColumn24
        '
        Me.DataGridViewCheckBoxColumn24.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn24.DataPropertyName = "X_ALTERAR"
        Me.DataGridViewCheckBoxColumn24.HeaderText = "Alterar"
        Me.DataGridViewCheckBoxColumn24.Name = "DataGridViewCheckBoxColumn24"
        Me.DataGridViewCheckBoxColumn24.Width = 75
        '
        'DataGridViewCheckBoxColumn25
        '
        Me.DataGridViewCheckBoxColumn25.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn25.DataPropertyName = "X_EXCLUIR"
        Me.DataGridViewCheckBoxColumn25.HeaderText = "Excluir"
        Me.DataGridViewCheckBoxColumn25.Name = "DataGridViewCheckBoxColumn25"
        Me.DataGridViewCheckBoxColumn25.Width = 75
        '
        'Column14
        '
        Me.Column14.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column14.DataPropertyName = "X_METODO"
        Me.Column14.HeaderText = "Método"
        Me.Column14.Name = "Column14"
        Me.Column14.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column14.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column14.Width = 60
        '
        'Column15
        '
        Me.Column15.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column15.DataPropertyName = "X_OCULTA_PESQUISA"
        Me.Column15.HeaderText = "Oculta Pesq."
        Me.Column15.Name = "Column15"
        Me.Column15.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column15.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Column16
        '
        Me.Column16.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column16.DataPropertyName = "CD_CAMPO"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column16.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column16.HeaderText = "Pesq."
        Me.Column16.Name = "Column16"
        Me.Column16.Width = 40
        '
        'X_HABILITA_CAMPOS_CONTABILIDADE
        '
        Me.X_HABILITA_CAMPOS_CONTABILIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_HABILITA_CAMPOS_CONTABILIDADE.DataPropertyName = "X_HABILITA_CAMPOS"
        Me.X_HABILITA_CAMPOS_CONTABILIDADE.HeaderText = "Hab. Campos"
        Me.X_HABILITA_CAMPOS_CONTABILIDADE.Name = "X_HABILITA_CAMPOS_CONTABILIDADE"
        Me.X_HABILITA_CAMPOS_CONTABILIDADE.Width = 95
        '
        'NR_DIAS_ALTERAR_DADOS_CONTABILIDADE
        '
        Me.NR_DIAS_ALTERAR_DADOS_CONTABILIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DIAS_ALTERAR_DADOS_CONTABILIDADE.DataPropertyName = "NR_DIAS_ALTERAR_DADOS"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DIAS_ALTERAR_DADOS_CONTABILIDADE.DefaultCellStyle = DataGridViewCellStyle6
        Me.NR_DIAS_ALTERAR_DADOS_CONTABILIDADE.HeaderText = "Dias Alt."
        Me.NR_DIAS_ALTERAR_DADOS_CONTABILIDADE.Name = "NR_DIAS_ALTERAR_DADOS_CONTABILIDADE"
        Me.NR_DIAS_ALTERAR_DADOS_CONTABILIDADE.ToolTipText = "Número de Dias Permitido para Alteração de Dados"
        Me.NR_DIAS_ALTERAR_DADOS_CONTABILIDADE.Width = 70
        '
        'DS_CAMPO_ORDENAR_CONTABILIDADE
        '
        Me.DS_CAMPO_ORDENAR_CONTABILIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CAMPO_ORDENAR_CONTABILIDADE.DataPropertyName = "DS_CAMPO_ORDENAR"
        Me.DS_CAMPO_ORDENAR_CONTABILIDADE.HeaderText = "Campo Ordenar"
        Me.DS_CAMPO_ORDENAR_CONTABILIDADE.Name = "DS_CAMPO_ORDENAR_CONTABILIDADE"
        Me.DS_CAMPO_ORDENAR_CONTABILIDADE.Width = 150
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn11.DataPropertyName = "CD_FORMULARIO"
        Me.DataGridViewTextBoxColumn11.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.Width = 65
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn12.DataPropertyName = "DS_FORMULARIO"
        Me.DataGridViewTextBoxColumn12.HeaderText = "Formulário"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn26
        '
        Me.DataGridViewCheckBoxColumn26.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn26.DataPropertyName = "X_ACESSO"
        Me.DataGridViewCheckBoxColumn26.HeaderText = "Acesso"
        Me.DataGridViewCheckBoxColumn26.Name = "DataGridViewCheckBoxColumn26"
        Me.DataGridViewCheckBoxColumn26.Width = 75
        '
        'DataGridViewCheckBoxColumn27
        '
        Me.DataGridViewCheckBoxColumn27.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn27.DataPropertyName = "X_VISUALIZAR"
        Me.DataGridViewCheckBoxColumn27.HeaderText = "Visualizar"
        Me.DataGridViewCheckBoxColumn27.Name = "DataGridViewCheckBoxColumn27"
        Me.DataGridViewCheckBoxColumn27.Width = 75
        '
        'DataGridViewCheckBoxColumn28
        '
        Me.DataGridViewCheckBoxColumn28.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn28.DataPropertyName = "X_INCLUIR"
        Me.DataGridViewCheckBoxColumn28.HeaderText = "Incluir"
        Me.DataGridViewCheckBoxColumn28.Name = "DataGridViewCheckBoxColumn28"
        Me.DataGridViewCheckBoxColumn28.Width = 75
        '
        'DataGridViewCheckBoxColumn29
        '
        Me.DataGridViewCheckBoxColumn29.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn29.DataPropertyName = "X_ALTERAR"
        Me.DataGridViewCheckBoxColumn29.HeaderText = "Alterar"
        Me.DataGridViewCheckBoxColumn29.Name = "DataGridViewCheckBoxColumn29"
        Me.DataGridViewCheckBoxColumn29.Width = 75
        '
        'DataGridViewCheckBoxColumn30
        '
        Me.DataGridViewCheckBoxColumn30.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn30.DataPropertyName = "X_EXCLUIR"
        Me.DataGridViewCheckBoxColumn30.HeaderText = "Excluir"
        Me.DataGridViewCheckBoxColumn30.Name = "DataGridViewCheckBoxColumn30"
        Me.DataGridViewCheckBoxColumn30.Width = 75
        '
        'Column17
        '
        Me.Column17.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column17.DataPropertyName = "X_METODO"
        Me.Column17.HeaderText = "Método"
        Me.Column17.Name = "Column17"
        Me.Column17.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column17.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column17.Width = 60
        '
        'Column18
        '
        Me.Column18.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column18.DataPropertyName = "X_OCULTA_PESQUISA"
        Me.Column18.HeaderText = "Oculta Pesq."
        Me.Column18.Name = "Column18"
        Me.Column18.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column18.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Column19
        '
        Me.Column19.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column19.DataPropertyName = "CD_CAMPO"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column19.DefaultCellStyle = DataGridViewCellStyle1
        Me.Column19.HeaderText = "Pesq."
        Me.Column19.Name = "Column19"
        Me.Column19.Width = 40
        '
        'X_HABILITA_CAMPOS_NFE
        '
        Me.X_HABILITA_CAMPOS_NFE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_HABILITA_CAMPOS_NFE.DataPropertyName = "X_HABILITA_CAMPOS"
        Me.X_HABILITA_CAMPOS_NFE.HeaderText = "Hab. Campos"
        Me.X_HABILITA_CAMPOS_NFE.Name = "X_HABILITA_CAMPOS_NFE"
        Me.X_HABILITA_CAMPOS_NFE.Width = 95
        '
        'NR_DIAS_ALTERAR_DADOS_NFE
        '
        Me.NR_DIAS_ALTERAR_DADOS_NFE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DIAS_ALTERAR_DADOS_NFE.DataPropertyName = "NR_DIAS_ALTERAR_DADOS"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DIAS_ALTERAR_DADOS_NFE.DefaultCellStyle = DataGridViewCellStyle12
        Me.NR_DIAS_ALTERAR_DADOS_NFE.HeaderText = "Dias Alt."
        Me.NR_DIAS_ALTERAR_DADOS_NFE.Name = "NR_DIAS_ALTERAR_DADOS_NFE"
        Me.NR_DIAS_ALTERAR_DADOS_NFE.ToolTipText = "Número de Dias Permitido para Alteração de Dados"
        Me.NR_DIAS_ALTERAR_DADOS_NFE.Width = 70
        '
        'DS_CAMPO_ORDENAR_NFE
        '
        Me.DS_CAMPO_ORDENAR_NFE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CAMPO_ORDENAR_NFE.DataPropertyName = "DS_CAMPO_ORDENAR"
        Me.DS_CAMPO_ORDENAR_NFE.HeaderText = "Campo Ordenar"
        Me.DS_CAMPO_ORDENAR_NFE.Name = "DS_CAMPO_ORDENAR_NFE"
        Me.DS_CAMPO_ORDENAR_NFE.Width = 150
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn13.DataPropertyName = "CD_FORMULARIO"
        Me.DataGridViewTextBoxColumn13.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        Me.DataGridViewTextBoxColumn13.Width = 65
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn14.DataPropertyName = "DS_FORMULARIO"
        Me.DataGridViewTextBoxColumn14.HeaderText = "Formulário"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn31
        '
        Me.DataGridViewCheckBoxColumn31.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn31.DataPropertyName = "X_ACESSO"
        Me.DataGridViewCheckBoxColumn31.HeaderText = "Acesso"
        Me.DataGridViewCheckBoxColumn31.Name = "DataGridViewCheckBoxColumn31"
        Me.DataGridViewCheckBoxColumn31.Width = 75
        '
        'DataGridViewCheckBoxColumn32
        '
        Me.DataGridViewCheckBoxColumn32.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn32.DataPropertyName = "X_VISUALIZAR"
        Me.DataGridViewCheckBoxColumn32.HeaderText = "Visualizar"
        Me.DataGridViewCheckBoxColumn32.Name = "DataGridViewCheckBoxColumn32"
        Me.DataGridViewCheckBoxColumn32.Width = 75
        '
        'DataGridViewCheckBoxColumn33
        '
        Me.DataGridViewCheckBoxColumn33.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn33.DataPropertyName = "X_INCLUIR"
        Me.DataGridViewCheckBoxColumn33.HeaderText = "Incluir"
        Me.DataGridViewCheckBoxColumn33.Name = "DataGridViewCheckBoxColumn33"
        Me.DataGridViewCheckBoxColumn33.Width = 75
        '
        'DataGridViewCheckBoxColumn34
        '
        Me.DataGridViewCheckBoxColumn34.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn34.DataPropertyName = "X_ALTERAR"
        Me.DataGridViewCheckBoxColumn34.HeaderText = "Alterar"
        Me.DataGridViewCheckBoxColumn34.Name = "DataGridViewCheckBoxColumn34"
        Me.DataGridViewCheckBoxColumn34.Width = 75
        '
        'DataGridViewCheckBoxColumn35
        '
        Me.DataGridViewCheckBoxColumn35.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn35.DataPropertyName = "X_EXCLUIR"
        Me.DataGridViewCheckBoxColumn35.HeaderText = "Excluir"
        Me.DataGridViewCheckBoxColumn35.Name = "DataGridViewCheckBoxColumn35"
        Me.DataGridViewCheckBoxColumn35.Width = 75
        '
        'Column20
        '
        Me.Column20.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column20.DataPropertyName = "X_METODO"
        Me.Column20.HeaderText = "Método"
        Me.Column20.Name = "Column20"
        Me.Column20.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column20.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column20.Width = 60
        '
        'Column21
        '
        Me.Column21.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column21.DataPropertyName = "X_OCULTA_PESQUISA"
        Me.Column21.HeaderText = "Oculta Pesq."
        Me.Column21.Name = "Column21"
        Me.Column21.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column21.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Column22
        '
        Me.Column22.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column22.DataPropertyName = "CD_CAMPO"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column22.DefaultCellStyle = DataGridViewCellStyle13
        Me.Column22.HeaderText = "Pesq."
        Me.Column22.Name = "Column22"
        Me.Column22.Width = 40
        '
        'X_HABILITA_CAMPOS_ADMINISTRACAO
        '
        Me.X_HABILITA_CAMPOS_ADMINISTRACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_HABILITA_CAMPOS_ADMINISTRACAO.DataPropertyName = "X_HABILITA_CAMPOS"
        Me.X_HABILITA_CAMPOS_ADMINISTRACAO.HeaderText = "Hab. Campos"
        Me.X_HABILITA_CAMPOS_ADMINISTRACAO.Name = "X_HABILITA_CAMPOS_ADMINISTRACAO"
        Me.X_HABILITA_CAMPOS_ADMINISTRACAO.Width = 95
        '
        'NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO
        '
        Me.NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO.DataPropertyName = "NR_DIAS_ALTERAR_DADOS"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO.DefaultCellStyle = DataGridViewCellStyle14
        Me.NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO.HeaderText = "Dias Alt."
        Me.NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO.Name = "NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO"
        Me.NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO.ToolTipText = "Número de Dias Permitido para Alteração de Dados"
        Me.NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO.Width = 70
        '
        'DS_CAMPO_ORDENAR_ADMINISTRACAO
        '
        Me.DS_CAMPO_ORDENAR_ADMINISTRACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CAMPO_ORDENAR_ADMINISTRACAO.DataPropertyName = "DS_CAMPO_ORDENAR"
        Me.DS_CAMPO_ORDENAR_ADMINISTRACAO.HeaderText = "Campo Ordenar"
        Me.DS_CAMPO_ORDENAR_ADMINISTRACAO.Name = "DS_CAMPO_ORDENAR_ADMINISTRACAO"
        Me.DS_CAMPO_ORDENAR_ADMINISTRACAO.Width = 150
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn15.DataPropertyName = "CD_FORMULARIO"
        Me.DataGridViewTextBoxColumn15.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.ReadOnly = True
        Me.DataGridViewTextBoxColumn15.Width = 65
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn16.DataPropertyName = "DS_FORMULARIO"
        Me.DataGridViewTextBoxColumn16.HeaderText = "Formulário"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn36
        '
        Me.DataGridViewCheckBoxColumn36.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn36.DataPropertyName = "X_ACESSO"
        Me.DataGridViewCheckBoxColumn36.HeaderText = "Acesso"
        Me.DataGridViewCheckBoxColumn36.Name = "DataGridViewCheckBoxColumn36"
        Me.DataGridViewCheckBoxColumn36.Width = 75
        '
        'DataGridViewCheckBoxColumn37
        '
        Me.DataGridViewCheckBoxColumn37.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn37.DataPropertyName = "X_VISUALIZAR"
        Me.DataGridViewCheckBoxColumn37.HeaderText = "Visualizar"
        Me.DataGridViewCheckBoxColumn37.Name = "DataGridViewCheckBoxColumn37"
        Me.DataGridViewCheckBoxColumn37.Width = 75
        '
        'DataGridViewCheckBoxColumn38
        '
        Me.DataGridViewCheckBoxColumn38.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn38.DataPropertyName = "X_INCLUIR"
        Me.DataGridViewCheckBoxColumn38.HeaderText = "Incluir"
        Me.DataGridViewCheckBoxColumn38.Name = "DataGridViewCheckBoxColumn38"
        Me.DataGridViewCheckBoxColumn38.Width = 75
        '
        'DataGridViewCheckBoxColumn39
        '
        Me.DataGridViewCheckBoxColumn39.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn39.DataPropertyName = "X_ALTERAR"
        Me.DataGridViewCheckBoxColumn39.HeaderText = "Alterar"
        Me.DataGridViewCheckBoxColumn39.Name = "DataGridViewCheckBoxColumn39"
        Me.DataGridViewCheckBoxColumn39.Width = 75
        '
        'DataGridViewCheckBoxColumn40
        '
        Me.DataGridViewCheckBoxColumn40.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn40.DataPropertyName = "X_EXCLUIR"
        Me.DataGridViewCheckBoxColumn40.HeaderText = "Excluir"
        Me.DataGridViewCheckBoxColumn40.Name = "DataGridViewCheckBoxColumn40"
        Me.DataGridViewCheckBoxColumn40.Width = 75
        '
        'Column23
        '
        Me.Column23.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column23.DataPropertyName = "X_METODO"
        Me.Column23.HeaderText = "Método"
        Me.Column23.Name = "Column23"
        Me.Column23.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column23.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column23.Width = 60
        '
        'Column24
        '
        Me.Column24.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column24.DataPropertyName = "X_OCULTA_PESQUISA"
        Me.Column24.HeaderText = "Oculta Pesq."
        Me.Column24.Name = "Column24"
        Me.Column24.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column24.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Column25
        '
        Me.Column25.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column25.DataPropertyName = "CD_CAMPO"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column25.DefaultCellStyle = DataGridViewCellStyle16
        Me.Column25.HeaderText = "Pesq."
        Me.Column25.Name = "Column25"
        Me.Column25.Width = 40
        '
        'X_HABILITA_CAMPOS_EXPORTACOES
        '
        Me.X_HABILITA_CAMPOS_EXPORTACOES.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_HABILITA_CAMPOS_EXPORTACOES.DataPropertyName = "X_HABILITA_CAMPOS"
        Me.X_HABILITA_CAMPOS_EXPORTACOES.HeaderText = "Hab. Campos"
        Me.X_HABILITA_CAMPOS_EXPORTACOES.Name = "X_HABILITA_CAMPOS_EXPORTACOES"
        Me.X_HABILITA_CAMPOS_EXPORTACOES.Width = 95
        '
        'NR_DIAS_ALTERAR_DADOS_ARQUIVOS
        '
        Me.NR_DIAS_ALTERAR_DADOS_ARQUIVOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DIAS_ALTERAR_DADOS_ARQUIVOS.DataPropertyName = "NR_DIAS_ALTERAR_DADOS"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DIAS_ALTERAR_DADOS_ARQUIVOS.DefaultCellStyle = DataGridViewCellStyle17
        Me.NR_DIAS_ALTERAR_DADOS_ARQUIVOS.HeaderText = "Dias Alt."
        Me.NR_DIAS_ALTERAR_DADOS_ARQUIVOS.Name = "NR_DIAS_ALTERAR_DADOS_ARQUIVOS"
        Me.NR_DIAS_ALTERAR_DADOS_ARQUIVOS.ToolTipText = "Número de Dias Permitido para Alteração de Dados"
        Me.NR_DIAS_ALTERAR_DADOS_ARQUIVOS.Width = 70
        '
        'DS_CAMPO_ORDENAR_ARQUIVOS
        '
        Me.DS_CAMPO_ORDENAR_ARQUIVOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CAMPO_ORDENAR_ARQUIVOS.DataPropertyName = "DS_CAMPO_ORDENAR"
        Me.DS_CAMPO_ORDENAR_ARQUIVOS.HeaderText = "Campo Ordenar"
        Me.DS_CAMPO_ORDENAR_ARQUIVOS.Name = "DS_CAMPO_ORDENAR_ARQUIVOS"
        Me.DS_CAMPO_ORDENAR_ARQUIVOS.Width = 150
        '
        'DataGridViewTextBoxColumn17
        '
        Me.DataGridViewTextBoxColumn17.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn17.DataPropertyName = "CD_FORMULARIO"
        Me.DataGridViewTextBoxColumn17.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.ReadOnly = True
        Me.DataGridViewTextBoxColumn17.Width = 65
        '
        'DataGridViewTextBoxColumn18
        '
        Me.DataGridViewTextBoxColumn18.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn18.DataPropertyName = "DS_FORMULARIO"
        Me.DataGridViewTextBoxColumn18.HeaderText = "Formulário"
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        Me.DataGridViewTextBoxColumn18.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn41
        '
        Me.DataGridViewCheckBoxColumn41.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn41.DataPropertyName = "X_ACESSO"
        Me.DataGridViewCheckBoxColumn41.HeaderText = "Acesso"
        Me.DataGridViewCheckBoxColumn41.Name = "DataGridViewCheckBoxColumn41"
        Me.DataGridViewCheckBoxColumn41.Width = 75
        '
        'DataGridViewCheckBoxColumn42
        '
        Me.DataGridViewCheckBoxColumn42.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn42.DataPropertyName = "X_VISUALIZAR"
        Me.DataGridViewCheckBoxColumn42.HeaderText = "Visualizar"
        Me.DataGridViewCheckBoxColumn42.Name = "DataGridViewCheckBoxColumn42"
        Me.DataGridViewCheckBoxColumn42.Width = 75
        '
        'DataGridViewCheckBoxColumn43
        '
        Me.DataGridViewCheckBoxColumn43.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn43.DataPropertyName = "X_INCLUIR"
        Me.DataGridViewCheckBoxColumn43.HeaderText = "Incluir"
        Me.DataGridViewCheckBoxColumn43.Name = "DataGridViewCheckBoxColumn43"
        Me.DataGridViewCheckBoxColumn43.Width = 75
        '
        'DataGridViewCheckBoxColumn44
        '
        Me.DataGridViewCheckBoxColumn44.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn44.DataPropertyName = "X_ALTERAR"
        Me.DataGridViewCheckBoxColumn44.HeaderText = "Alterar"
        Me.DataGridViewCheckBoxColumn44.Name = "DataGridViewCheckBoxColumn44"
        Me.DataGridViewCheckBoxColumn44.Width = 75
        '
        'DataGridViewCheckBoxColumn45
        '
        Me.DataGridViewCheckBoxColumn45.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn45.DataPropertyName = "X_EXCLUIR"
        Me.DataGridViewCheckBoxColumn45.HeaderText = "Excluir"
        Me.DataGridViewCheckBoxColumn45.Name = "DataGridViewCheckBoxColumn45"
        Me.DataGridViewCheckBoxColumn45.Width = 75
        '
        'Column26
        '
        Me.Column26.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column26.DataPropertyName = "X_METODO"
        Me.Column26.HeaderText = "Método"
        Me.Column26.Name = "Column26"
        Me.Column26.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column26.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column26.Width = 60
        '
        'Column27
        '
        Me.Column27.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column27.DataPropertyName = "X_OCULTA_PESQUISA"
        Me.Column27.HeaderText = "Oculta Pesq."
        Me.Column27.Name = "Column27"
        Me.Column27.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column27.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Column28
        '
        Me.Column28.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column28.DataPropertyName = "CD_CAMPO"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column28.DefaultCellStyle = DataGridViewCellStyle18
        Me.Column28.HeaderText = "Pesq."
        Me.Column28.Name = "Column28"
        Me.Column28.Width = 40
        '
        'X_HABILITA_CAMPOS_CTE
        '
        Me.X_HABILITA_CAMPOS_CTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_HABILITA_CAMPOS_CTE.DataPropertyName = "X_HABILITA_CAMPOS"
        Me.X_HABILITA_CAMPOS_CTE.HeaderText = "Hab. Campos"
        Me.X_HABILITA_CAMPOS_CTE.Name = "X_HABILITA_CAMPOS_CTE"
        Me.X_HABILITA_CAMPOS_CTE.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.X_HABILITA_CAMPOS_CTE.Width = 95
        '
        'NR_DIAS_ALTERAR_DADOS_CTE
        '
        Me.NR_DIAS_ALTERAR_DADOS_CTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DIAS_ALTERAR_DADOS_CTE.DataPropertyName = "NR_DIAS_ALTERAR_DADOS"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DIAS_ALTERAR_DADOS_CTE.DefaultCellStyle = DataGridViewCellStyle19
        Me.NR_DIAS_ALTERAR_DADOS_CTE.HeaderText = "Dias Alt."
        Me.NR_DIAS_ALTERAR_DADOS_CTE.Name = "NR_DIAS_ALTERAR_DADOS_CTE"
        Me.NR_DIAS_ALTERAR_DADOS_CTE.ToolTipText = "Número de Dias Permitido para Alteração de Dados"
        Me.NR_DIAS_ALTERAR_DADOS_CTE.Width = 70
        '
        'DS_CAMPO_ORDENAR_CTE
        '
        Me.DS_CAMPO_ORDENAR_CTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CAMPO_ORDENAR_CTE.DataPropertyName = "DS_CAMPO_ORDENAR"
        Me.DS_CAMPO_ORDENAR_CTE.HeaderText = "Campo Ordenar"
        Me.DS_CAMPO_ORDENAR_CTE.Name = "DS_CAMPO_ORDENAR_CTE"
        Me.DS_CAMPO_ORDENAR_CTE.Width = 150
        '
        'DataGridViewTextBoxColumn19
        '
        Me.DataGridViewTextBoxColumn19.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn19.DataPropertyName = "CD_FORMULARIO"
        Me.DataGridViewTextBoxColumn19.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        Me.DataGridViewTextBoxColumn19.ReadOnly = True
        Me.DataGridViewTextBoxColumn19.Width = 65
        '
        'DataGridViewTextBoxColumn20
        '
        Me.DataGridViewTextBoxColumn20.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn20.DataPropertyName = "DS_FORMULARIO"
        Me.DataGridViewTextBoxColumn20.HeaderText = "Formulário"
        Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
        Me.DataGridViewTextBoxColumn20.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn47
        '
        Me.DataGridViewCheckBoxColumn47.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn47.DataPropertyName = "X_ACESSO"
        Me.DataGridViewCheckBoxColumn47.HeaderText = "Acesso"
        Me.DataGridViewCheckBoxColumn47.Name = "DataGridViewCheckBoxColumn47"
        Me.DataGridViewCheckBoxColumn47.Width = 75
        '
        'DataGridViewCheckBoxColumn48
        '
        Me.DataGridViewCheckBoxColumn48.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn48.DataPropertyName = "X_VISUALIZAR"
        Me.DataGridViewCheckBoxColumn48.HeaderText = "Visualizar"
        Me.DataGridViewCheckBoxColumn48.Name = "DataGridViewCheckBoxColumn48"
        Me.DataGridViewCheckBoxColumn48.Width = 75
        '
        'DataGridViewCheckBoxColumn49
        '
        Me.DataGridViewCheckBoxColumn49.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn49.DataPropertyName = "X_INCLUIR"
        Me.DataGridViewCheckBoxColumn49.HeaderText = "Incluir"
        Me.DataGridViewCheckBoxColumn49.Name = "DataGridViewCheckBoxColumn49"
        Me.DataGridViewCheckBoxColumn49.Width = 75
        '
        'DataGridViewCheckBoxColumn50
        '
        Me.DataGridViewCheckBoxColumn50.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn50.DataPropertyName = "X_ALTERAR"
        Me.DataGridViewCheckBoxColumn50.HeaderText = "Alterar"
    End Sub

End Class
