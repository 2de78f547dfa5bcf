Partial Class frm_Lotes
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Lotes))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_LaudoDeAnalise = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_LaudoDeAnalisePreImpresso = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Etiqueta = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_FichaDoLote = New System.Windows.Forms.ToolStripMenuItem()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Detalhamento_CaracteristicasFisicas = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_NotasFiscais = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.btn_Copiar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Consulta_Estoque_Lotes = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_Lote = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.txt_DtValidade = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_DtFabricacao = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_NrPrazo = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_SubGrupo = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btn_SubGrupo = New System.Windows.Forms.Button()
        Me.lbl_SubGrupo = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmb_Origem = New System.Windows.Forms.ComboBox()
        Me.btn_Fornecedor = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lbl_Fornecedor = New System.Windows.Forms.Label()
        Me.txt_Fornecedor = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmb_Producao = New System.Windows.Forms.ComboBox()
        Me.btn_Fabricante = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lbl_Fabricante = New System.Windows.Forms.Label()
        Me.txt_Fabricante = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txt_NrLote_Original = New System.Windows.Forms.TextBox()
        Me.txt_DtEntrada = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_NrQuantidade = New System.Windows.Forms.TextBox()
        Me.txt_Unidade = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.btn_Unidade = New System.Windows.Forms.Button()
        Me.lbl_Unidade = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txt_NomeTecnico = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txt_NrRegistro = New System.Windows.Forms.TextBox()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_NrQuantidade_Produto = New System.Windows.Forms.TextBox()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.lab_Produto = New System.Windows.Forms.Label()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmb_Validar_Data_Validade = New System.Windows.Forms.ComboBox()
        Me.txtVencimentoSuspensaoTributos = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lb_PesoBrutoUnitario = New System.Windows.Forms.Label()
        Me.txt_PesoBrutoUnitario = New System.Windows.Forms.TextBox()
        Me.lb_PesoLiquidoUnitario = New System.Windows.Forms.Label()
        Me.txt_PesoLiquidoUnitario = New System.Windows.Forms.TextBox()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.btn_Detalhamento, Me.btn_Historico_Alteracoes, Me.btn_Copiar, Me.btn_Consulta_Estoque_Lotes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(823, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Novo
        '
        Me.btn_Novo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Novo.Image = CType(resources.GetObject("btn_Novo.Image"), System.Drawing.Image)
        Me.btn_Novo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Novo.Name = "btn_Novo"
        Me.btn_Novo.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Editar
        '
        Me.btn_Editar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Editar.Image = CType(resources.GetObject("btn_Editar.Image"), System.Drawing.Image)
        Me.btn_Editar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Editar.Name = "btn_Editar"
        Me.btn_Editar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Excluir
        '
        Me.btn_Excluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"), System.Drawing.Image)
        Me.btn_Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Excluir.Name = "btn_Excluir"
        Me.btn_Excluir.Size = New System.Drawing.Size(23, 22)
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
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
        Me.btn_Imprimir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_LaudoDeAnalise, Me.btn_LaudoDeAnalisePreImpresso, Me.btn_Etiqueta, Me.btn_FichaDoLote})
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(29, 22)
        '
        'btn_LaudoDeAnalise
        '
        Me.btn_LaudoDeAnalise.Name = "btn_LaudoDeAnalise"
        Me.btn_LaudoDeAnalise.Size = New System.Drawing.Size(243, 22)
        Me.btn_LaudoDeAnalise.Text = "Laudo de Análise"
        '
        'btn_LaudoDeAnalisePreImpresso
        '
        Me.btn_LaudoDeAnalisePreImpresso.Name = "btn_LaudoDeAnalisePreImpresso"
        Me.btn_LaudoDeAnalisePreImpresso.Size = New System.Drawing.Size(243, 22)
        Me.btn_LaudoDeAnalisePreImpresso.Text = "Laudo de Análise - Pré Impresso"
        '
        'btn_Etiqueta
        '
        Me.btn_Etiqueta.Name = "btn_Etiqueta"
        Me.btn_Etiqueta.Size = New System.Drawing.Size(243, 22)
        Me.btn_Etiqueta.Text = "Etiqueta"
        '
        'btn_FichaDoLote
        '
        Me.btn_FichaDoLote.Name = "btn_FichaDoLote"
        Me.btn_FichaDoLote.Size = New System.Drawing.Size(243, 22)
        Me.btn_FichaDoLote.Text = "Ficha do Lote"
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
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Detalhamento_CaracteristicasFisicas, Me.btn_NotasFiscais})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Detalhamento_CaracteristicasFisicas
        '
        Me.btn_Detalhamento_CaracteristicasFisicas.Name = "btn_Detalhamento_CaracteristicasFisicas"
        Me.btn_Detalhamento_CaracteristicasFisicas.Size = New System.Drawing.Size(249, 22)
        Me.btn_Detalhamento_CaracteristicasFisicas.Text = "Características Físicas e Químicas"
        Me.btn_Detalhamento_CaracteristicasFisicas.ToolTipText = "Lançamento dos Produtos deste Lançamento"
        '
        'btn_NotasFiscais
        '
        Me.btn_NotasFiscais.Name = "btn_NotasFiscais"
        Me.btn_NotasFiscais.Size = New System.Drawing.Size(249, 22)
        Me.btn_NotasFiscais.Text = "Notas Fiscais"
        '
        'btn_Historico_Alteracoes
        '
        Me.btn_Historico_Alteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Historico_Alteracoes.Image = CType(resources.GetObject("btn_Historico_Alteracoes.Image"), System.Drawing.Image)
        Me.btn_Historico_Alteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
        Me.btn_Historico_Alteracoes.Size = New System.Drawing.Size(23, 22)
        Me.btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
        '
        'btn_Copiar
        '
        Me.btn_Copiar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Copiar.Image = CType(resources.GetObject("btn_Copiar.Image"), System.Drawing.Image)
        Me.btn_Copiar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Copiar.Name = "btn_Copiar"
        Me.btn_Copiar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Copiar.ToolTipText = "Copiar Registro Atual"
        '
        'btn_Consulta_Estoque_Lotes
        '
        Me.btn_Consulta_Estoque_Lotes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Consulta_Estoque_Lotes.Image = CType(resources.GetObject("btn_Consulta_Estoque_Lotes.Image"), System.Drawing.Image)
        Me.btn_Consulta_Estoque_Lotes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Consulta_Estoque_Lotes.Name = "btn_Consulta_Estoque_Lotes"
        Me.btn_Consulta_Estoque_Lotes.Size = New System.Drawing.Size(23, 22)
        Me.btn_Consulta_Estoque_Lotes.ToolTipText = "Consulta Estoque por Lotes"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(150, 55)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'txt_Lote
        '
        Me.txt_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Lote.Location = New System.Drawing.Point(214, 99)
        Me.txt_Lote.Name = "txt_Lote"
        Me.txt_Lote.Size = New System.Drawing.Size(595, 21)
        Me.txt_Lote.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(163, 103)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Lote"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(214, 55)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 3
        Me.lbl_Cod.Text = "00000"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(125, 619)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "Observações"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(214, 604)
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(595, 50)
        Me.txt_OBS.TabIndex = 27
        '
        'txt_DtValidade
        '
        Me.txt_DtValidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtValidade.Location = New System.Drawing.Point(214, 220)
        Me.txt_DtValidade.Name = "txt_DtValidade"
        Me.txt_DtValidade.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtValidade.TabIndex = 8
        Me.txt_DtValidade.Tag = "tag_dtvalidade"
        Me.txt_DtValidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(122, 224)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(73, 13)
        Me.Label12.TabIndex = 82
        Me.Label12.Tag = "tag_dtvalidade"
        Me.Label12.Text = "Data Validade"
        '
        'txt_DtFabricacao
        '
        Me.txt_DtFabricacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFabricacao.Location = New System.Drawing.Point(214, 172)
        Me.txt_DtFabricacao.Name = "txt_DtFabricacao"
        Me.txt_DtFabricacao.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFabricacao.TabIndex = 7
        Me.txt_DtFabricacao.Tag = "tag_dtfabricacao"
        Me.txt_DtFabricacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(110, 176)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(85, 13)
        Me.Label6.TabIndex = 84
        Me.Label6.Tag = "tag_dtfabricacao"
        Me.Label6.Text = "Data Fabricação"
        '
        'txt_NrPrazo
        '
        Me.txt_NrPrazo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPrazo.Location = New System.Drawing.Point(214, 196)
        Me.txt_NrPrazo.Name = "txt_NrPrazo"
        Me.txt_NrPrazo.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrPrazo.TabIndex = 9
        Me.txt_NrPrazo.Tag = "tag_nrprazo"
        Me.txt_NrPrazo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(100, 200)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(95, 13)
        Me.Label7.TabIndex = 86
        Me.Label7.Tag = "tag_nrprazo"
        Me.Label7.Text = "Meses de Validade"
        '
        'txt_SubGrupo
        '
        Me.txt_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SubGrupo.Location = New System.Drawing.Point(214, 292)
        Me.txt_SubGrupo.Name = "txt_SubGrupo"
        Me.txt_SubGrupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_SubGrupo.TabIndex = 12
        Me.txt_SubGrupo.Tag = "tag_subgrupo"
        Me.txt_SubGrupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(141, 296)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(54, 13)
        Me.Label10.TabIndex = 89
        Me.Label10.Tag = "tag_subgrupo"
        Me.Label10.Text = "SubGrupo"
        '
        'btn_SubGrupo
        '
        Me.btn_SubGrupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SubGrupo.Location = New System.Drawing.Point(275, 291)
        Me.btn_SubGrupo.Name = "btn_SubGrupo"
        Me.btn_SubGrupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_SubGrupo.TabIndex = 13
        Me.btn_SubGrupo.Tag = "tag_subgrupo"
        Me.btn_SubGrupo.Text = "..."
        Me.btn_SubGrupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SubGrupo.UseVisualStyleBackColor = True
        '
        'lbl_SubGrupo
        '
        Me.lbl_SubGrupo.AutoSize = True
        Me.lbl_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SubGrupo.Location = New System.Drawing.Point(302, 296)
        Me.lbl_SubGrupo.Name = "lbl_SubGrupo"
        Me.lbl_SubGrupo.Size = New System.Drawing.Size(68, 13)
        Me.lbl_SubGrupo.TabIndex = 90
        Me.lbl_SubGrupo.Text = "SUBGRUPO"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(154, 345)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(41, 13)
        Me.Label11.TabIndex = 151
        Me.Label11.Text = "Origem"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmb_Origem
        '
        Me.cmb_Origem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Origem.FormattingEnabled = True
        Me.cmb_Origem.Items.AddRange(New Object() {"1 - Nacional", "2 - Importada"})
        Me.cmb_Origem.Location = New System.Drawing.Point(214, 340)
        Me.cmb_Origem.Name = "cmb_Origem"
        Me.cmb_Origem.Size = New System.Drawing.Size(159, 21)
        Me.cmb_Origem.TabIndex = 16
        '
        'btn_Fornecedor
        '
        Me.btn_Fornecedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Fornecedor.Location = New System.Drawing.Point(275, 315)
        Me.btn_Fornecedor.Name = "btn_Fornecedor"
        Me.btn_Fornecedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Fornecedor.TabIndex = 15
        Me.btn_Fornecedor.Tag = "tag_fornecedor"
        Me.btn_Fornecedor.Text = "..."
        Me.btn_Fornecedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Fornecedor.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(133, 320)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(62, 13)
        Me.Label13.TabIndex = 149
        Me.Label13.Tag = "tag_fornecedor"
        Me.Label13.Text = "Fornecedor"
        '
        'lbl_Fornecedor
        '
        Me.lbl_Fornecedor.AutoSize = True
        Me.lbl_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Fornecedor.Location = New System.Drawing.Point(302, 320)
        Me.lbl_Fornecedor.Name = "lbl_Fornecedor"
        Me.lbl_Fornecedor.Size = New System.Drawing.Size(79, 13)
        Me.lbl_Fornecedor.TabIndex = 148
        Me.lbl_Fornecedor.Text = "FORNECEDOR"
        '
        'txt_Fornecedor
        '
        Me.txt_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Fornecedor.Location = New System.Drawing.Point(214, 316)
        Me.txt_Fornecedor.Name = "txt_Fornecedor"
        Me.txt_Fornecedor.Size = New System.Drawing.Size(60, 21)
        Me.txt_Fornecedor.TabIndex = 14
        Me.txt_Fornecedor.Tag = "tag_fornecedor"
        Me.txt_Fornecedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(143, 369)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(52, 13)
        Me.Label15.TabIndex = 145
        Me.Label15.Text = "Produção"
        '
        'cmb_Producao
        '
        Me.cmb_Producao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Producao.FormattingEnabled = True
        Me.cmb_Producao.Items.AddRange(New Object() {"1 - Interna", "2 - Externa"})
        Me.cmb_Producao.Location = New System.Drawing.Point(214, 364)
        Me.cmb_Producao.Name = "cmb_Producao"
        Me.cmb_Producao.Size = New System.Drawing.Size(159, 21)
        Me.cmb_Producao.TabIndex = 17
        '
        'btn_Fabricante
        '
        Me.btn_Fabricante.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Fabricante.Location = New System.Drawing.Point(275, 387)
        Me.btn_Fabricante.Name = "btn_Fabricante"
        Me.btn_Fabricante.Size = New System.Drawing.Size(25, 23)
        Me.btn_Fabricante.TabIndex = 19
        Me.btn_Fabricante.Tag = "tag_fabricante"
        Me.btn_Fabricante.Text = "..."
        Me.btn_Fabricante.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Fabricante.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(137, 392)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(58, 13)
        Me.Label16.TabIndex = 155
        Me.Label16.Tag = "tag_fabricante"
        Me.Label16.Text = "Fabricante"
        '
        'lbl_Fabricante
        '
        Me.lbl_Fabricante.AutoSize = True
        Me.lbl_Fabricante.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Fabricante.Location = New System.Drawing.Point(302, 392)
        Me.lbl_Fabricante.Name = "lbl_Fabricante"
        Me.lbl_Fabricante.Size = New System.Drawing.Size(76, 13)
        Me.lbl_Fabricante.TabIndex = 154
        Me.lbl_Fabricante.Text = "FABRICANTE"
        '
        'txt_Fabricante
        '
        Me.txt_Fabricante.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Fabricante.Location = New System.Drawing.Point(214, 388)
        Me.txt_Fabricante.Name = "txt_Fabricante"
        Me.txt_Fabricante.Size = New System.Drawing.Size(60, 21)
        Me.txt_Fabricante.TabIndex = 18
        Me.txt_Fabricante.Tag = "tag_fabricante"
        Me.txt_Fabricante.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(128, 416)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(67, 13)
        Me.Label18.TabIndex = 157
        Me.Label18.Tag = "tag_nrlote_original"
        Me.Label18.Text = "Lote Original"
        '
        'txt_NrLote_Original
        '
        Me.txt_NrLote_Original.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrLote_Original.Location = New System.Drawing.Point(214, 412)
        Me.txt_NrLote_Original.Name = "txt_NrLote_Original"
        Me.txt_NrLote_Original.Size = New System.Drawing.Size(270, 21)
        Me.txt_NrLote_Original.TabIndex = 20
        Me.txt_NrLote_Original.Tag = "tag_nrlote_original"
        '
        'txt_DtEntrada
        '
        Me.txt_DtEntrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEntrada.Location = New System.Drawing.Point(214, 147)
        Me.txt_DtEntrada.Name = "txt_DtEntrada"
        Me.txt_DtEntrada.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtEntrada.TabIndex = 6
        Me.txt_DtEntrada.Tag = "tag_dtentrada"
        Me.txt_DtEntrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(124, 151)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(71, 13)
        Me.Label19.TabIndex = 159
        Me.Label19.Tag = "tag_dtentrada"
        Me.Label19.Text = "Data Entrada"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(69, 464)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(126, 13)
        Me.Label20.TabIndex = 161
        Me.Label20.Tag = "tag_nrquantidade"
        Me.Label20.Text = "Quantidade de Etiquetas"
        '
        'txt_NrQuantidade
        '
        Me.txt_NrQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrQuantidade.Location = New System.Drawing.Point(214, 460)
        Me.txt_NrQuantidade.Name = "txt_NrQuantidade"
        Me.txt_NrQuantidade.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrQuantidade.TabIndex = 22
        Me.txt_NrQuantidade.Tag = "tag_nrquantidade"
        Me.txt_NrQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_Unidade
        '
        Me.txt_Unidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Unidade.Location = New System.Drawing.Point(214, 508)
        Me.txt_Unidade.Name = "txt_Unidade"
        Me.txt_Unidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Unidade.TabIndex = 24
        Me.txt_Unidade.Tag = "tag_unidade"
        Me.txt_Unidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(149, 512)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(46, 13)
        Me.Label21.TabIndex = 164
        Me.Label21.Tag = "tag_unidade"
        Me.Label21.Text = "Unidade"
        '
        'btn_Unidade
        '
        Me.btn_Unidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Unidade.Location = New System.Drawing.Point(275, 507)
        Me.btn_Unidade.Name = "btn_Unidade"
        Me.btn_Unidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Unidade.TabIndex = 25
        Me.btn_Unidade.Tag = "tag_unidade"
        Me.btn_Unidade.Text = "..."
        Me.btn_Unidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Unidade.UseVisualStyleBackColor = True
        '
        'lbl_Unidade
        '
        Me.lbl_Unidade.AutoSize = True
        Me.lbl_Unidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Unidade.Location = New System.Drawing.Point(302, 512)
        Me.lbl_Unidade.Name = "lbl_Unidade"
        Me.lbl_Unidade.Size = New System.Drawing.Size(57, 13)
        Me.lbl_Unidade.TabIndex = 165
        Me.lbl_Unidade.Text = "UNIDADE"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(75, 583)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(120, 13)
        Me.Label22.TabIndex = 167
        Me.Label22.Text = "Nome Técnico de Laudo"
        '
        'txt_NomeTecnico
        '
        Me.txt_NomeTecnico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NomeTecnico.Location = New System.Drawing.Point(214, 580)
        Me.txt_NomeTecnico.Name = "txt_NomeTecnico"
        Me.txt_NomeTecnico.Size = New System.Drawing.Size(595, 21)
        Me.txt_NomeTecnico.TabIndex = 26
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(44, 440)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(151, 13)
        Me.Label14.TabIndex = 169
        Me.Label14.Tag = "tag_nrregistro"
        Me.Label14.Text = "Nr. Registro Conselho Técnico"
        '
        'txt_NrRegistro
        '
        Me.txt_NrRegistro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrRegistro.Location = New System.Drawing.Point(214, 436)
        Me.txt_NrRegistro.MaxLength = 20
        Me.txt_NrRegistro.Name = "txt_NrRegistro"
        Me.txt_NrRegistro.Size = New System.Drawing.Size(159, 21)
        Me.txt_NrRegistro.TabIndex = 21
        Me.txt_NrRegistro.Tag = "tag_nrregistro"
        Me.txt_NrRegistro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(214, 75)
        Me.txt_Codigo.MaxLength = 15
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(159, 21)
        Me.txt_Codigo.TabIndex = 4
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(99, 79)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(96, 13)
        Me.Label17.TabIndex = 171
        Me.Label17.Text = "Número do Lote"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(823, 22)
        Me.stb_Usuarios.TabIndex = 1
        Me.stb_Usuarios.Text = "StatusStrip1"
        '
        'ed_DtCadastro
        '
        Me.ed_DtCadastro.Name = "ed_DtCadastro"
        Me.ed_DtCadastro.Size = New System.Drawing.Size(93, 17)
        Me.ed_DtCadastro.Text = "Cadastrado em: "
        '
        'lbl_DtCadastro
        '
        Me.lbl_DtCadastro.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lbl_DtCadastro.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.lbl_DtCadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtCadastro.Name = "lbl_DtCadastro"
        Me.lbl_DtCadastro.Size = New System.Drawing.Size(130, 17)
        Me.lbl_DtCadastro.Text = "99/99/9999 00:00:00"
        Me.lbl_DtCadastro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ed_Usuario_Cadastro
        '
        Me.ed_Usuario_Cadastro.Name = "ed_Usuario_Cadastro"
        Me.ed_Usuario_Cadastro.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Cadastro.Text = " por "
        '
        'lbl_Usuario
        '
        Me.lbl_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Usuario.Name = "lbl_Usuario"
        Me.lbl_Usuario.Size = New System.Drawing.Size(111, 17)
        Me.lbl_Usuario.Text = "Usuário Cadastrou"
        '
        'ed_DtAtualizacao
        '
        Me.ed_DtAtualizacao.Name = "ed_DtAtualizacao"
        Me.ed_DtAtualizacao.Size = New System.Drawing.Size(92, 17)
        Me.ed_DtAtualizacao.Text = " Atualizado em: "
        '
        'lbl_DtAtualizacao
        '
        Me.lbl_DtAtualizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtAtualizacao.Name = "lbl_DtAtualizacao"
        Me.lbl_DtAtualizacao.Size = New System.Drawing.Size(140, 17)
        Me.lbl_DtAtualizacao.Text = "99/99/9999 00:00:0000"
        '
        'ed_Usuario_Atualizou
        '
        Me.ed_Usuario_Atualizou.Name = "ed_Usuario_Atualizou"
        Me.ed_Usuario_Atualizou.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Atualizou.Text = " por "
        '
        'lbl_UsuarioAt
        '
        Me.lbl_UsuarioAt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UsuarioAt.Name = "lbl_UsuarioAt"
        Me.lbl_UsuarioAt.Size = New System.Drawing.Size(106, 17)
        Me.lbl_UsuarioAt.Text = "Usuário Atualizou"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(86, 488)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(109, 13)
        Me.Label4.TabIndex = 174
        Me.Label4.Tag = "tag_nrquantidade_produto"
        Me.Label4.Text = "Quantidade Produtos"
        '
        'txt_NrQuantidade_Produto
        '
        Me.txt_NrQuantidade_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrQuantidade_Produto.Location = New System.Drawing.Point(214, 484)
        Me.txt_NrQuantidade_Produto.Name = "txt_NrQuantidade_Produto"
        Me.txt_NrQuantidade_Produto.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrQuantidade_Produto.TabIndex = 23
        Me.txt_NrQuantidade_Produto.Tag = "tag_nrquantidade_produto"
        Me.txt_NrQuantidade_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_Produto
        '
        Me.lbl_Produto.AutoSize = True
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(301, 272)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(61, 13)
        Me.lbl_Produto.TabIndex = 178
        Me.lbl_Produto.Text = "PRODUTO"
        '
        'btn_Produto
        '
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(274, 267)
        Me.btn_Produto.Name = "btn_Produto"
        Me.btn_Produto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Produto.TabIndex = 11
        Me.btn_Produto.Tag = "tag_produto"
        Me.btn_Produto.Text = "..."
        Me.btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Produto.UseVisualStyleBackColor = True
        '
        'lab_Produto
        '
        Me.lab_Produto.AutoSize = True
        Me.lab_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Produto.Location = New System.Drawing.Point(150, 272)
        Me.lab_Produto.Name = "lab_Produto"
        Me.lab_Produto.Size = New System.Drawing.Size(45, 13)
        Me.lab_Produto.TabIndex = 177
        Me.lab_Produto.Tag = "tag_produto"
        Me.lab_Produto.Text = "Produto"
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(214, 268)
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Produto.TabIndex = 10
        Me.txt_Produto.Tag = "tag_produto"
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(72, 248)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(123, 13)
        Me.Label5.TabIndex = 180
        Me.Label5.Text = "Validar Data de Validade"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmb_Validar_Data_Validade
        '
        Me.cmb_Validar_Data_Validade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Data_Validade.FormattingEnabled = True
        Me.cmb_Validar_Data_Validade.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Data_Validade.Location = New System.Drawing.Point(214, 244)
        Me.cmb_Validar_Data_Validade.Name = "cmb_Validar_Data_Validade"
        Me.cmb_Validar_Data_Validade.Size = New System.Drawing.Size(85, 21)
        Me.cmb_Validar_Data_Validade.TabIndex = 179
        '
        'txtVencimentoSuspensaoTributos
        '
        Me.txtVencimentoSuspensaoTributos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVencimentoSuspensaoTributos.Location = New System.Drawing.Point(214, 123)
        Me.txtVencimentoSuspensaoTributos.Name = "txtVencimentoSuspensaoTributos"
        Me.txtVencimentoSuspensaoTributos.Size = New System.Drawing.Size(86, 21)
        Me.txtVencimentoSuspensaoTributos.TabIndex = 181
        Me.txtVencimentoSuspensaoTributos.Tag = "tag_dtentrada"
        Me.txtVencimentoSuspensaoTributos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(10, 127)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(185, 13)
        Me.Label8.TabIndex = 182
        Me.Label8.Tag = "tag_dtentrada"
        Me.Label8.Text = "Data Vencimento Suspensão Tributos"
        '
        'lb_PesoBrutoUnitario
        '
        Me.lb_PesoBrutoUnitario.AutoSize = True
        Me.lb_PesoBrutoUnitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_PesoBrutoUnitario.Location = New System.Drawing.Point(96, 535)
        Me.lb_PesoBrutoUnitario.Name = "lb_PesoBrutoUnitario"
        Me.lb_PesoBrutoUnitario.Size = New System.Drawing.Size(99, 13)
        Me.lb_PesoBrutoUnitario.TabIndex = 184
        Me.lb_PesoBrutoUnitario.Tag = ""
        Me.lb_PesoBrutoUnitario.Text = "Peso Bruto Unitário"
        '
        'txt_PesoBrutoUnitario
        '
        Me.txt_PesoBrutoUnitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PesoBrutoUnitario.Location = New System.Drawing.Point(214, 532)
        Me.txt_PesoBrutoUnitario.Name = "txt_PesoBrutoUnitario"
        Me.txt_PesoBrutoUnitario.Size = New System.Drawing.Size(86, 21)
        Me.txt_PesoBrutoUnitario.TabIndex = 183
        Me.txt_PesoBrutoUnitario.Tag = ""
        Me.txt_PesoBrutoUnitario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lb_PesoLiquidoUnitario
        '
        Me.lb_PesoLiquidoUnitario.AutoSize = True
        Me.lb_PesoLiquidoUnitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_PesoLiquidoUnitario.Location = New System.Drawing.Point(89, 559)
        Me.lb_PesoLiquidoUnitario.Name = "lb_PesoLiquidoUnitario"
        Me.lb_PesoLiquidoUnitario.Size = New System.Drawing.Size(106, 13)
        Me.lb_PesoLiquidoUnitario.TabIndex = 186
        Me.lb_PesoLiquidoUnitario.Tag = ""
        Me.lb_PesoLiquidoUnitario.Text = "Peso Líquido Unitário"
        '
        'txt_PesoLiquidoUnitario
        '
        Me.txt_PesoLiquidoUnitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PesoLiquidoUnitario.Location = New System.Drawing.Point(214, 556)
        Me.txt_PesoLiquidoUnitario.Name = "txt_PesoLiquidoUnitario"
        Me.txt_PesoLiquidoUnitario.Size = New System.Drawing.Size(86, 21)
        Me.txt_PesoLiquidoUnitario.TabIndex = 185
        Me.txt_PesoLiquidoUnitario.Tag = ""
        Me.txt_PesoLiquidoUnitario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'frm_Lotes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(823, 664)
        Me.Controls.Add(Me.lb_PesoLiquidoUnitario)
        Me.Controls.Add(Me.txt_PesoLiquidoUnitario)
        Me.Controls.Add(Me.lb_PesoBrutoUnitario)
        Me.Controls.Add(Me.txt_PesoBrutoUnitario)
        Me.Controls.Add(Me.txtVencimentoSuspensaoTributos)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmb_Validar_Data_Validade)
        Me.Controls.Add(Me.lbl_Produto)
        Me.Controls.Add(Me.btn_Produto)
        Me.Controls.Add(Me.lab_Produto)
        Me.Controls.Add(Me.txt_Produto)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txt_NrQuantidade_Produto)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.txt_Codigo)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txt_NrRegistro)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.txt_NomeTecnico)
        Me.Controls.Add(Me.txt_Unidade)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.btn_Unidade)
        Me.Controls.Add(Me.lbl_Unidade)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.txt_NrQuantidade)
        Me.Controls.Add(Me.txt_DtEntrada)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.txt_NrLote_Original)
        Me.Controls.Add(Me.btn_Fabricante)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.lbl_Fabricante)
        Me.Controls.Add(Me.txt_Fabricante)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.cmb_Origem)
        Me.Controls.Add(Me.btn_Fornecedor)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.lbl_Fornecedor)
        Me.Controls.Add(Me.txt_Fornecedor)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.cmb_Producao)
        Me.Controls.Add(Me.txt_SubGrupo)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.btn_SubGrupo)
        Me.Controls.Add(Me.lbl_SubGrupo)
        Me.Controls.Add(Me.txt_NrPrazo)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txt_DtFabricacao)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txt_DtValidade)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txt_OBS)
        Me.Controls.Add(Me.lbl_Cod)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txt_Lote)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Lotes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "3"
        Me.Text = "Cadastro de Lotes"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
