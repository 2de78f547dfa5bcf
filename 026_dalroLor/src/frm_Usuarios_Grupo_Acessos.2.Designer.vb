Partial Class frm_Usuarios_Grupo_Acessos
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Usuarios_Grupo_Acessos))
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.sta_Info = New System.Windows.Forms.StatusStrip()
        Me.st_Pesquisa = New System.Windows.Forms.ToolStripStatusLabel()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Todos = New System.Windows.Forms.ToolStripButton()
        Me.btn_Nenhum = New System.Windows.Forms.ToolStripButton()
        Me.btn_Acesso = New System.Windows.Forms.ToolStripButton()
        Me.btn_Visualizar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Incluir = New System.Windows.Forms.ToolStripButton()
        Me.btn_Alterar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.btn_Metodo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Oculta_Pesquisa = New System.Windows.Forms.ToolStripButton()
        Me.btn_Habilita_Campos = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel16 = New System.Windows.Forms.ToolStripLabel()
        Me.txt_Localizar_Texto = New System.Windows.Forms.ToolStripTextBox()
        Me.btn_Localizar_Texto = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Configuracao_Grid_Padrao_Grupo = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Configurar_Pesquisas_Clientes = New System.Windows.Forms.ToolStripMenuItem()
        Me.tab_Acessos = New System.Windows.Forms.TabControl()
        Me.tab_Faturamento = New System.Windows.Forms.TabPage()
        Me.dgv_Acessos_Faturamento = New System.Windows.Forms.DataGridView()
        Me.CD_FORMULARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FORMULARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_ACESSO = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.X_VISUALIZAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.X_INCLUIR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.X_ALTERAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.X_EXCLUIR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.X_METODO = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.X_OCULTA_PESQUISA = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_HABILITA_CAMPOS_FATURAMENTO = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.NR_DIAS_ALTERAR_DADOS_FATURAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CAMPO_ORDENAR_FATURAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.nav_Bar_Faturamento = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton20 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton21 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton22 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton23 = New System.Windows.Forms.ToolStripButton()
        Me.tab_Financeiro = New System.Windows.Forms.TabPage()
        Me.dgv_Acessos_Financeiro = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn3 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn4 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn5 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_HABILITA_CAMPOS_FINANCEIRO = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.NR_DIAS_ALTERAR_DADOS_FINANCEIRO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CAMPO_ORDENAR_FINANCEIRO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gb_Permissoes_Baixa_Financeiro = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_VlMaximo_Desconto = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_PrMaximo_Desconto = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmb_Pesquisa_TitulosCR = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_VlMaximo_BaixaCP = New System.Windows.Forms.TextBox()
        Me.cmb_Pesquisa_TitulosCP = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txt_VlMaximo_BaixaCR = New System.Windows.Forms.TextBox()
        Me.nav_Bar_Financeiro = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox2 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.tab_Estoque = New System.Windows.Forms.TabPage()
        Me.dgv_Acessos_Estoque = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn6 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn7 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn8 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn9 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn10 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_HABILITA_CAMPOS_ESTOQUE = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.NR_DIAS_ALTERAR_DADOS_ESTOQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CAMPO_ORDENAR_ESTOQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nav_Bar_Estoque = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton10 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox3 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton11 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton12 = New System.Windows.Forms.ToolStripButton()
        Me.tab_Compras = New System.Windows.Forms.TabPage()
        Me.dgv_Acessos_Compras = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn11 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn12 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn13 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn14 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn15 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_HABILITA_CAMPOS_COMPRAS = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.NR_DIAS_ALTERAR_DADOS_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CAMPO_ORDENAR_COMPRAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nav_Bar_Compras = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton15 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton16 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox4 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton17 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton18 = New System.Windows.Forms.ToolStripButton()
        Me.tab_Gerenciador = New System.Windows.Forms.TabPage()
        Me.dgv_Acessos_Gerenciador = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn16 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn17 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn18 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn19 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn20 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column12 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_HABILITA_CAMPOS_GERENCIADOR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.NR_DIAS_ALTERAR_DADOS_EMPRESA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CAMPO_ORDENAR_EMPRESA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nav_Bar_Gerenciador = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel5 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton25 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton26 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox5 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton27 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton28 = New System.Windows.Forms.ToolStripButton()
        Me.tab_Contabilidade = New System.Windows.Forms.TabPage()
        Me.dgv_Acessos_Contabilidade = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn21 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn22 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn23 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn24 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn25 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column14 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column15 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_HABILITA_CAMPOS_CONTABILIDADE = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.NR_DIAS_ALTERAR_DADOS_CONTABILIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CAMPO_ORDENAR_CONTABILIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nav_Bar_Contabilidade = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel6 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton31 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton32 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox6 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton33 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton34 = New System.Windows.Forms.ToolStripButton()
        Me.tab_NFE = New System.Windows.Forms.TabPage()
        Me.dgv_Acessos_NFE = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn26 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn27 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn28 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn29 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn30 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column17 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column18 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_HABILITA_CAMPOS_NFE = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.NR_DIAS_ALTERAR_DADOS_NFE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CAMPO_ORDENAR_NFE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nav_Bar_NFE = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel7 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton37 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton38 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox7 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton39 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton40 = New System.Windows.Forms.ToolStripButton()
        Me.tab_Administracao = New System.Windows.Forms.TabPage()
        Me.dgv_Acessos_Administracao = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn31 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn32 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn33 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn34 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn35 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column20 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column21 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_HABILITA_CAMPOS_ADMINISTRACAO = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CAMPO_ORDENAR_ADMINISTRACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nav_Bar_Administracao = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel8 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton43 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton44 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox8 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton45 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton46 = New System.Windows.Forms.ToolStripButton()
        Me.tab_Arquivos = New System.Windows.Forms.TabPage()
        Me.dgv_Acessos_Exportacao = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn36 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn37 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn38 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn39 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn40 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column23 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column24 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_HABILITA_CAMPOS_EXPORTACOES = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.NR_DIAS_ALTERAR_DADOS_ARQUIVOS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CAMPO_ORDENAR_ARQUIVOS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nav_Bar_Exportacao = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel9 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton49 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton50 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox9 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton51 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton52 = New System.Windows.Forms.ToolStripButton()
        Me.tab_CTE = New System.Windows.Forms.TabPage()
        Me.dgv_Acessos_CTE = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn41 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn42 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn43 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn44 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn45 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column26 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column27 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column28 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_HABILITA_CAMPOS_CTE = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.NR_DIAS_ALTERAR_DADOS_CTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CAMPO_ORDENAR_CTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nav_Bar_CTE = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel10 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox10 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton8 = New System.Windows.Forms.ToolStripButton()
        Me.tab_Agricola = New System.Windows.Forms.TabPage()
        Me.dgv_Acessos_Agricola = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn47 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn48 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn49 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn50 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn52 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.X_METODO_AGRICOLA = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.X_OCULTA_PESQUISA_AGRICOLA = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_CAMPO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_HABILITA_CAMPOS_CEREAIS = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.NR_DIAS_ALTERAR_DADOS_CEREAIS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CAMPO_ORDENAR_CEREAIS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nav_Bar_Agricola = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel13 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton41 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton42 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox13 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton47 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton48 = New System.Windows.Forms.ToolStripButton()
        Me.tab_Ajuda = New System.Windows.Forms.TabPage()
        Me.dgv_Acessos_Ajuda = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn46 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn51 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn53 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn54 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn55 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn56 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn57 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn58 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.NR_DIAS_ALTERAR_DADOS_AJUDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CAMPO_ORDENAR_AJUDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nav_Bar_Ajuda = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel17 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton61 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton62 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox16 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton63 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton64 = New System.Windows.Forms.ToolStripButton()
        Me.tab_Empresas = New System.Windows.Forms.TabPage()
        Me.dgv_Empresas = New System.Windows.Forms.DataGridView()
        Me.CD_EMPRESA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_EMPRESA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BTN_EXCLUIR_EMPRESA = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.txt_Empresa = New System.Windows.Forms.TextBox()
        Me.btn_Empresa = New System.Windows.Forms.Button()
        Me.lbl_Empresa = New System.Windows.Forms.Label()
        Me.btn_Grava_Empresa = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.nav_Bar_Empresas = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel11 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton13 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton14 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox11 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton19 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton24 = New System.Windows.Forms.ToolStripButton()
        Me.tab_Filial = New System.Windows.Forms.TabPage()
        Me.dgv_Filial = New System.Windows.Forms.DataGridView()
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BTN_EXCLUIR_FILIAL = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btn_Grava_Filial = New System.Windows.Forms.Button()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.nav_Bar_Filial = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel12 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton29 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton30 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox12 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton35 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton36 = New System.Windows.Forms.ToolStripButton()
        Me.tab_Natureza_Estoque = New System.Windows.Forms.TabPage()
        Me.dgv_Natureza_Estoque = New System.Windows.Forms.DataGridView()
        Me.CD_CME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BTN_EXCLUIR_NATUREZA_ESTOQUE = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.nav_Bar_Natureza_Estoque = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel14 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton53 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton54 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox14 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton55 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton56 = New System.Windows.Forms.ToolStripButton()
        Me.lbl_CME = New System.Windows.Forms.Label()
        Me.btn_Adicionar_Natureza = New System.Windows.Forms.Button()
        Me.btn_CME = New System.Windows.Forms.Button()
        Me.txt_CME = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tab_Contas_Corrente = New System.Windows.Forms.TabPage()
        Me.dgv_Conta_Corrente = New System.Windows.Forms.DataGridView()
        Me.CD_CONTA_CORRENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CONTA_CORRENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BTN_EXCLUIR_CONTA_CORRENTE = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lbl_Conta_Corrente = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_Conta_Corrente = New System.Windows.Forms.TextBox()
        Me.nav_Bar_Conta_Corrente = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel15 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton57 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton58 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox15 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton59 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton60 = New System.Windows.Forms.ToolStripButton()
        Me.btn_Adiciona_Conta_Corrente = New System.Windows.Forms.Button()
        Me.tabAlmoxarifado = New System.Windows.Forms.TabPage()
        Me.grdAlmoxarifado = New System.Windows.Forms.DataGridView()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.BindingNavigator1 = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel18 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton65 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton66 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox17 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton67 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton68 = New System.Windows.Forms.ToolStripButton()
        Me.lblAlmoxarifado = New System.Windows.Forms.Label()
        Me.btnAdicionarAlmoxarifado = New System.Windows.Forms.Button()
        Me.btnPesquisaAlmoxarifado = New System.Windows.Forms.Button()
        Me.txtAlmoxarifado = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CodigoAlmoxarifado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DescricaoAlmoxarifado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_EXCLUIR_ALMOXARIFADO = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.CodigoGrupo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sta_Info.SuspendLayout()
        Me.bar_Menu.SuspendLayout()
        Me.tab_Acessos.SuspendLayout()
        Me.tab_Faturamento.SuspendLayout()
        CType(Me.dgv_Acessos_Faturamento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nav_Bar_Faturamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar_Faturamento.SuspendLayout()
        Me.tab_Financeiro.SuspendLayout()
        CType(Me.dgv_Acessos_Financeiro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gb_Permissoes_Baixa_Financeiro.SuspendLayout()
        CType(Me.nav_Bar_Financeiro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar_Financeiro.SuspendLayout()
        Me.tab_Estoque.SuspendLayout()
        CType(Me.dgv_Acessos_Estoque, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nav_Bar_Estoque, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar_Estoque.SuspendLayout()
        Me.tab_Compras.SuspendLayout()
        CType(Me.dgv_Acessos_Compras, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nav_Bar_Compras, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar_Compras.SuspendLayout()
        Me.tab_Gerenciador.SuspendLayout()
        CType(Me.dgv_Acessos_Gerenciador, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nav_Bar_Gerenciador, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar_Gerenciador.SuspendLayout()
        Me.tab_Contabilidade.SuspendLayout()
        CType(Me.dgv_Acessos_Contabilidade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nav_Bar_Contabilidade, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar_Contabilidade.SuspendLayout()
        Me.tab_NFE.SuspendLayout()
        CType(Me.dgv_Acessos_NFE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nav_Bar_NFE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar_NFE.SuspendLayout()
        Me.tab_Administracao.SuspendLayout()
        CType(Me.dgv_Acessos_Administracao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nav_Bar_Administracao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar_Administracao.SuspendLayout()
        Me.tab_Arquivos.SuspendLayout()
        CType(Me.dgv_Acessos_Exportacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nav_Bar_Exportacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar_Exportacao.SuspendLayout()
        Me.tab_CTE.SuspendLayout()
        CType(Me.dgv_Acessos_CTE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nav_Bar_CTE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar_CTE.SuspendLayout()
        Me.tab_Agricola.SuspendLayout()
        CType(Me.dgv_Acessos_Agricola, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nav_Bar_Agricola, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar_Agricola.SuspendLayout()
        Me.tab_Ajuda.SuspendLayout()
        CType(Me.dgv_Acessos_Ajuda, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nav_Bar_Ajuda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar_Ajuda.SuspendLayout()
        Me.tab_Empresas.SuspendLayout()
        CType(Me.dgv_Empresas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.nav_Bar_Empresas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar_Empresas.SuspendLayout()
        Me.tab_Filial.SuspendLayout()
        CType(Me.dgv_Filial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        CType(Me.nav_Bar_Filial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar_Filial.SuspendLayout()
        Me.tab_Natureza_Estoque.SuspendLayout()
        CType(Me.dgv_Natureza_Estoque, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.nav_Bar_Natureza_Estoque, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar_Natureza_Estoque.SuspendLayout()
        Me.tab_Contas_Corrente.SuspendLayout()
        CType(Me.dgv_Conta_Corrente, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.nav_Bar_Conta_Corrente, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar_Conta_Corrente.SuspendLayout()
        Me.tabAlmoxarifado.SuspendLayout()
        CType(Me.grdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel7.SuspendLayout()
        CType(Me.BindingNavigator1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BindingNavigator1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 537)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1229, 0)
        Me.Panel2.TabIndex = 17
        '
        'sta_Info
        '
        Me.sta_Info.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Pesquisa})
        Me.sta_Info.Location = New System.Drawing.Point(0, 515)
        Me.sta_Info.Name = "sta_Info"
        Me.sta_Info.Size = New System.Drawing.Size(1229, 22)
        Me.sta_Info.TabIndex = 30
        Me.sta_Info.Text = "StatusStrip1"
        '
        'st_Pesquisa
        '
        Me.st_Pesquisa.AutoSize = False
        Me.st_Pesquisa.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.st_Pesquisa.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.st_Pesquisa.Name = "st_Pesquisa"
        Me.st_Pesquisa.Size = New System.Drawing.Size(400, 17)
        Me.st_Pesquisa.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator5, Me.btn_Todos, Me.btn_Nenhum, Me.btn_Acesso, Me.btn_Visualizar, Me.btn_Incluir, Me.btn_Alterar, Me.btn_Excluir, Me.btn_Metodo, Me.btn_Oculta_Pesquisa, Me.btn_Habilita_Campos, Me.ToolStripSeparator32, Me.ToolStripLabel16, Me.txt_Localizar_Texto, Me.btn_Localizar_Texto, Me.ToolStripSeparator35, Me.btn_Configuracao_Grid_Padrao_Grupo})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1229, 25)
        Me.bar_Menu.TabIndex = 86
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(23, 22)
        '
        'separador2
        '
        Me.separador2.Name = "separador2"
        Me.separador2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Salvar
        '
        Me.btn_Salvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Salvar.Image = CType(resources.GetObject("btn_Salvar.Image"), System.Drawing.Image)
        Me.btn_Salvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Salvar.Name = "btn_Salvar"
        Me.btn_Salvar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Cancelar
        '
        Me.btn_Cancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Cancelar.Image = CType(resources.GetObject("btn_Cancelar.Image"), System.Drawing.Image)
        Me.btn_Cancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Cancelar.Name = "btn_Cancelar"
        Me.btn_Cancelar.Size = New System.Drawing.Size(23, 22)
        '
        'separador3
        '
        Me.separador3.Name = "separador3"
        Me.separador3.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Informacao
        '
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), System.Drawing.Image)
        Me.btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Informacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Informacao.Text = "ToolStripButton4"
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Todos
        '
        Me.btn_Todos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Todos.Image = CType(resources.GetObject("btn_Todos.Image"), System.Drawing.Image)
        Me.btn_Todos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Todos.Name = "btn_Todos"
        Me.btn_Todos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Todos.Text = "Marcar Todos"
        '
        'btn_Nenhum
        '
        Me.btn_Nenhum.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Nenhum.Image = CType(resources.GetObject("btn_Nenhum.Image"), System.Drawing.Image)
        Me.btn_Nenhum.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Nenhum.Name = "btn_Nenhum"
        Me.btn_Nenhum.Size = New System.Drawing.Size(23, 22)
        Me.btn_Nenhum.Text = "Desmarcar Todos"
        '
        'btn_Acesso
        '
        Me.btn_Acesso.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Acesso.Image = CType(resources.GetObject("btn_Acesso.Image"), System.Drawing.Image)
        Me.btn_Acesso.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Acesso.Name = "btn_Acesso"
        Me.btn_Acesso.Size = New System.Drawing.Size(23, 22)
        Me.btn_Acesso.Text = "Permitir Acesso a Todos os Módulos"
        '
        'btn_Visualizar
        '
        Me.btn_Visualizar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Visualizar.Image = CType(resources.GetObject("btn_Visualizar.Image"), System.Drawing.Image)
        Me.btn_Visualizar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Visualizar.Name = "btn_Visualizar"
        Me.btn_Visualizar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Visualizar.Text = "Permitir Visualização dos Módulos"
        '
        'btn_Incluir
        '
        Me.btn_Incluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Incluir.Image = CType(resources.GetObject("btn_Incluir.Image"), System.Drawing.Image)
        Me.btn_Incluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Incluir.Name = "btn_Incluir"
        Me.btn_Incluir.Size = New System.Drawing.Size(23, 22)
        Me.btn_Incluir.Text = "Permitir Inclusão de Dados a Todos os Módulos"
        '
        'btn_Alterar
        '
        Me.btn_Alterar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Alterar.Image = CType(resources.GetObject("btn_Alterar.Image"), System.Drawing.Image)
        Me.btn_Alterar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Alterar.Name = "btn_Alterar"
        Me.btn_Alterar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Alterar.Text = "Permitir Alterar Dados em Todos os Módulos"
        '
        'btn_Excluir
        '
        Me.btn_Excluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"), System.Drawing.Image)
        Me.btn_Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Excluir.Name = "btn_Excluir"
        Me.btn_Excluir.Size = New System.Drawing.Size(23, 22)
        Me.btn_Excluir.Text = "Permitir Exclusão de em Todos os Módulos"
        '
        'btn_Metodo
        '
        Me.btn_Metodo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Metodo.Image = CType(resources.GetObject("btn_Metodo.Image"), System.Drawing.Image)
        Me.btn_Metodo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Metodo.Name = "btn_Metodo"
        Me.btn_Metodo.Size = New System.Drawing.Size(23, 22)
        Me.btn_Metodo.ToolTipText = "Método de Pesquisa"
        '
        'btn_Oculta_Pesquisa
        '
        Me.btn_Oculta_Pesquisa.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Oculta_Pesquisa.Image = CType(resources.GetObject("btn_Oculta_Pesquisa.Image"), System.Drawing.Image)
        Me.btn_Oculta_Pesquisa.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Oculta_Pesquisa.Name = "btn_Oculta_Pesquisa"
        Me.btn_Oculta_Pesquisa.Size = New System.Drawing.Size(23, 22)
        Me.btn_Oculta_Pesquisa.ToolTipText = "Não Ocultar Dados da Pesquisa a Fechar"
        '
        'btn_Habilita_Campos
        '
        Me.btn_Habilita_Campos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Habilita_Campos.Image = CType(resources.GetObject("btn_Habilita_Campos.Image"), System.Drawing.Image)
        Me.btn_Habilita_Campos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Habilita_Campos.Name = "btn_Habilita_Campos"
        Me.btn_Habilita_Campos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Habilita_Campos.ToolTipText = "Permitir Habiltar / Desabiltar Campos"
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel16
        '
        Me.ToolStripLabel16.Name = "ToolStripLabel16"
        Me.ToolStripLabel16.Size = New System.Drawing.Size(59, 22)
        Me.ToolStripLabel16.Text = " Localizar "
        '
        'txt_Localizar_Texto
        '
        Me.txt_Localizar_Texto.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.txt_Localizar_Texto.Name = "txt_Localizar_Texto"
        Me.txt_Localizar_Texto.Size = New System.Drawing.Size(250, 25)
        '
        'btn_Localizar_Texto
        '
        Me.btn_Localizar_Texto.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Localizar_Texto.Image = CType(resources.GetObject("btn_Localizar_Texto.Image"), System.Drawing.Image)
        Me.btn_Localizar_Texto.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Localizar_Texto.Name = "btn_Localizar_Texto"
        Me.btn_Localizar_Texto.Size = New System.Drawing.Size(23, 22)
        Me.btn_Localizar_Texto.ToolTipText = "Localizar Formulário"
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Configuracao_Grid_Padrao_Grupo
        '
        Me.btn_Configuracao_Grid_Padrao_Grupo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Configuracao_Grid_Padrao_Grupo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Configurar_Pesquisas_Clientes})
        Me.btn_Configuracao_Grid_Padrao_Grupo.Image = CType(resources.GetObject("btn_Configuracao_Grid_Padrao_Grupo.Image"), System.Drawing.Image)
        Me.btn_Configuracao_Grid_Padrao_Grupo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Configuracao_Grid_Padrao_Grupo.Name = "btn_Configuracao_Grid_Padrao_Grupo"
        Me.btn_Configuracao_Grid_Padrao_Grupo.Size = New System.Drawing.Size(29, 22)
        Me.btn_Configuracao_Grid_Padrao_Grupo.Visible = False
        '
        'btn_Configurar_Pesquisas_Clientes
        '
        Me.btn_Configurar_Pesquisas_Clientes.Name = "btn_Configurar_Pesquisas_Clientes"
        Me.btn_Configurar_Pesquisas_Clientes.Size = New System.Drawing.Size(186, 22)
        Me.btn_Configurar_Pesquisas_Clientes.Text = "Pesquisas de Clientes"
        '
        'tab_Acessos
        '
        Me.tab_Acessos.Controls.Add(Me.tab_Faturamento)
        Me.tab_Acessos.Controls.Add(Me.tab_Financeiro)
        Me.tab_Acessos.Controls.Add(Me.tab_Estoque)
        Me.tab_Acessos.Controls.Add(Me.tab_Compras)
        Me.tab_Acessos.Controls.Add(Me.tab_Gerenciador)
        Me.tab_Acessos.Controls.Add(Me.tab_Contabilidade)
        Me.tab_Acessos.Controls.Add(Me.tab_NFE)
        Me.tab_Acessos.Controls.Add(Me.tab_Administracao)
        Me.tab_Acessos.Controls.Add(Me.tab_Arquivos)
        Me.tab_Acessos.Controls.Add(Me.tab_CTE)
        Me.tab_Acessos.Controls.Add(Me.tab_Agricola)
        Me.tab_Acessos.Controls.Add(Me.tab_Ajuda)
        Me.tab_Acessos.Controls.Add(Me.tab_Empresas)
        Me.tab_Acessos.Controls.Add(Me.tab_Filial)
        Me.tab_Acessos.Controls.Add(Me.tab_Natureza_Estoque)
        Me.tab_Acessos.Controls.Add(Me.tab_Contas_Corrente)
        Me.tab_Acessos.Controls.Add(Me.tabAlmoxarifado)
        Me.tab_Acessos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Acessos.Location = New System.Drawing.Point(0, 25)
        Me.tab_Acessos.Multiline = True
        Me.tab_Acessos.Name = "tab_Acessos"
        Me.tab_Acessos.SelectedIndex = 0
        Me.tab_Acessos.Size = New System.Drawing.Size(1229, 490)
        Me.tab_Acessos.TabIndex = 87
        '
        'tab_Faturamento
        '
        Me.tab_Faturamento.Controls.Add(Me.dgv_Acessos_Faturamento)
        Me.tab_Faturamento.Controls.Add(Me.Button2)
        Me.tab_Faturamento.Controls.Add(Me.Button1)
        Me.tab_Faturamento.Controls.Add(Me.nav_Bar_Faturamento)
        Me.tab_Faturamento.Location = New System.Drawing.Point(4, 22)
        Me.tab_Faturamento.Name = "tab_Faturamento"
        Me.tab_Faturamento.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Faturamento.Size = New System.Drawing.Size(1221, 464)
        Me.tab_Faturamento.TabIndex = 0
        Me.tab_Faturamento.Text = "Faturamento"
        Me.tab_Faturamento.UseVisualStyleBackColor = True
        '
        'dgv_Acessos_Faturamento
        '
        Me.dgv_Acessos_Faturamento.AllowUserToAddRows = False
        Me.dgv_Acessos_Faturamento.AllowUserToDeleteRows = False
        Me.dgv_Acessos_Faturamento.AllowUserToOrderColumns = True
        Me.dgv_Acessos_Faturamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Acessos_Faturamento.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Acessos_Faturamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_FORMULARIO, Me.DS_FORMULARIO, Me.X_ACESSO, Me.X_VISUALIZAR, Me.X_INCLUIR, Me.X_ALTERAR, Me.X_EXCLUIR, Me.X_METODO, Me.X_OCULTA_PESQUISA, Me.Column1, Me.X_HABILITA_CAMPOS_FATURAMENTO, Me.NR_DIAS_ALTERAR_DADOS_FATURAMENTO, Me.DS_CAMPO_ORDENAR_FATURAMENTO})
        Me.dgv_Acessos_Faturamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Acessos_Faturamento.Location = New System.Drawing.Point(3, 28)
        Me.dgv_Acessos_Faturamento.Name = "dgv_Acessos_Faturamento"
        Me.dgv_Acessos_Faturamento.Size = New System.Drawing.Size(1215, 433)
        Me.dgv_Acessos_Faturamento.TabIndex = 100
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
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub

End Class
