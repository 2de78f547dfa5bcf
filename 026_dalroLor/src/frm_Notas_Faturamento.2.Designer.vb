Partial Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Notas_Faturamento))
        Me.btn_ConsultaSituacaoNFSe.Size = New System.Drawing.Size(344, 22)
        Me.btn_ConsultaSituacaoNFSe.Text = "NFS-e Consulta Situação"
        '
        'btn_ConsultaLoteNFSe
        '
        Me.btn_ConsultaLoteNFSe.Name = "btn_ConsultaLoteNFSe"
        Me.btn_ConsultaLoteNFSe.Size = New System.Drawing.Size(344, 22)
        Me.btn_ConsultaLoteNFSe.Text = "NFS-e Consulta Lote"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(341, 6)
        '
        'FormulárioGuiaTráfegoToolStripMenuItem
        '
        Me.FormulárioGuiaTráfegoToolStripMenuItem.Name = "FormulárioGuiaTráfegoToolStripMenuItem"
        Me.FormulárioGuiaTráfegoToolStripMenuItem.Size = New System.Drawing.Size(344, 22)
        Me.FormulárioGuiaTráfegoToolStripMenuItem.Text = "Formulário Guia Tráfego"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Duplicata
        '
        Me.btn_Duplicata.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Duplicata.Image = CType(resources.GetObject("btn_Duplicata.Image"), System.Drawing.Image)
        Me.btn_Duplicata.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Duplicata.Name = "btn_Duplicata"
        Me.btn_Duplicata.Size = New System.Drawing.Size(23, 22)
        Me.btn_Duplicata.Text = "Impressão de Duplicata"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Refaz_Contabilizacao
        '
        Me.btn_Refaz_Contabilizacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Refaz_Contabilizacao.Image = CType(resources.GetObject("btn_Refaz_Contabilizacao.Image"), System.Drawing.Image)
        Me.btn_Refaz_Contabilizacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Refaz_Contabilizacao.Name = "btn_Refaz_Contabilizacao"
        Me.btn_Refaz_Contabilizacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Refaz_Contabilizacao.Text = "Refazer Contabilização do Lançamento Atual"
        '
        'btn_Boleto
        '
        Me.btn_Boleto.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Boleto.Image = CType(resources.GetObject("btn_Boleto.Image"), System.Drawing.Image)
        Me.btn_Boleto.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Boleto.Name = "btn_Boleto"
        Me.btn_Boleto.Size = New System.Drawing.Size(23, 22)
        Me.btn_Boleto.ToolTipText = "Imprimir Boletos"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Receituario
        '
        Me.btn_Receituario.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Receituario.Image = CType(resources.GetObject("btn_Receituario.Image"), System.Drawing.Image)
        Me.btn_Receituario.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Receituario.Name = "btn_Receituario"
        Me.btn_Receituario.Size = New System.Drawing.Size(23, 22)
        Me.btn_Receituario.ToolTipText = "Gerar Receituário Agronômico"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Importar_Doc
        '
        Me.btn_Importar_Doc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Importar_Doc.Image = CType(resources.GetObject("btn_Importar_Doc.Image"), System.Drawing.Image)
        Me.btn_Importar_Doc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Importar_Doc.Name = "btn_Importar_Doc"
        Me.btn_Importar_Doc.Size = New System.Drawing.Size(23, 22)
        Me.btn_Importar_Doc.ToolTipText = "Importar / Scanear Documentos"
        '
        'btn_Importar_Dados
        '
        Me.btn_Importar_Dados.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Importar_Dados.Image = CType(resources.GetObject("btn_Importar_Dados.Image"), System.Drawing.Image)
        Me.btn_Importar_Dados.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Importar_Dados.Name = "btn_Importar_Dados"
        Me.btn_Importar_Dados.Size = New System.Drawing.Size(23, 22)
        Me.btn_Importar_Dados.ToolTipText = "Importar Dados"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Custos
        '
        Me.btn_Custos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Custos.Image = CType(resources.GetObject("btn_Custos.Image"), System.Drawing.Image)
        Me.btn_Custos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Custos.Name = "btn_Custos"
        Me.btn_Custos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Custos.Text = "Desdobramento de Custos"
        '
        'btn_Ajustar
        '
        Me.btn_Ajustar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajustar.Image = CType(resources.GetObject("btn_Ajustar.Image"), System.Drawing.Image)
        Me.btn_Ajustar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajustar.Name = "btn_Ajustar"
        Me.btn_Ajustar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Ajustar.ToolTipText = "Ajuste de Base de Impostos"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 25)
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
        'btn_Gerar_Financeiro
        '
        Me.btn_Gerar_Financeiro.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Gerar_Financeiro.Image = CType(resources.GetObject("btn_Gerar_Financeiro.Image"), System.Drawing.Image)
        Me.btn_Gerar_Financeiro.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Gerar_Financeiro.Name = "btn_Gerar_Financeiro"
        Me.btn_Gerar_Financeiro.Size = New System.Drawing.Size(23, 22)
        Me.btn_Gerar_Financeiro.ToolTipText = "Gerar Financeiro Títulos a Receber"
        '
        'btnEnviarEDoc
        '
        Me.btnEnviarEDoc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEnviarEDoc.Image = CType(resources.GetObject("btnEnviarEDoc.Image"), System.Drawing.Image)
        Me.btnEnviarEDoc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEnviarEDoc.Name = "btnEnviarEDoc"
        Me.btnEnviarEDoc.Size = New System.Drawing.Size(23, 22)
        Me.btnEnviarEDoc.Text = "Enviar Relatório e-Doc"
        '
        'btn_Registro_Bloqueado_Edicao
        '
        Me.btn_Registro_Bloqueado_Edicao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Registro_Bloqueado_Edicao.Image = CType(resources.GetObject("btn_Registro_Bloqueado_Edicao.Image"), System.Drawing.Image)
        Me.btn_Registro_Bloqueado_Edicao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Registro_Bloqueado_Edicao.Name = "btn_Registro_Bloqueado_Edicao"
        Me.btn_Registro_Bloqueado_Edicao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Registro_Bloqueado_Edicao.ToolTipText = "Registro Bloqueado [Vermelho - Está em Edição por Outro Usuário]"
        '
        'btnCalc
        '
        Me.btnCalc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCalc.Enabled = False
        Me.btnCalc.Image = CType(resources.GetObject("btnCalc.Image"), System.Drawing.Image)
        Me.btnCalc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCalc.Name = "btnCalc"
        Me.btnCalc.Size = New System.Drawing.Size(23, 22)
        Me.btnCalc.Text = "Calc"
        Me.btnCalc.Visible = False
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(255, 7)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 25
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(227, 2)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 22
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(167, 3)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 21
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(277, 7)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 28
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(227, 2)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 24
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(167, 3)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 23
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Transportador
        '
        Me.lbl_Transportador.AutoSize = True
        Me.lbl_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Transportador.Location = New System.Drawing.Point(255, 6)
        Me.lbl_Transportador.Name = "lbl_Transportador"
        Me.lbl_Transportador.Size = New System.Drawing.Size(106, 13)
        Me.lbl_Transportador.TabIndex = 62
        Me.lbl_Transportador.Text = "TRANSPORTADOR"
        '
        'btn_Transportador
        '
        Me.btn_Transportador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Transportador.Location = New System.Drawing.Point(227, 2)
        Me.btn_Transportador.Name = "btn_Transportador"
        Me.btn_Transportador.Size = New System.Drawing.Size(25, 23)
        Me.btn_Transportador.TabIndex = 31
        Me.btn_Transportador.TabStop = False
        Me.btn_Transportador.Tag = "tag_transportador"
        Me.btn_Transportador.Text = "..."
        Me.btn_Transportador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Transportador.UseVisualStyleBackColor = True
        '
        'txt_Transportador
        '
        Me.txt_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Transportador.Location = New System.Drawing.Point(167, 3)
        Me.txt_Transportador.Name = "txt_Transportador"
        Me.txt_Transportador.Size = New System.Drawing.Size(60, 21)
        Me.txt_Transportador.TabIndex = 30
        Me.txt_Transportador.Tag = "tag_transportador"
        Me.txt_Transportador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(75, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 65
        Me.Label2.Tag = "tag_obs"
        Me.Label2.Text = "Complemento"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.GroupBox1.Controls.Add(Me.FlowLayoutPanel1)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.ed_NrItens)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox1.Location = New System.Drawing.Point(0, 604)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1370, 145)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Valores Totais do Lançamento"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.AutoScroll = True
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel7)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel8)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel19)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel33)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel43)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel44)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel45)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel46)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel47)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel48)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel49)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel62)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel63)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel50)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel51)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel52)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel53)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel54)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel55)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel56)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel57)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel58)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel59)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel60)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(35, 15)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(1332, 128)
        Me.FlowLayoutPanel1.TabIndex = 155
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.ed_VlBase_ICMS)
        Me.Panel7.Controls.Add(Me.Label29)
        Me.Panel7.Location = New System.Drawing.Point(2, 2)
        Me.Panel7.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(111, 38)
        Me.Panel7.TabIndex = 0
        '
        'ed_VlBase_ICMS
        '
        Me.ed_VlBase_ICMS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlBase_ICMS.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_VlBase_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlBase_ICMS.Location = New System.Drawing.Point(0, 17)
        Me.ed_VlBase_ICMS.Name = "ed_VlBase_ICMS"
        Me.ed_VlBase_ICMS.ReadOnly = True
        Me.ed_VlBase_ICMS.Size = New System.Drawing.Size(111, 21)
        Me.ed_VlBase_ICMS.TabIndex = 89
        Me.ed_VlBase_ICMS.Text = "0,00"
        Me.ed_VlBase_ICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(0, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(76, 13)
        Me.Label29.TabIndex = 99
        Me.Label29.Text = "VL. Base ICMS"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.ed_VlICMS)
        Me.Panel8.Controls.Add(Me.Label22)
        Me.Panel8.Location = New System.Drawing.Point(117, 2)
        Me.Panel8.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(111, 38)
        Me.Panel8.TabIndex = 1
        '
        'ed_VlICMS
        '
        Me.ed_VlICMS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlICMS.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_VlICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlICMS.Location = New System.Drawing.Point(0, 17)
        Me.ed_VlICMS.Name = "ed_VlICMS"
        Me.ed_VlICMS.ReadOnly = True
        Me.ed_VlICMS.Size = New System.Drawing.Size(111, 21)
        Me.ed_VlICMS.TabIndex = 100
        Me.ed_VlICMS.Text = "0,00"
        Me.ed_VlICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(0, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(50, 13)
        Me.Label22.TabIndex = 90
        Me.Label22.Text = "VL. ICMS"
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.ed_VlBase_ICMS_Subst)
        Me.Panel19.Controls.Add(Me.Label26)
        Me.Panel19.Location = New System.Drawing.Point(232, 2)
        Me.Panel19.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(111, 38)
        Me.Panel19.TabIndex = 2
        '
        'ed_VlBase_ICMS_Subst
        '
        Me.ed_VlBase_ICMS_Subst.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlBase_ICMS_Subst.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_VlBase_ICMS_Subst.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlBase_ICMS_Subst.Location = New System.Drawing.Point(0, 17)
        Me.ed_VlBase_ICMS_Subst.Name = "ed_VlBase_ICMS_Subst"
        Me.ed_VlBase_ICMS_Subst.ReadOnly = True
        Me.ed_VlBase_ICMS_Subst.Size = New System.Drawing.Size(111, 21)
        Me.ed_VlBase_ICMS_Subst.TabIndex = 87
        Me.ed_VlBase_ICMS_Subst.Text = "0,00"
        Me.ed_VlBase_ICMS_Subst.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(0, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(84, 13)
        Me.Label26.TabIndex = 88
        Me.Label26.Text = "VL. B. ICMS Sub"
        '
        'Panel33
        '
        Me.Panel33.Controls.Add(Me.ed_VlICMS_Subst)
        Me.Panel33.Controls.Add(Me.Label20)
        Me.Panel33.Location = New System.Drawing.Point(347, 2)
        Me.Panel33.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(111, 38)
        Me.Panel33.TabIndex = 3
        '
        'ed_VlICMS_Subst
        '
        Me.ed_VlICMS_Subst.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlICMS_Subst.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_VlICMS_Subst.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlICMS_Subst.Location = New System.Drawing.Point(0, 17)
        Me.ed_VlICMS_Subst.Name = "ed_VlICMS_Subst"
        Me.ed_VlICMS_Subst.ReadOnly = True
        Me.ed_VlICMS_Subst.Size = New System.Drawing.Size(111, 21)
        Me.ed_VlICMS_Subst.TabIndex = 91
        Me.ed_VlICMS_Subst.Text = "0,00"
        Me.ed_VlICMS_Subst.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(0, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(76, 13)
        Me.Label20.TabIndex = 92
        Me.Label20.Text = "VL. ICMS Subs"
        '
        'Panel43
        '
        Me.Panel43.Controls.Add(Me.ed_VlIPI)
        Me.Panel43.Controls.Add(Me.Label18)
        Me.Panel43.Location = New System.Drawing.Point(462, 2)
        Me.Panel43.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel43.Name = "Panel43"
        Me.Panel43.Size = New System.Drawing.Size(111, 38)
        Me.Panel43.TabIndex = 4
        '
        'ed_VlIPI
        '
        Me.ed_VlIPI.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlIPI.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_VlIPI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlIPI.Location = New System.Drawing.Point(0, 17)
        Me.ed_VlIPI.Name = "ed_VlIPI"
        Me.ed_VlIPI.ReadOnly = True
        Me.ed_VlIPI.Size = New System.Drawing.Size(111, 21)
        Me.ed_VlIPI.TabIndex = 93
        Me.ed_VlIPI.Text = "0,00"
        Me.ed_VlIPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(0, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(39, 13)
        Me.Label18.TabIndex = 94
        Me.Label18.Text = "VL. IPI"
        '
        'Panel44
        '
        Me.Panel44.Controls.Add(Me.ed_VlFcpSt)
        Me.Panel44.Controls.Add(Me.lbVlFcpSt)
        Me.Panel44.Location = New System.Drawing.Point(577, 2)
        Me.Panel44.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel44.Name = "Panel44"
        Me.Panel44.Size = New System.Drawing.Size(111, 38)
        Me.Panel44.TabIndex = 5
        '
        'ed_VlFcpSt
        '
        Me.ed_VlFcpSt.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_VlFcpSt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlFcpSt.Location = New System.Drawing.Point(0, 17)
        Me.ed_VlFcpSt.Name = "ed_VlFcpSt"
        Me.ed_VlFcpSt.ReadOnly = True
        Me.ed_VlFcpSt.Size = New System.Drawing.Size(111, 21)
        Me.ed_VlFcpSt.TabIndex = 139
        Me.ed_VlFcpSt.Text = "0,00"
        Me.ed_VlFcpSt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbVlFcpSt
        '
        Me.lbVlFcpSt.AutoSize = True
        Me.lbVlFcpSt.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbVlFcpSt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbVlFcpSt.Location = New System.Drawing.Point(0, 0)
        Me.lbVlFcpSt.Name = "lbVlFcpSt"
        Me.lbVlFcpSt.Size = New System.Drawing.Size(56, 13)
        Me.lbVlFcpSt.TabIndex = 140
        Me.lbVlFcpSt.Text = "Vl. FCP ST"
        '
        'Panel45
        '
        Me.Panel45.Controls.Add(Me.ed_VlAproxTributos)
        Me.Panel45.Controls.Add(Me.Label51)
        Me.Panel45.Location = New System.Drawing.Point(692, 2)
        Me.Panel45.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel45.Name = "Panel45"
        Me.Panel45.Size = New System.Drawing.Size(111, 38)
        Me.Panel45.TabIndex = 6
        '
        'ed_VlAproxTributos
        '
        Me.ed_VlAproxTributos.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlAproxTributos.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_VlAproxTributos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlAproxTributos.Location = New System.Drawing.Point(0, 17)
        Me.ed_VlAproxTributos.Name = "ed_VlAproxTributos"
        Me.ed_VlAproxTributos.ReadOnly = True
        Me.ed_VlAproxTributos.Size = New System.Drawing.Size(111, 21)
        Me.ed_VlAproxTributos.TabIndex = 107
        Me.ed_VlAproxTributos.Text = "0,00"
        Me.ed_VlAproxTributos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label51.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(0, 0)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(83, 13)
        Me.Label51.TabIndex = 108
        Me.Label51.Text = "VL. Aprox. Trib."
        '
        'Panel46
        '
        Me.Panel46.Controls.Add(Me.ed_VlRetencoes_Produtos)
        Me.Panel46.Controls.Add(Me.lab_VlRetencoes_Produtos)
        Me.Panel46.Location = New System.Drawing.Point(807, 2)
        Me.Panel46.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel46.Name = "Panel46"
        Me.Panel46.Size = New System.Drawing.Size(111, 38)
        Me.Panel46.TabIndex = 7
        '
        'ed_VlRetencoes_Produtos
        '
        Me.ed_VlRetencoes_Produtos.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlRetencoes_Produtos.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_VlRetencoes_Produtos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlRetencoes_Produtos.Location = New System.Drawing.Point(0, 17)
        Me.ed_VlRetencoes_Produtos.Name = "ed_VlRetencoes_Produtos"
        Me.ed_VlRetencoes_Produtos.ReadOnly = True
        Me.ed_VlRetencoes_Produtos.Size = New System.Drawing.Size(111, 21)
        Me.ed_VlRetencoes_Produtos.TabIndex = 109
        Me.ed_VlRetencoes_Produtos.Text = "0,00"
        Me.ed_VlRetencoes_Produtos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_VlRetencoes_Produtos
        '
        Me.lab_VlRetencoes_Produtos.AutoSize = True
        Me.lab_VlRetencoes_Produtos.Dock = System.Windows.Forms.DockStyle.Top
        Me.lab_VlRetencoes_Produtos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_VlRetencoes_Produtos.Location = New System.Drawing.Point(0, 0)
        Me.lab_VlRetencoes_Produtos.Name = "lab_VlRetencoes_Produtos"
        Me.lab_VlRetencoes_Produtos.Size = New System.Drawing.Size(75, 13)
        Me.lab_VlRetencoes_Produtos.TabIndex = 110
        Me.lab_VlRetencoes_Produtos.Text = "VL. Ret. Prod."
        '
        'Panel47
        '
        Me.Panel47.Controls.Add(Me.Label7)
        Me.Panel47.Controls.Add(Me.ed_VlTotal_Descontos)
        Me.Panel47.Location = New System.Drawing.Point(922, 2)
        Me.Panel47.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel47.Name = "Panel47"
        Me.Panel47.Size = New System.Drawing.Size(111, 38)
        Me.Panel47.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(0, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(97, 13)
        Me.Label7.TabIndex = 106
        Me.Label7.Text = "VL. Desconto Total"
        '
        'ed_VlTotal_Descontos
        '
        Me.ed_VlTotal_Descontos.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlTotal_Descontos.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_VlTotal_Descontos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotal_Descontos.Location = New System.Drawing.Point(0, 17)
        Me.ed_VlTotal_Descontos.Name = "ed_VlTotal_Descontos"
        Me.ed_VlTotal_Descontos.ReadOnly = True
        Me.ed_VlTotal_Descontos.Size = New System.Drawing.Size(111, 21)
        Me.ed_VlTotal_Descontos.TabIndex = 105
        Me.ed_VlTotal_Descontos.Text = "0,00"
        Me.ed_VlTotal_Descontos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel48
        '
        Me.Panel48.Controls.Add(Me.ed_VlRetencoes)
        Me.Panel48.Controls.Add(Me.Label44)
        Me.Panel48.Location = New System.Drawing.Point(1037, 2)
        Me.Panel48.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel48.Name = "Panel48"
        Me.Panel48.Size = New System.Drawing.Size(111, 38)
        Me.Panel48.TabIndex = 9
        '
        'ed_VlRetencoes
        '
        Me.ed_VlRetencoes.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlRetencoes.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_VlRetencoes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlRetencoes.Location = New System.Drawing.Point(0, 17)
        Me.ed_VlRetencoes.Name = "ed_VlRetencoes"
        Me.ed_VlRetencoes.ReadOnly = True
        Me.ed_VlRetencoes.Size = New System.Drawing.Size(111, 21)
        Me.ed_VlRetencoes.TabIndex = 103
        Me.ed_VlRetencoes.Text = "0,00"
        Me.ed_VlRetencoes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(0, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(76, 13)
        Me.Label44.TabIndex = 104
        Me.Label44.Text = "VL. Retenções"
        '
        'Panel49
        '
        Me.Panel49.Controls.Add(Me.ed_VlFunrural)
        Me.Panel49.Controls.Add(Me.Label16)
        Me.Panel49.Location = New System.Drawing.Point(1152, 2)
        Me.Panel49.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel49.Name = "Panel49"
        Me.Panel49.Size = New System.Drawing.Size(111, 38)
        Me.Panel49.TabIndex = 10
        '
        'ed_VlFunrural
        '
        Me.ed_VlFunrural.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlFunrural.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_VlFunrural.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlFunrural.Location = New System.Drawing.Point(0, 17)
        Me.ed_VlFunrural.Name = "ed_VlFunrural"
        Me.ed_VlFunrural.ReadOnly = True
        Me.ed_VlFunrural.Size = New System.Drawing.Size(111, 21)
        Me.ed_VlFunrural.TabIndex = 95
        Me.ed_VlFunrural.Text = "0,00"
        Me.ed_VlFunrural.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(0, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(65, 13)
        Me.Label16.TabIndex = 96
        Me.Label16.Text = "VL. Funrural"
        '
        'Panel62
        '
        Me.Panel62.Controls.Add(Me.ed_VlFUST)
        Me.Panel62.Controls.Add(Me.Label65)
        Me.Panel62.Location = New System.Drawing.Point(2, 44)
        Me.Panel62.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel62.Name = "Panel62"
        Me.Panel62.Size = New System.Drawing.Size(111, 38)
        Me.Panel62.TabIndex = 21
        '
        'ed_VlFUST
        '
        Me.ed_VlFUST.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlFUST.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_VlFUST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlFUST.Location = New System.Drawing.Point(0, 17)
        Me.ed_VlFUST.Name = "ed_VlFUST"
        Me.ed_VlFUST.ReadOnly = True
        Me.ed_VlFUST.Size = New System.Drawing.Size(111, 21)
        Me.ed_VlFUST.TabIndex = 145
        Me.ed_VlFUST.Text = "0,00"
        Me.ed_VlFUST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label65.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.Location = New System.Drawing.Point(0, 0)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(50, 13)
        Me.Label65.TabIndex = 146
        Me.Label65.Text = "VL. FUST"
        '
        'Panel63
        '
        Me.Panel63.Controls.Add(Me.ed_VlFunttel)
        Me.Panel63.Controls.Add(Me.Label67)
        Me.Panel63.Location = New System.Drawing.Point(117, 44)
        Me.Panel63.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel63.Name = "Panel63"
        Me.Panel63.Size = New System.Drawing.Size(111, 38)
        Me.Panel63.TabIndex = 22
        '
        'ed_VlFunttel
        '
        Me.ed_VlFunttel.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlFunttel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_VlFunttel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlFunttel.Location = New System.Drawing.Point(0, 17)
        Me.ed_VlFunttel.Name = "ed_VlFunttel"
        Me.ed_VlFunttel.ReadOnly = True
        Me.ed_VlFunttel.Size = New System.Drawing.Size(111, 21)
        Me.ed_VlFunttel.TabIndex = 145
        Me.ed_VlFunttel.Text = "0,00"
        Me.ed_VlFunttel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label67.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.Location = New System.Drawing.Point(0, 0)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(59, 13)
        Me.Label67.TabIndex = 146
        Me.Label67.Text = "VL. Funttel"
        '
        'Panel50
        '
        Me.Panel50.Controls.Add(Me.ed_VlProdutos)
        Me.Panel50.Controls.Add(Me.Label28)
        Me.Panel50.Location = New System.Drawing.Point(232, 44)
        Me.Panel50.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel50.Name = "Panel50"
        Me.Panel50.Size = New System.Drawing.Size(111, 38)
        Me.Panel50.TabIndex = 23
        '
        'ed_VlProdutos
        '
        Me.ed_VlProdutos.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlProdutos.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_VlProdutos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlProdutos.Location = New System.Drawing.Point(0, 17)
        Me.ed_VlProdutos.Name = "ed_VlProdutos"
        Me.ed_VlProdutos.ReadOnly = True
        Me.ed_VlProdutos.Size = New System.Drawing.Size(111, 21)
        Me.ed_VlProdutos.TabIndex = 84
        Me.ed_VlProdutos.Text = "0,00"
        Me.ed_VlProdutos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(0, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(68, 13)
        Me.Label28.TabIndex = 85
        Me.Label28.Text = "VL. Produtos"
        '
        'Panel51
        '
        Me.Panel51.Controls.Add(Me.ed_VlServicos)
        Me.Panel51.Controls.Add(Me.Label37)
        Me.Panel51.Location = New System.Drawing.Point(347, 44)
        Me.Panel51.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel51.Name = "Panel51"
        Me.Panel51.Size = New System.Drawing.Size(111, 38)
        Me.Panel51.TabIndex = 24
        '
        'ed_VlServicos
        '
        Me.ed_VlServicos.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlServicos.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_VlServicos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlServicos.Location = New System.Drawing.Point(0, 17)
        Me.ed_VlServicos.Name = "ed_VlServicos"
        Me.ed_VlServicos.ReadOnly = True
        Me.ed_VlServicos.Size = New System.Drawing.Size(111, 21)
        Me.ed_VlServicos.TabIndex = 101
        Me.ed_VlServicos.Text = "0,00"
        Me.ed_VlServicos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(0, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(65, 13)
        Me.Label37.TabIndex = 102
        Me.Label37.Text = "VL. Serviços"
        '
        'Panel52
        '
        Me.Panel52.Controls.Add(Me.ed_ValorBaseImpostoSeletivo)
        Me.Panel52.Controls.Add(Me.Label57)
        Me.Panel52.Location = New System.Drawing.Point(462, 44)
        Me.Panel52.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel52.Name = "Panel52"
        Me.Panel52.Size = New System.Drawing.Size(111, 38)
        Me.Panel52.TabIndex = 25
        '
        'ed_ValorBaseImpostoSeletivo
        '
        Me.ed_ValorBaseImpostoSeletivo.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorBaseImpostoSeletivo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_ValorBaseImpostoSeletivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorBaseImpostoSeletivo.Location = New System.Drawing.Point(0, 17)
        Me.ed_ValorBaseImpostoSeletivo.Name = "ed_ValorBaseImpostoSeletivo"
        Me.ed_ValorBaseImpostoSeletivo.ReadOnly = True
        Me.ed_ValorBaseImpostoSeletivo.Size = New System.Drawing.Size(111, 21)
        Me.ed_ValorBaseImpostoSeletivo.TabIndex = 143
        Me.ed_ValorBaseImpostoSeletivo.Text = "0,00"
        Me.ed_ValorBaseImpostoSeletivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label57.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.Location = New System.Drawing.Point(0, 0)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(114, 13)
        Me.Label57.TabIndex = 144
        Me.Label57.Text = "VL. Base Imp. Seletivo"
        '
        'Panel53
        '
        Me.Panel53.Controls.Add(Me.ed_ValorImpostoSeletivo)
        Me.Panel53.Controls.Add(Me.Label59)
        Me.Panel53.Location = New System.Drawing.Point(577, 44)
        Me.Panel53.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel53.Name = "Panel53"
        Me.Panel53.Size = New System.Drawing.Size(111, 38)
        Me.Panel53.TabIndex = 26
        '
        'ed_ValorImpostoSeletivo
        '
        Me.ed_ValorImpostoSeletivo.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorImpostoSeletivo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_ValorImpostoSeletivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorImpostoSeletivo.Location = New System.Drawing.Point(0, 17)
        Me.ed_ValorImpostoSeletivo.Name = "ed_ValorImpostoSeletivo"
        Me.ed_ValorImpostoSeletivo.ReadOnly = True
        Me.ed_ValorImpostoSeletivo.Size = New System.Drawing.Size(111, 21)
        Me.ed_ValorImpostoSeletivo.TabIndex = 145
        Me.ed_ValorImpostoSeletivo.Text = "0,00"
        Me.ed_ValorImpostoSeletivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label59.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.Location = New System.Drawing.Point(0, 0)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(105, 13)
        Me.Label59.TabIndex = 146
        Me.Label59.Text = "VL. Imposto Seletivo"
        '
        'Panel54
        '
        Me.Panel54.Controls.Add(Me.ed_ValorBaseIbsCbs)
        Me.Panel54.Controls.Add(Me.Label60)
        Me.Panel54.Location = New System.Drawing.Point(692, 44)
        Me.Panel54.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel54.Name = "Panel54"
        Me.Panel54.Size = New System.Drawing.Size(111, 38)
        Me.Panel54.TabIndex = 27
        '
        'ed_ValorBaseIbsCbs
        '
        Me.ed_ValorBaseIbsCbs.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorBaseIbsCbs.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_ValorBaseIbsCbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorBaseIbsCbs.Location = New System.Drawing.Point(0, 17)
        Me.ed_ValorBaseIbsCbs.Name = "ed_ValorBaseIbsCbs"
        Me.ed_ValorBaseIbsCbs.ReadOnly = True
        Me.ed_ValorBaseIbsCbs.Size = New System.Drawing.Size(111, 21)
        Me.ed_ValorBaseIbsCbs.TabIndex = 147
        Me.ed_ValorBaseIbsCbs.Text = "0,00"
        Me.ed_ValorBaseIbsCbs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label60.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.Location = New System.Drawing.Point(0, 0)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(96, 13)
        Me.Label60.TabIndex = 148
        Me.Label60.Text = "VL. Base IBS / CBS"
        '
        'Panel55
        '
        Me.Panel55.Controls.Add(Me.ed_ValorIbsMunicipal)
        Me.Panel55.Controls.Add(Me.Label61)
        Me.Panel55.Location = New System.Drawing.Point(807, 44)
        Me.Panel55.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel55.Name = "Panel55"
        Me.Panel55.Size = New System.Drawing.Size(111, 38)
        Me.Panel55.TabIndex = 28
        '
        'ed_ValorIbsMunicipal
        '
        Me.ed_ValorIbsMunicipal.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorIbsMunicipal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_ValorIbsMunicipal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorIbsMunicipal.Location = New System.Drawing.Point(0, 17)
        Me.ed_ValorIbsMunicipal.Name = "ed_ValorIbsMunicipal"
        Me.ed_ValorIbsMunicipal.ReadOnly = True
        Me.ed_ValorIbsMunicipal.Size = New System.Drawing.Size(111, 21)
        Me.ed_ValorIbsMunicipal.TabIndex = 149
        Me.ed_ValorIbsMunicipal.Text = "0,00"
        Me.ed_ValorIbsMunicipal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label61.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.Location = New System.Drawing.Point(0, 0)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(87, 13)
        Me.Label61.TabIndex = 150
        Me.Label61.Text = "VL. IBS Municipal"
        '
        'Panel56
        '
        Me.Panel56.Controls.Add(Me.ed_ValorIbsEstadual)
        Me.Panel56.Controls.Add(Me.Label62)
        Me.Panel56.Location = New System.Drawing.Point(922, 44)
        Me.Panel56.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel56.Name = "Panel56"
        Me.Panel56.Size = New System.Drawing.Size(111, 38)
        Me.Panel56.TabIndex = 29
        '
        'ed_ValorIbsEstadual
        '
        Me.ed_ValorIbsEstadual.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorIbsEstadual.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_ValorIbsEstadual.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorIbsEstadual.Location = New System.Drawing.Point(0, 17)
        Me.ed_ValorIbsEstadual.Name = "ed_ValorIbsEstadual"
        Me.ed_ValorIbsEstadual.ReadOnly = True
        Me.ed_ValorIbsEstadual.Size = New System.Drawing.Size(111, 21)
        Me.ed_ValorIbsEstadual.TabIndex = 151
        Me.ed_ValorIbsEstadual.Text = "0,00"
        Me.ed_ValorIbsEstadual.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label62.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.Location = New System.Drawing.Point(0, 0)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(85, 13)
        Me.Label62.TabIndex = 152
        Me.Label62.Text = "VL. IBS Estadual"
        '
        'Panel57
        '
        Me.Panel57.Controls.Add(Me.Label63)
        Me.Panel57.Controls.Add(Me.ed_ValorCbs)
        Me.Panel57.Location = New System.Drawing.Point(1037, 44)
        Me.Panel57.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel57.Name = "Panel57"
        Me.Panel57.Size = New System.Drawing.Size(111, 38)
        Me.Panel57.TabIndex = 30
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label63.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.Location = New System.Drawing.Point(0, 0)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(44, 13)
        Me.Label63.TabIndex = 154
        Me.Label63.Text = "VL. CBS"
        '
        'ed_ValorCbs
        '
        Me.ed_ValorCbs.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorCbs.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_ValorCbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorCbs.Location = New System.Drawing.Point(0, 17)
        Me.ed_ValorCbs.Name = "ed_ValorCbs"
        Me.ed_ValorCbs.ReadOnly = True
        Me.ed_ValorCbs.Size = New System.Drawing.Size(111, 21)
        Me.ed_ValorCbs.TabIndex = 153
        Me.ed_ValorCbs.Text = "0,00"
        Me.ed_ValorCbs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel58
        '
        Me.Panel58.Controls.Add(Me.Label23)
        Me.Panel58.Controls.Add(Me.txtTotalMoeda)
        Me.Panel58.Location = New System.Drawing.Point(1152, 44)
        Me.Panel58.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel58.Name = "Panel58"
        Me.Panel58.Size = New System.Drawing.Size(111, 38)
        Me.Panel58.TabIndex = 31
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(0, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(100, 13)
        Me.Label23.TabIndex = 142
        Me.Label23.Text = "VL. Total NF Moeda"
        '
        'txtTotalMoeda
        '
        Me.txtTotalMoeda.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotalMoeda.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtTotalMoeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalMoeda.Location = New System.Drawing.Point(0, 17)
        Me.txtTotalMoeda.Name = "txtTotalMoeda"
        Me.txtTotalMoeda.ReadOnly = True
        Me.txtTotalMoeda.Size = New System.Drawing.Size(111, 21)
        Me.txtTotalMoeda.TabIndex = 141
        Me.txtTotalMoeda.Text = "0,00"
        Me.txtTotalMoeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel59
        '
        Me.Panel59.Controls.Add(Me.Label25)
        Me.Panel59.Controls.Add(Me.ed_VlTotalNF)
        Me.Panel59.Location = New System.Drawing.Point(2, 86)
        Me.Panel59.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel59.Name = "Panel59"
        Me.Panel59.Size = New System.Drawing.Size(111, 38)
        Me.Panel59.TabIndex = 32
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(0, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(65, 13)
        Me.Label25.TabIndex = 98
        Me.Label25.Text = "VL. Total NF"
        '
        'ed_VlTotalNF
        '
        Me.ed_VlTotalNF.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlTotalNF.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_VlTotalNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotalNF.Location = New System.Drawing.Point(0, 17)
        Me.ed_VlTotalNF.Name = "ed_VlTotalNF"
        Me.ed_VlTotalNF.ReadOnly = True
        Me.ed_VlTotalNF.Size = New System.Drawing.Size(111, 21)
        Me.ed_VlTotalNF.TabIndex = 97
        Me.ed_VlTotalNF.Text = "0,00"
        Me.ed_VlTotalNF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel60
        '
        Me.Panel60.Controls.Add(Me.ed_VlTotal_Materiais_Contrato)
        Me.Panel60.Controls.Add(Me.lab_VlTotal_Materiais_Contrato)
        Me.Panel60.Location = New System.Drawing.Point(117, 86)
        Me.Panel60.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel60.Name = "Panel60"
        Me.Panel60.Size = New System.Drawing.Size(111, 38)
        Me.Panel60.TabIndex = 33
        '
        'ed_VlTotal_Materiais_Contrato
        '
        Me.ed_VlTotal_Materiais_Contrato.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlTotal_Materiais_Contrato.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_VlTotal_Materiais_Contrato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotal_Materiais_Contrato.Location = New System.Drawing.Point(0, 17)
        Me.ed_VlTotal_Materiais_Contrato.Name = "ed_VlTotal_Materiais_Contrato"
        Me.ed_VlTotal_Materiais_Contrato.ReadOnly = True
        Me.ed_VlTotal_Materiais_Contrato.Size = New System.Drawing.Size(111, 21)
        Me.ed_VlTotal_Materiais_Contrato.TabIndex = 111
        Me.ed_VlTotal_Materiais_Contrato.Text = "0,00"
        Me.ed_VlTotal_Materiais_Contrato.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ed_VlTotal_Materiais_Contrato.Visible = False
        '
        'lab_VlTotal_Materiais_Contrato
        '
        Me.lab_VlTotal_Materiais_Contrato.AutoSize = True
        Me.lab_VlTotal_Materiais_Contrato.Dock = System.Windows.Forms.DockStyle.Top
        Me.lab_VlTotal_Materiais_Contrato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_VlTotal_Materiais_Contrato.Location = New System.Drawing.Point(0, 0)
        Me.lab_VlTotal_Materiais_Contrato.Name = "lab_VlTotal_Materiais_Contrato"
        Me.lab_VlTotal_Materiais_Contrato.Size = New System.Drawing.Size(77, 13)
        Me.lab_VlTotal_Materiais_Contrato.TabIndex = 112
        Me.lab_VlTotal_Materiais_Contrato.Text = "VL. Mat. Cont."
        Me.lab_VlTotal_Materiais_Contrato.Visible = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(16, 17)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(17, 13)
        Me.Label27.TabIndex = 86
        Me.Label27.Text = "IT"
        '
        'ed_NrItens
        '
        Me.ed_NrItens.BackColor = System.Drawing.SystemColors.Window
        Me.ed_NrItens.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_NrItens.Location = New System.Drawing.Point(4, 33)
        Me.ed_NrItens.Name = "ed_NrItens"
        Me.ed_NrItens.Size = New System.Drawing.Size(29, 21)
        Me.ed_NrItens.TabIndex = 83
        Me.ed_NrItens.Text = "0"
        Me.ed_NrItens.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(167, 3)
        Me.txt_OBS.MaxLength = 1500
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(700, 75)
        Me.txt_OBS.TabIndex = 65
        Me.txt_OBS.Tag = "tag_obs"
        '
        'txt_VlDesconto
        '
        Me.txt_VlDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlDesconto.Location = New System.Drawing.Point(167, 3)
        Me.txt_VlDesconto.Name = "txt_VlDesconto"
        Me.txt_VlDesconto.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlDesconto.TabIndex = 53
        Me.txt_VlDesconto.Tag = "tag_vldesconto"
        Me.txt_VlDesconto.Text = "0,00"
        Me.txt_VlDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(79, 7)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(68, 13)
        Me.Label33.TabIndex = 76
        Me.Label33.Tag = "tag_vlseguro"
        Me.Label33.Text = "Valor Seguro"
        '
        'txt_VlOutras
        '
        Me.txt_VlOutras.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlOutras.Location = New System.Drawing.Point(167, 3)
        Me.txt_VlOutras.Name = "txt_VlOutras"
        Me.txt_VlOutras.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlOutras.TabIndex = 54
        Me.txt_VlOutras.Tag = "tag_vloutras"
        Me.txt_VlOutras.Text = "0,00"
        Me.txt_VlOutras.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(69, 7)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(78, 13)
        Me.Label34.TabIndex = 74
    End Sub
End Class
