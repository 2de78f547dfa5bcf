Imports nMivorio.TabOrder
Partial Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Outras_Notas))
        Me.btn_Importar_Dados.Name = "btn_Importar_Dados"
        Me.btn_Importar_Dados.Size = New System.Drawing.Size(23, 22)
        Me.btn_Importar_Dados.ToolTipText = "Importar Dados"
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        Me.btn_Ajustar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajustar.Image = CType(resources.GetObject("btn_Ajustar.Image"), System.Drawing.Image)
        Me.btn_Ajustar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajustar.Name = "btn_Ajustar"
        Me.btn_Ajustar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Ajustar.ToolTipText = "Ajuste de Base de Impostos"
        Me.btn_Copiar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Copiar.Image = CType(resources.GetObject("btn_Copiar.Image"), System.Drawing.Image)
        Me.btn_Copiar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Copiar.Name = "btn_Copiar"
        Me.btn_Copiar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Copiar.ToolTipText = "Copiar Registro Atual"
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        Me.btn_Custos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Custos.Image = CType(resources.GetObject("btn_Custos.Image"), System.Drawing.Image)
        Me.btn_Custos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Custos.Name = "btn_Custos"
        Me.btn_Custos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Custos.Text = "Desdobramento de Custos"
        Me.btn_Markup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Markup.Image = CType(resources.GetObject("btn_Markup.Image"), System.Drawing.Image)
        Me.btn_Markup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Markup.Name = "btn_Markup"
        Me.btn_Markup.Size = New System.Drawing.Size(23, 22)
        Me.btn_Markup.ToolTipText = "Reprocessar Markup Produtos"
        Me.btnEnviarEDoc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEnviarEDoc.Image = CType(resources.GetObject("btnEnviarEDoc.Image"), System.Drawing.Image)
        Me.btnEnviarEDoc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEnviarEDoc.Name = "btnEnviarEDoc"
        Me.btnEnviarEDoc.Size = New System.Drawing.Size(23, 22)
        Me.btnEnviarEDoc.Text = "Enviar Relatório e-Doc"
        Me.btn_Historico_Alteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Historico_Alteracoes.Image = (CType(resources.GetObject("btn_Historico_Alteracoes.Image"), System.Drawing.Image))
        Me.btn_Historico_Alteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
        Me.btn_Historico_Alteracoes.Size = New System.Drawing.Size(23, 22)
        Me.btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
        Me.btn_Registro_Bloqueado_Edicao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Registro_Bloqueado_Edicao.Image = (CType(resources.GetObject("btn_Registro_Bloqueado_Edicao.Image"), System.Drawing.Image))
        Me.btn_Registro_Bloqueado_Edicao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Registro_Bloqueado_Edicao.Name = "btn_Registro_Bloqueado_Edicao"
        Me.btn_Registro_Bloqueado_Edicao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Registro_Bloqueado_Edicao.ToolTipText = "Registro Bloqueado [Vermelho - Está em Edição por Outro Usuário]"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(69, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Lançamento"
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(253, 7)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Entidade.TabIndex = 28
        Me.lbl_Entidade.Text = "CLIENTE"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(225, 2)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 6
        Me.btn_Entidade.TabStop = False
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(165, 3)
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 5
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(253, 7)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 34
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(225, 2)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 8
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'ed_Filial
        '
        Me.ed_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Filial.Location = New System.Drawing.Point(165, 3)
        Me.ed_Filial.Name = "ed_Filial"
        Me.ed_Filial.Size = New System.Drawing.Size(60, 21)
        Me.ed_Filial.TabIndex = 7
        Me.ed_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(40, 7)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(106, 13)
        Me.Label6.TabIndex = 36
        Me.Label6.Text = "Documento Fiscal"
        '
        'ed_Documento
        '
        Me.ed_Documento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Documento.Location = New System.Drawing.Point(165, 3)
        Me.ed_Documento.Name = "ed_Documento"
        Me.ed_Documento.Size = New System.Drawing.Size(60, 21)
        Me.ed_Documento.TabIndex = 13
        Me.ed_Documento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(253, 7)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 50
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(225, 2)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 24
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(165, 3)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 23
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(275, 7)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 54
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(225, 2)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 26
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(165, 3)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 25
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Transportador
        '
        Me.lbl_Transportador.AutoSize = True
        Me.lbl_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Transportador.Location = New System.Drawing.Point(253, 6)
        Me.lbl_Transportador.Name = "lbl_Transportador"
        Me.lbl_Transportador.Size = New System.Drawing.Size(106, 13)
        Me.lbl_Transportador.TabIndex = 62
        Me.lbl_Transportador.Text = "TRANSPORTADOR"
        '
        'btn_Transportador
        '
        Me.btn_Transportador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Transportador.Location = New System.Drawing.Point(225, 2)
        Me.btn_Transportador.Name = "btn_Transportador"
        Me.btn_Transportador.Size = New System.Drawing.Size(25, 23)
        Me.btn_Transportador.TabIndex = 34
        Me.btn_Transportador.TabStop = False
        Me.btn_Transportador.Tag = "tag_transportador"
        Me.btn_Transportador.Text = "..."
        Me.btn_Transportador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Transportador.UseVisualStyleBackColor = True
        '
        'txt_Transportador
        '
        Me.txt_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Transportador.Location = New System.Drawing.Point(165, 3)
        Me.txt_Transportador.Name = "txt_Transportador"
        Me.txt_Transportador.Size = New System.Drawing.Size(60, 21)
        Me.txt_Transportador.TabIndex = 33
        Me.txt_Transportador.Tag = "tag_transportador"
        Me.txt_Transportador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(74, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 65
        Me.Label2.Tag = "tag_obs"
        Me.Label2.Text = "Complemento"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(165, 3)
        Me.txt_OBS.MaxLength = 1500
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(700, 75)
        Me.txt_OBS.TabIndex = 61
        Me.txt_OBS.Tag = "tag_obs"
        '
        'txt_VlDesconto
        '
        Me.txt_VlDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlDesconto.Location = New System.Drawing.Point(165, 3)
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
        Me.Label33.Location = New System.Drawing.Point(78, 6)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(68, 13)
        Me.Label33.TabIndex = 76
        Me.Label33.Tag = "tag_vlseguro"
        Me.Label33.Text = "Valor Seguro"
        '
        'txt_VlOutras
        '
        Me.txt_VlOutras.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlOutras.Location = New System.Drawing.Point(165, 3)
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
        Me.Label34.Location = New System.Drawing.Point(68, 7)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(78, 13)
        Me.Label34.TabIndex = 74
        Me.Label34.Tag = "tag_vloutras"
        Me.Label34.Text = "Outros Valores"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(70, 7)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(76, 13)
        Me.Label35.TabIndex = 73
        Me.Label35.Tag = "tag_vlfrete_nf"
        Me.Label35.Text = "Valor Frete NF"
        '
        'txt_VlFrete_NF
        '
        Me.txt_VlFrete_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlFrete_NF.Location = New System.Drawing.Point(165, 3)
        Me.txt_VlFrete_NF.Name = "txt_VlFrete_NF"
        Me.txt_VlFrete_NF.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlFrete_NF.TabIndex = 49
        Me.txt_VlFrete_NF.Tag = "tag_vlfrete_nf"
        Me.txt_VlFrete_NF.Text = "0,00"
        Me.txt_VlFrete_NF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(67, 7)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(79, 13)
        Me.Label30.TabIndex = 79
        Me.Label30.Tag = "tag_vldesconto"
        Me.Label30.Text = "Valor Desconto"
        '
        'txt_VlSeguro
        '
        Me.txt_VlSeguro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlSeguro.Location = New System.Drawing.Point(165, 3)
        Me.txt_VlSeguro.Name = "txt_VlSeguro"
        Me.txt_VlSeguro.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlSeguro.TabIndex = 55
        Me.txt_VlSeguro.Tag = "tag_vlseguro"
        Me.txt_VlSeguro.Text = "0,00"
        Me.txt_VlSeguro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_Hora_Saida
        '
        Me.lab_Hora_Saida.AutoSize = True
        Me.lab_Hora_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Hora_Saida.Location = New System.Drawing.Point(39, 7)
        Me.lab_Hora_Saida.Name = "lab_Hora_Saida"
        Me.lab_Hora_Saida.Size = New System.Drawing.Size(107, 13)
        Me.lab_Hora_Saida.TabIndex = 82
        Me.lab_Hora_Saida.Tag = "tag_hora_saida"
        Me.lab_Hora_Saida.Text = "Hora Saída / Entrada"
        '
        'txt_Hora_Saida
        '
        Me.txt_Hora_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Hora_Saida.Location = New System.Drawing.Point(165, 3)
        Me.txt_Hora_Saida.Name = "txt_Hora_Saida"
        Me.txt_Hora_Saida.Size = New System.Drawing.Size(60, 21)
        Me.txt_Hora_Saida.TabIndex = 30
        Me.txt_Hora_Saida.Tag = "tag_hora_saida"
        Me.txt_Hora_Saida.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Especie
        '
        Me.txt_Especie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Especie.Location = New System.Drawing.Point(165, 3)
        Me.txt_Especie.MaxLength = 20
        Me.txt_Especie.Name = "txt_Especie"
        Me.txt_Especie.Size = New System.Drawing.Size(86, 21)
        Me.txt_Especie.TabIndex = 39
        Me.txt_Especie.Tag = "tag_especie"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(103, 7)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(43, 13)
        Me.Label14.TabIndex = 86
        Me.Label14.Tag = "tag_especie"
        Me.Label14.Text = "Espécie"
        '
        'txt_Marca
        '
        Me.txt_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Marca.Location = New System.Drawing.Point(165, 3)
        Me.txt_Marca.MaxLength = 20
        Me.txt_Marca.Name = "txt_Marca"
        Me.txt_Marca.Size = New System.Drawing.Size(86, 21)
        Me.txt_Marca.TabIndex = 40
        Me.txt_Marca.Tag = "tag_marca"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(110, 6)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(36, 13)
        Me.Label15.TabIndex = 88
        Me.Label15.Tag = "tag_marca"
        Me.Label15.Text = "Marca"
        '
        'lbl_Status
        '
        Me.lbl_Status.AutoSize = True
        Me.lbl_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Status.Location = New System.Drawing.Point(225, 7)
        Me.lbl_Status.Name = "lbl_Status"
        Me.lbl_Status.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Status.TabIndex = 10
        Me.lbl_Status.Text = "STATUS"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(102, 7)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(44, 13)
        Me.Label24.TabIndex = 93
        Me.Label24.Text = "Status"
        '
        'ed_Status
        '
        Me.ed_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Status.Location = New System.Drawing.Point(165, 3)
        Me.ed_Status.Name = "ed_Status"
        Me.ed_Status.Size = New System.Drawing.Size(60, 21)
        Me.ed_Status.TabIndex = 9
        Me.ed_Status.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtEmissao
        '
        Me.txt_DtEmissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao.Location = New System.Drawing.Point(165, 3)
        Me.txt_DtEmissao.Name = "txt_DtEmissao"
        Me.txt_DtEmissao.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtEmissao.TabIndex = 27
        Me.txt_DtEmissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtLancamento
        '
        Me.txt_DtLancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtLancamento.Location = New System.Drawing.Point(165, 3)
        Me.txt_DtLancamento.Name = "txt_DtLancamento"
        Me.txt_DtLancamento.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtLancamento.TabIndex = 28
        Me.txt_DtLancamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(39, 7)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(107, 13)
        Me.Label31.TabIndex = 98
        Me.Label31.Text = "Data Lançamento"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(63, 8)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(83, 13)
        Me.Label32.TabIndex = 97
        Me.Label32.Text = "Data Emissão"
        '
        'lbl_TipoDoc
        '
        Me.lbl_TipoDoc.AutoSize = True
        Me.lbl_TipoDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_TipoDoc.Location = New System.Drawing.Point(253, 7)
        Me.lbl_TipoDoc.Name = "lbl_TipoDoc"
        Me.lbl_TipoDoc.Size = New System.Drawing.Size(123, 13)
        Me.lbl_TipoDoc.TabIndex = 0
        Me.lbl_TipoDoc.Text = "TIPO DE DOCUMENTO"
        '
        'btn_TipoDoc
        '
        Me.btn_TipoDoc.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TipoDoc.Location = New System.Drawing.Point(225, 2)
        Me.btn_TipoDoc.Name = "btn_TipoDoc"
        Me.btn_TipoDoc.Size = New System.Drawing.Size(25, 23)
        Me.btn_TipoDoc.TabIndex = 4
        Me.btn_TipoDoc.TabStop = False
        Me.btn_TipoDoc.Text = "..."
        Me.btn_TipoDoc.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TipoDoc.UseVisualStyleBackColor = True
        '
        'txt_TipoDoc
        '
        Me.txt_TipoDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TipoDoc.Location = New System.Drawing.Point(165, 3)
        Me.txt_TipoDoc.Name = "txt_TipoDoc"
        Me.txt_TipoDoc.Size = New System.Drawing.Size(60, 21)
        Me.txt_TipoDoc.TabIndex = 3
        Me.txt_TipoDoc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Operacao
        '
        Me.lbl_Operacao.AutoSize = True
        Me.lbl_Operacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Operacao.Location = New System.Drawing.Point(687, 6)
        Me.lbl_Operacao.Name = "lbl_Operacao"
        Me.lbl_Operacao.Size = New System.Drawing.Size(67, 13)
        Me.lbl_Operacao.TabIndex = 102
        Me.lbl_Operacao.Text = "OPERACAO"
        '
        'ed_Lancamento_Faturamento
        '
        Me.ed_Lancamento_Faturamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Lancamento_Faturamento.Location = New System.Drawing.Point(165, 3)
        Me.ed_Lancamento_Faturamento.Name = "ed_Lancamento_Faturamento"
        Me.ed_Lancamento_Faturamento.Size = New System.Drawing.Size(60, 21)
        Me.ed_Lancamento_Faturamento.TabIndex = 15
        Me.ed_Lancamento_Faturamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(86, 7)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(60, 13)
        Me.Label11.TabIndex = 107
        Me.Label11.Text = "Status NFE"
        '
        'ed_Status_NFE
        '
        Me.ed_Status_NFE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Status_NFE.Location = New System.Drawing.Point(165, 3)
        Me.ed_Status_NFE.Name = "ed_Status_NFE"
        Me.ed_Status_NFE.Size = New System.Drawing.Size(520, 21)
        Me.ed_Status_NFE.TabIndex = 21
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(86, 7)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(60, 13)
        Me.Label36.TabIndex = 105
        Me.Label36.Text = "Chave NFE"
        '
        'ed_NFE
        '
        Me.ed_NFE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_NFE.Location = New System.Drawing.Point(165, 3)
        Me.ed_NFE.Name = "ed_NFE"
        Me.ed_NFE.Size = New System.Drawing.Size(520, 21)
        Me.ed_NFE.TabIndex = 20
        '
        'txt_DtSaida
        '
        Me.txt_DtSaida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtSaida.Location = New System.Drawing.Point(165, 3)
        Me.txt_DtSaida.Name = "txt_DtSaida"
        Me.txt_DtSaida.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtSaida.TabIndex = 29
        Me.txt_DtSaida.Tag = "tag_dtsaida"
        Me.txt_DtSaida.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_DtSaida
        '
        Me.lab_DtSaida.AutoSize = True
        Me.lab_DtSaida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtSaida.Location = New System.Drawing.Point(39, 7)
        Me.lab_DtSaida.Name = "lab_DtSaida"
        Me.lab_DtSaida.Size = New System.Drawing.Size(107, 13)
        Me.lab_DtSaida.TabIndex = 109
        Me.lab_DtSaida.Tag = "tag_dtsaida"
        Me.lab_DtSaida.Text = "Data Saída / Entrada"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(94, 7)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(52, 13)
        Me.Label38.TabIndex = 111
        Me.Label38.Text = "Protocolo"
        '
        'ed_NrProtocoloNFE
        '
        Me.ed_NrProtocoloNFE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_NrProtocoloNFE.Location = New System.Drawing.Point(165, 3)
        Me.ed_NrProtocoloNFE.Name = "ed_NrProtocoloNFE"
        Me.ed_NrProtocoloNFE.Size = New System.Drawing.Size(162, 21)
        Me.ed_NrProtocoloNFE.TabIndex = 22
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(80, 7)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(66, 13)
        Me.Label40.TabIndex = 121
        Me.Label40.Tag = "tag_nrpeso_liquido"
        Me.Label40.Text = "Peso Líquido"
        '
        'txt_NrPeso_Liquido
        '
        Me.txt_NrPeso_Liquido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPeso_Liquido.Location = New System.Drawing.Point(165, 3)
        Me.txt_NrPeso_Liquido.Name = "txt_NrPeso_Liquido"
        Me.txt_NrPeso_Liquido.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrPeso_Liquido.TabIndex = 45
        Me.txt_NrPeso_Liquido.Tag = "tag_nrpeso_liquido"
        Me.txt_NrPeso_Liquido.Text = "0,00"
        Me.txt_NrPeso_Liquido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_NrPeso_Bruto
        '
        Me.txt_NrPeso_Bruto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPeso_Bruto.Location = New System.Drawing.Point(165, 3)
        Me.txt_NrPeso_Bruto.Name = "txt_NrPeso_Bruto"
        Me.txt_NrPeso_Bruto.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrPeso_Bruto.TabIndex = 46
        Me.txt_NrPeso_Bruto.Tag = "tag_nrpeso_bruto"
        Me.txt_NrPeso_Bruto.Text = "0,00"
        Me.txt_NrPeso_Bruto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(87, 7)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(59, 13)
        Me.Label41.TabIndex = 120
        Me.Label41.Tag = "tag_nrpeso_bruto"
        Me.Label41.Text = "Peso Bruto"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(69, 7)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(77, 13)
        Me.Label42.TabIndex = 119
        Me.Label42.Tag = "tag_qtdevolumes"
        Me.Label42.Text = "Qtde. Volumes"
        '
        'txt_QtdeVolumes
        '
        Me.txt_QtdeVolumes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_QtdeVolumes.Location = New System.Drawing.Point(165, 3)
        Me.txt_QtdeVolumes.Name = "txt_QtdeVolumes"
        Me.txt_QtdeVolumes.Size = New System.Drawing.Size(86, 21)
        Me.txt_QtdeVolumes.TabIndex = 44
        Me.txt_QtdeVolumes.Tag = "tag_qtdevolumes"
        Me.txt_QtdeVolumes.Text = "0,00"
        Me.txt_QtdeVolumes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_Veiculo
        '
        Me.txt_Veiculo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Veiculo.Location = New System.Drawing.Point(165, 3)
        Me.txt_Veiculo.Name = "txt_Veiculo"
        Me.txt_Veiculo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Veiculo.TabIndex = 35
        Me.txt_Veiculo.Tag = "tag_veiculo"
        Me.txt_Veiculo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Veiculo
        '
        Me.btn_Veiculo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Veiculo.Location = New System.Drawing.Point(225, 2)
        Me.btn_Veiculo.Name = "btn_Veiculo"
        Me.btn_Veiculo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Veiculo.TabIndex = 36
        Me.btn_Veiculo.TabStop = False
        Me.btn_Veiculo.Tag = "tag_veiculo"
        Me.btn_Veiculo.Text = "..."
        Me.btn_Veiculo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Veiculo.UseVisualStyleBackColor = True
        '
        'lbl_Veiculo
        '
        Me.lbl_Veiculo.AutoSize = True
        Me.lbl_Veiculo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Veiculo.Location = New System.Drawing.Point(253, 6)
        Me.lbl_Veiculo.Name = "lbl_Veiculo"
        Me.lbl_Veiculo.Size = New System.Drawing.Size(54, 13)
        Me.lbl_Veiculo.TabIndex = 115
        Me.lbl_Veiculo.Text = "VEICULO"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.ed_NrItens)
        Me.GroupBox1.Controls.Add(Me.FlowLayoutPanel1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox1.Location = New System.Drawing.Point(0, 655)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1444, 111)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Valores Totais do Lançamento"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(16, 14)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(17, 13)
        Me.Label27.TabIndex = 86
        Me.Label27.Text = "IT"
        '
        'ed_NrItens
        '
        Me.ed_NrItens.BackColor = System.Drawing.SystemColors.Window
        Me.ed_NrItens.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_NrItens.Location = New System.Drawing.Point(4, 31)
        Me.ed_NrItens.Name = "ed_NrItens"
        Me.ed_NrItens.Size = New System.Drawing.Size(29, 21)
        Me.ed_NrItens.TabIndex = 83
        Me.ed_NrItens.Text = "0"
        Me.ed_NrItens.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.AutoScroll = True
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel63)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel62)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel61)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel60)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel59)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel58)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel57)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel56)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel55)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel54)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel53)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel75)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel74)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel73)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel72)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel76)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel77)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel71)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel70)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel69)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel68)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel67)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel66)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel65)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel64)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(33, 11)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(1313, 100)
        Me.FlowLayoutPanel1.TabIndex = 178
        '
        'Panel63
        '
        Me.Panel63.Controls.Add(Me.ed_VlBase_ICMS)
        Me.Panel63.Controls.Add(Me.Label29)
        Me.Panel63.Location = New System.Drawing.Point(3, 3)
        Me.Panel63.Name = "Panel63"
        Me.Panel63.Size = New System.Drawing.Size(108, 40)
        Me.Panel63.TabIndex = 165
        '
        'ed_VlBase_ICMS
        '
        Me.ed_VlBase_ICMS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlBase_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlBase_ICMS.Location = New System.Drawing.Point(-1, 17)
        Me.ed_VlBase_ICMS.Name = "ed_VlBase_ICMS"
        Me.ed_VlBase_ICMS.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlBase_ICMS.TabIndex = 89
        Me.ed_VlBase_ICMS.Text = "0,00"
        Me.ed_VlBase_ICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(37, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(73, 13)
        Me.Label29.TabIndex = 99
        Me.Label29.Text = "Vl. Base ICMS"
        '
        'Panel62
        '
        Me.Panel62.Controls.Add(Me.ed_VlICMS)
        Me.Panel62.Controls.Add(Me.Label22)
        Me.Panel62.Location = New System.Drawing.Point(117, 3)
        Me.Panel62.Name = "Panel62"
        Me.Panel62.Size = New System.Drawing.Size(108, 40)
        Me.Panel62.TabIndex = 164
        '
        'ed_VlICMS
        '
        Me.ed_VlICMS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlICMS.Location = New System.Drawing.Point(-1, 17)
        Me.ed_VlICMS.Name = "ed_VlICMS"
        Me.ed_VlICMS.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlICMS.TabIndex = 100
        Me.ed_VlICMS.Text = "0,00"
        Me.ed_VlICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(63, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(47, 13)
        Me.Label22.TabIndex = 90
        Me.Label22.Text = "Vl. ICMS"
        '
        'Panel61
        '
        Me.Panel61.Controls.Add(Me.ed_VlBase_ICMS_Subst)
        Me.Panel61.Controls.Add(Me.Label26)
        Me.Panel61.Location = New System.Drawing.Point(231, 3)
        Me.Panel61.Name = "Panel61"
        Me.Panel61.Size = New System.Drawing.Size(108, 40)
        Me.Panel61.TabIndex = 163
        '
        'ed_VlBase_ICMS_Subst
        '
        Me.ed_VlBase_ICMS_Subst.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlBase_ICMS_Subst.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlBase_ICMS_Subst.Location = New System.Drawing.Point(-1, 17)
        Me.ed_VlBase_ICMS_Subst.Name = "ed_VlBase_ICMS_Subst"
        Me.ed_VlBase_ICMS_Subst.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlBase_ICMS_Subst.TabIndex = 87
        Me.ed_VlBase_ICMS_Subst.Text = "0,00"
        Me.ed_VlBase_ICMS_Subst.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(14, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(94, 13)
        Me.Label26.TabIndex = 88
        Me.Label26.Text = "Vl. Base ICMS Sub"
        '
        'Panel60
        '
        Me.Panel60.Controls.Add(Me.Label20)
        Me.Panel60.Controls.Add(Me.ed_VlICMS_Subst)
        Me.Panel60.Location = New System.Drawing.Point(345, 3)
        Me.Panel60.Name = "Panel60"
        Me.Panel60.Size = New System.Drawing.Size(108, 40)
        Me.Panel60.TabIndex = 162
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(36, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(73, 13)
        Me.Label20.TabIndex = 92
        Me.Label20.Text = "Vl. ICMS Subs"
        '
        'ed_VlICMS_Subst
        '
        Me.ed_VlICMS_Subst.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlICMS_Subst.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlICMS_Subst.Location = New System.Drawing.Point(-1, 17)
        Me.ed_VlICMS_Subst.Name = "ed_VlICMS_Subst"
        Me.ed_VlICMS_Subst.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlICMS_Subst.TabIndex = 91
        Me.ed_VlICMS_Subst.Text = "0,00"
        Me.ed_VlICMS_Subst.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel59
        '
        Me.Panel59.Controls.Add(Me.ed_VlIPI)
        Me.Panel59.Controls.Add(Me.Label18)
        Me.Panel59.Location = New System.Drawing.Point(459, 3)
        Me.Panel59.Name = "Panel59"
        Me.Panel59.Size = New System.Drawing.Size(108, 40)
        Me.Panel59.TabIndex = 161
        '
        'ed_VlIPI
        '
        Me.ed_VlIPI.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlIPI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlIPI.Location = New System.Drawing.Point(-1, 17)
        Me.ed_VlIPI.Name = "ed_VlIPI"
        Me.ed_VlIPI.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlIPI.TabIndex = 93
        Me.ed_VlIPI.Text = "0,00"
        Me.ed_VlIPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(74, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(36, 13)
        Me.Label18.TabIndex = 94
        Me.Label18.Text = "Vl. IPI"
        '
        'Panel58
        '
        Me.Panel58.Controls.Add(Me.ed_ValorBasePIS)
        Me.Panel58.Controls.Add(Me.labelValorBasePIS)
        Me.Panel58.Location = New System.Drawing.Point(573, 3)
        Me.Panel58.Name = "Panel58"
        Me.Panel58.Size = New System.Drawing.Size(108, 40)
        Me.Panel58.TabIndex = 160
        '
        'ed_ValorBasePIS
        '
        Me.ed_ValorBasePIS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorBasePIS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorBasePIS.Location = New System.Drawing.Point(-1, 17)
        Me.ed_ValorBasePIS.Name = "ed_ValorBasePIS"
        Me.ed_ValorBasePIS.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorBasePIS.TabIndex = 109
        Me.ed_ValorBasePIS.Text = "0,00"
        Me.ed_ValorBasePIS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'labelValorBasePIS
        '
        Me.labelValorBasePIS.AutoSize = True
        Me.labelValorBasePIS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelValorBasePIS.Location = New System.Drawing.Point(46, 0)
        Me.labelValorBasePIS.Name = "labelValorBasePIS"
        Me.labelValorBasePIS.Size = New System.Drawing.Size(64, 13)
        Me.labelValorBasePIS.TabIndex = 113
        Me.labelValorBasePIS.Text = "Vl. Base PIS"
        '
        'Panel57
        '
        Me.Panel57.Controls.Add(Me.ed_ValorPIS)
        Me.Panel57.Controls.Add(Me.labelValorPIS)
        Me.Panel57.Location = New System.Drawing.Point(687, 3)
        Me.Panel57.Name = "Panel57"
        Me.Panel57.Size = New System.Drawing.Size(108, 40)
        Me.Panel57.TabIndex = 159
        '
        'ed_ValorPIS
        '
        Me.ed_ValorPIS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorPIS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorPIS.Location = New System.Drawing.Point(-2, 17)
        Me.ed_ValorPIS.Name = "ed_ValorPIS"
        Me.ed_ValorPIS.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorPIS.TabIndex = 110
        Me.ed_ValorPIS.Text = "0,00"
        Me.ed_ValorPIS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'labelValorPIS
        '
        Me.labelValorPIS.AutoSize = True
        Me.labelValorPIS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelValorPIS.Location = New System.Drawing.Point(70, 0)
        Me.labelValorPIS.Name = "labelValorPIS"
        Me.labelValorPIS.Size = New System.Drawing.Size(38, 13)
        Me.labelValorPIS.TabIndex = 115
        Me.labelValorPIS.Text = "Vl. PIS"
        '
        'Panel56
        '
        Me.Panel56.Controls.Add(Me.lbVlFcpSt)
        Me.Panel56.Controls.Add(Me.txtVlFcpSt)
        Me.Panel56.Location = New System.Drawing.Point(801, 3)
        Me.Panel56.Name = "Panel56"
        Me.Panel56.Size = New System.Drawing.Size(108, 40)
        Me.Panel56.TabIndex = 158
        '
        'lbVlFcpSt
        '
        Me.lbVlFcpSt.AutoSize = True
        Me.lbVlFcpSt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbVlFcpSt.Location = New System.Drawing.Point(51, 0)
        Me.lbVlFcpSt.Name = "lbVlFcpSt"
        Me.lbVlFcpSt.Size = New System.Drawing.Size(56, 13)
        Me.lbVlFcpSt.TabIndex = 140
        Me.lbVlFcpSt.Text = "Vl. FCP ST"
        '
        'txtVlFcpSt
        '
        Me.txtVlFcpSt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVlFcpSt.Location = New System.Drawing.Point(-2, 17)
        Me.txtVlFcpSt.Name = "txtVlFcpSt"
        Me.txtVlFcpSt.Size = New System.Drawing.Size(110, 21)
        Me.txtVlFcpSt.TabIndex = 139
        Me.txtVlFcpSt.Text = "0,00"
        Me.txtVlFcpSt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel55
        '
        Me.Panel55.Controls.Add(Me.labelValorBaseCOFINS)
        Me.Panel55.Controls.Add(Me.ed_ValorBaseCOFINS)
        Me.Panel55.Location = New System.Drawing.Point(915, 3)
        Me.Panel55.Name = "Panel55"
        Me.Panel55.Size = New System.Drawing.Size(108, 40)
        Me.Panel55.TabIndex = 157
        '
        'labelValorBaseCOFINS
        '
        Me.labelValorBaseCOFINS.AutoSize = True
        Me.labelValorBaseCOFINS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelValorBaseCOFINS.Location = New System.Drawing.Point(20, 0)
        Me.labelValorBaseCOFINS.Name = "labelValorBaseCOFINS"
        Me.labelValorBaseCOFINS.Size = New System.Drawing.Size(86, 13)
        Me.labelValorBaseCOFINS.TabIndex = 114
        Me.labelValorBaseCOFINS.Text = "Vl. Base COFINS"
        '
        'ed_ValorBaseCOFINS
        '
        Me.ed_ValorBaseCOFINS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorBaseCOFINS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorBaseCOFINS.Location = New System.Drawing.Point(-2, 17)
        Me.ed_ValorBaseCOFINS.Name = "ed_ValorBaseCOFINS"
        Me.ed_ValorBaseCOFINS.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorBaseCOFINS.TabIndex = 111
        Me.ed_ValorBaseCOFINS.Text = "0,00"
        Me.ed_ValorBaseCOFINS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel54
        '
        Me.Panel54.Controls.Add(Me.labelValorCOFINS)
        Me.Panel54.Controls.Add(Me.ed_ValorCOFINS)
        Me.Panel54.Location = New System.Drawing.Point(1029, 3)
        Me.Panel54.Name = "Panel54"
        Me.Panel54.Size = New System.Drawing.Size(108, 40)
        Me.Panel54.TabIndex = 156
        '
        'labelValorCOFINS
        '
        Me.labelValorCOFINS.AutoSize = True
        Me.labelValorCOFINS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelValorCOFINS.Location = New System.Drawing.Point(52, 0)
        Me.labelValorCOFINS.Name = "labelValorCOFINS"
        Me.labelValorCOFINS.Size = New System.Drawing.Size(60, 13)
        Me.labelValorCOFINS.TabIndex = 116
        Me.labelValorCOFINS.Text = "Vl. COFINS"
        '
        'ed_ValorCOFINS
        '
        Me.ed_ValorCOFINS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorCOFINS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorCOFINS.Location = New System.Drawing.Point(-2, 17)
        Me.ed_ValorCOFINS.Name = "ed_ValorCOFINS"
        Me.ed_ValorCOFINS.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorCOFINS.TabIndex = 112
        Me.ed_ValorCOFINS.Text = "0,00"
        Me.ed_ValorCOFINS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel53
        '
        Me.Panel53.Controls.Add(Me.ed_VlRoyaltie)
        Me.Panel53.Controls.Add(Me.Label47)
        Me.Panel53.Location = New System.Drawing.Point(1143, 3)
        Me.Panel53.Name = "Panel53"
        Me.Panel53.Size = New System.Drawing.Size(108, 40)
        Me.Panel53.TabIndex = 155
        '
        'ed_VlRoyaltie
        '
        Me.ed_VlRoyaltie.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlRoyaltie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlRoyaltie.Location = New System.Drawing.Point(-2, 17)
        Me.ed_VlRoyaltie.Name = "ed_VlRoyaltie"
        Me.ed_VlRoyaltie.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlRoyaltie.TabIndex = 103
        Me.ed_VlRoyaltie.Text = "0,00"
        Me.ed_VlRoyaltie.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(3, 0)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(61, 13)
        Me.Label47.TabIndex = 104
        Me.Label47.Text = "Vl. Royaltie"
        '
        'Panel75
        '
        Me.Panel75.Controls.Add(Me.ed_VlTotal_Descontos)
        Me.Panel75.Controls.Add(Me.Label4)
        Me.Panel75.Location = New System.Drawing.Point(3, 49)
        Me.Panel75.Name = "Panel75"
        Me.Panel75.Size = New System.Drawing.Size(108, 40)
        Me.Panel75.TabIndex = 177
        '
        'ed_VlTotal_Descontos
        '
        Me.ed_VlTotal_Descontos.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlTotal_Descontos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotal_Descontos.Location = New System.Drawing.Point(-2, 17)
        Me.ed_VlTotal_Descontos.Name = "ed_VlTotal_Descontos"
        Me.ed_VlTotal_Descontos.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlTotal_Descontos.TabIndex = 107
        Me.ed_VlTotal_Descontos.Text = "0,00"
        Me.ed_VlTotal_Descontos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(16, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 13)
        Me.Label4.TabIndex = 108
        Me.Label4.Text = "Vl. Desconto Total"
        '
        'Panel74
        '
        Me.Panel74.Controls.Add(Me.ed_VlFunrural)
        Me.Panel74.Controls.Add(Me.Label16)
        Me.Panel74.Location = New System.Drawing.Point(117, 49)
        Me.Panel74.Name = "Panel74"
        Me.Panel74.Size = New System.Drawing.Size(108, 40)
        Me.Panel74.TabIndex = 176
        '
        'ed_VlFunrural
        '
        Me.ed_VlFunrural.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlFunrural.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlFunrural.Location = New System.Drawing.Point(-2, 17)
        Me.ed_VlFunrural.Name = "ed_VlFunrural"
        Me.ed_VlFunrural.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlFunrural.TabIndex = 95
        Me.ed_VlFunrural.Text = "0,00"
        Me.ed_VlFunrural.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(46, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(62, 13)
        Me.Label16.TabIndex = 96
        Me.Label16.Text = "Vl. Funrural"
        '
        'Panel73
        '
        Me.Panel73.Controls.Add(Me.ed_txtValorSenar)
        Me.Panel73.Controls.Add(Me.Label19)
        Me.Panel73.Location = New System.Drawing.Point(231, 49)
        Me.Panel73.Name = "Panel73"
        Me.Panel73.Size = New System.Drawing.Size(108, 40)
        Me.Panel73.TabIndex = 175
        '
        'ed_txtValorSenar
        '
        Me.ed_txtValorSenar.BackColor = System.Drawing.SystemColors.Window
        Me.ed_txtValorSenar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_txtValorSenar.Location = New System.Drawing.Point(-2, 17)
        Me.ed_txtValorSenar.Name = "ed_txtValorSenar"
        Me.ed_txtValorSenar.Size = New System.Drawing.Size(110, 21)
        Me.ed_txtValorSenar.TabIndex = 141
        Me.ed_txtValorSenar.Text = "0,00"
        Me.ed_txtValorSenar.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(60, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(50, 13)
        Me.Label19.TabIndex = 142
        Me.Label19.Text = "Vl. Senar"
        '
        'Panel72
        '
        Me.Panel72.Controls.Add(Me.ed_VlII)
        Me.Panel72.Controls.Add(Me.Label44)
        Me.Panel72.Location = New System.Drawing.Point(345, 49)
        Me.Panel72.Name = "Panel72"
        Me.Panel72.Size = New System.Drawing.Size(108, 40)
        Me.Panel72.TabIndex = 174
        '
        'ed_VlII
        '
        Me.ed_VlII.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlII.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlII.Location = New System.Drawing.Point(-2, 17)
        Me.ed_VlII.Name = "ed_VlII"
        Me.ed_VlII.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlII.TabIndex = 101
        Me.ed_VlII.Text = "0,00"
        Me.ed_VlII.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(80, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(30, 13)
        Me.Label44.TabIndex = 102
        Me.Label44.Text = "Vl. II"
        '
        'Panel76
        '
        Me.Panel76.Controls.Add(Me.ed_VlTotalFUST)
        Me.Panel76.Controls.Add(Me.Label68)
        Me.Panel76.Location = New System.Drawing.Point(459, 49)
        Me.Panel76.Name = "Panel76"
        Me.Panel76.Size = New System.Drawing.Size(108, 40)
        Me.Panel76.TabIndex = 178
        '
        'ed_VlTotalFUST
        '
        Me.ed_VlTotalFUST.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlTotalFUST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotalFUST.Location = New System.Drawing.Point(-2, 17)
    End Sub

End Class
