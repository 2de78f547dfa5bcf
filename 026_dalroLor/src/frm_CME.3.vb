Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Base
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.UI
Imports Mivorio.FormBase
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Negocios
Partial Public Class frm_CME
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()

        '
        'gb_STEntradas
        '
        Me.gb_STEntradas.TabIndex = 0
        Me.gb_STEntradas.TabStop = False
        Me.gb_STEntradas.Tag = "tag_Configuracoes_Entradas"
        Me.gb_STEntradas.Text = " Configurações para Entradas "
        '
        'lbl_SitTributaria_COFINS_Entrada
        '
        Me.lbl_SitTributaria_COFINS_Entrada.AutoSize = True
        Me.lbl_SitTributaria_COFINS_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SitTributaria_COFINS_Entrada.Location = New System.Drawing.Point(358, 69)
        Me.lbl_SitTributaria_COFINS_Entrada.Name = "lbl_SitTributaria_COFINS_Entrada"
        Me.lbl_SitTributaria_COFINS_Entrada.Size = New System.Drawing.Size(198, 13)
        Me.lbl_SitTributaria_COFINS_Entrada.TabIndex = 410
        Me.lbl_SitTributaria_COFINS_Entrada.Text = "SIT TRIBUTARIA COFINS ENTRADA"
        '
        'btn_SitTributaria_COFINS_Entrada
        '
        Me.btn_SitTributaria_COFINS_Entrada.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SitTributaria_COFINS_Entrada.Location = New System.Drawing.Point(331, 64)
        Me.btn_SitTributaria_COFINS_Entrada.Name = "btn_SitTributaria_COFINS_Entrada"
        Me.btn_SitTributaria_COFINS_Entrada.Size = New System.Drawing.Size(25, 23)
        Me.btn_SitTributaria_COFINS_Entrada.TabIndex = 408
        Me.btn_SitTributaria_COFINS_Entrada.Text = "..."
        Me.btn_SitTributaria_COFINS_Entrada.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SitTributaria_COFINS_Entrada.UseVisualStyleBackColor = True
        '
        'Label159
        '
        Me.Label159.AutoSize = True
        Me.Label159.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label159.Location = New System.Drawing.Point(182, 69)
        Me.Label159.Name = "Label159"
        Me.Label159.Size = New System.Drawing.Size(71, 13)
        Me.Label159.TabIndex = 409
        Me.Label159.Text = "CST COFINS"
        '
        'txt_SitTributaria_COFINS_Entrada
        '
        Me.txt_SitTributaria_COFINS_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SitTributaria_COFINS_Entrada.Location = New System.Drawing.Point(270, 65)
        Me.txt_SitTributaria_COFINS_Entrada.Name = "txt_SitTributaria_COFINS_Entrada"
        Me.txt_SitTributaria_COFINS_Entrada.Size = New System.Drawing.Size(60, 21)
        Me.txt_SitTributaria_COFINS_Entrada.TabIndex = 407
        Me.txt_SitTributaria_COFINS_Entrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(34, 117)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(217, 13)
        Me.Label114.TabIndex = 406
        Me.Label114.Tag = "tag_Gerar_Retencao_Impostos_NF_Entrada"
        Me.Label114.Text = "Gerar Retenção Impostos Automaticamente"
        '
        'lbl_Tipo_Credito_PisCofins
        '
        Me.lbl_Tipo_Credito_PisCofins.AutoSize = True
        Me.lbl_Tipo_Credito_PisCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo_Credito_PisCofins.Location = New System.Drawing.Point(358, 93)
        Me.lbl_Tipo_Credito_PisCofins.Name = "lbl_Tipo_Credito_PisCofins"
        Me.lbl_Tipo_Credito_PisCofins.Size = New System.Drawing.Size(151, 13)
        Me.lbl_Tipo_Credito_PisCofins.TabIndex = 252
        Me.lbl_Tipo_Credito_PisCofins.Text = "TIPO CREDITO PIS COFINS"
        '
        'btn_Tipo_Credito_PisCofins
        '
        Me.btn_Tipo_Credito_PisCofins.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_Credito_PisCofins.Location = New System.Drawing.Point(331, 88)
        Me.btn_Tipo_Credito_PisCofins.Name = "btn_Tipo_Credito_PisCofins"
        Me.btn_Tipo_Credito_PisCofins.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo_Credito_PisCofins.TabIndex = 5
        Me.btn_Tipo_Credito_PisCofins.Text = "..."
        Me.btn_Tipo_Credito_PisCofins.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo_Credito_PisCofins.UseVisualStyleBackColor = True
        '
        'txt_Tipo_Credito_PisCofins
        '
        Me.txt_Tipo_Credito_PisCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Credito_PisCofins.Location = New System.Drawing.Point(270, 89)
        Me.txt_Tipo_Credito_PisCofins.Name = "txt_Tipo_Credito_PisCofins"
        Me.txt_Tipo_Credito_PisCofins.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_Credito_PisCofins.TabIndex = 4
        Me.txt_Tipo_Credito_PisCofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(136, 93)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(115, 13)
        Me.Label64.TabIndex = 249
        Me.Label64.Text = "Tipo Crédito Pis/Cofins"
        '
        'cmb_Gerar_Retencao_Impostos_NF_Entrada
        '
        Me.cmb_Gerar_Retencao_Impostos_NF_Entrada.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_Retencao_Impostos_NF_Entrada.FormattingEnabled = True
        Me.cmb_Gerar_Retencao_Impostos_NF_Entrada.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_Retencao_Impostos_NF_Entrada.Location = New System.Drawing.Point(270, 113)
        Me.cmb_Gerar_Retencao_Impostos_NF_Entrada.Name = "cmb_Gerar_Retencao_Impostos_NF_Entrada"
        Me.cmb_Gerar_Retencao_Impostos_NF_Entrada.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_Retencao_Impostos_NF_Entrada.TabIndex = 6
        Me.cmb_Gerar_Retencao_Impostos_NF_Entrada.Tag = "tag_Gerar_Retencao_Impostos_NF_Entrada"
        '
        'lbl_SitTributaria_PIS_Entrada
        '
        Me.lbl_SitTributaria_PIS_Entrada.AutoSize = True
        Me.lbl_SitTributaria_PIS_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SitTributaria_PIS_Entrada.Location = New System.Drawing.Point(358, 45)
        Me.lbl_SitTributaria_PIS_Entrada.Name = "lbl_SitTributaria_PIS_Entrada"
        Me.lbl_SitTributaria_PIS_Entrada.Size = New System.Drawing.Size(177, 13)
        Me.lbl_SitTributaria_PIS_Entrada.TabIndex = 145
        Me.lbl_SitTributaria_PIS_Entrada.Text = "SIT TRIBUTARIA PIS ENTRADA"
        '
        'btn_SitTributaria_PIS_Entrada
        '
        Me.btn_SitTributaria_PIS_Entrada.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SitTributaria_PIS_Entrada.Location = New System.Drawing.Point(331, 40)
        Me.btn_SitTributaria_PIS_Entrada.Name = "btn_SitTributaria_PIS_Entrada"
        Me.btn_SitTributaria_PIS_Entrada.Size = New System.Drawing.Size(25, 23)
        Me.btn_SitTributaria_PIS_Entrada.TabIndex = 3
        Me.btn_SitTributaria_PIS_Entrada.Text = "..."
        Me.btn_SitTributaria_PIS_Entrada.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SitTributaria_PIS_Entrada.UseVisualStyleBackColor = True
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(202, 45)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(50, 13)
        Me.Label47.TabIndex = 144
        Me.Label47.Text = "CST PIS"
        '
        'txt_SitTributaria_PIS_Entrada
        '
        Me.txt_SitTributaria_PIS_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SitTributaria_PIS_Entrada.Location = New System.Drawing.Point(270, 41)
        Me.txt_SitTributaria_PIS_Entrada.Name = "txt_SitTributaria_PIS_Entrada"
        Me.txt_SitTributaria_PIS_Entrada.Size = New System.Drawing.Size(60, 21)
        Me.txt_SitTributaria_PIS_Entrada.TabIndex = 2
        Me.txt_SitTributaria_PIS_Entrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_SitTributaria_IPI_Entrada
        '
        Me.lbl_SitTributaria_IPI_Entrada.AutoSize = True
        Me.lbl_SitTributaria_IPI_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SitTributaria_IPI_Entrada.Location = New System.Drawing.Point(358, 21)
        Me.lbl_SitTributaria_IPI_Entrada.Name = "lbl_SitTributaria_IPI_Entrada"
        Me.lbl_SitTributaria_IPI_Entrada.Size = New System.Drawing.Size(175, 13)
        Me.lbl_SitTributaria_IPI_Entrada.TabIndex = 137
        Me.lbl_SitTributaria_IPI_Entrada.Text = "SIT TRIBUTARIA IPI ENTRADA"
        '
        'btn_SitTributaria_IPI_Entrada
        '
        Me.btn_SitTributaria_IPI_Entrada.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SitTributaria_IPI_Entrada.Location = New System.Drawing.Point(331, 16)
        Me.btn_SitTributaria_IPI_Entrada.Name = "btn_SitTributaria_IPI_Entrada"
        Me.btn_SitTributaria_IPI_Entrada.Size = New System.Drawing.Size(25, 23)
        Me.btn_SitTributaria_IPI_Entrada.TabIndex = 1
        Me.btn_SitTributaria_IPI_Entrada.Text = "..."
        Me.btn_SitTributaria_IPI_Entrada.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SitTributaria_IPI_Entrada.UseVisualStyleBackColor = True
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(227, 21)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(24, 13)
        Me.Label43.TabIndex = 136
        Me.Label43.Text = "IPI"
        '
        'txt_SitTributaria_IPI_Entrada
        '
        Me.txt_SitTributaria_IPI_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SitTributaria_IPI_Entrada.Location = New System.Drawing.Point(270, 17)
        Me.txt_SitTributaria_IPI_Entrada.Name = "txt_SitTributaria_IPI_Entrada"
        Me.txt_SitTributaria_IPI_Entrada.Size = New System.Drawing.Size(60, 21)
        Me.txt_SitTributaria_IPI_Entrada.TabIndex = 0
        Me.txt_SitTributaria_IPI_Entrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(277, 25)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 0
        '
        'pnl_Cabecalho
        '
        Me.pnl_Cabecalho.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl_Cabecalho.Controls.Add(Me.pnlMovimentacao)
        Me.pnl_Cabecalho.Controls.Add(Me.stb_Usuarios)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Natureza)
        Me.pnl_Cabecalho.Controls.Add(Me.Label2)
        Me.pnl_Cabecalho.Controls.Add(Me.Label1)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Operacao)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Codigo)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Ativo)
        Me.pnl_Cabecalho.Controls.Add(Me.Label20)
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_Empresa)
        Me.pnl_Cabecalho.Controls.Add(Me.btn_Empresa)
        Me.pnl_Cabecalho.Controls.Add(Me.Label67)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Empresa)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_SitTributaria)
        Me.pnl_Cabecalho.Controls.Add(Me.Label14)
        Me.pnl_Cabecalho.Controls.Add(Me.Label25)
        Me.pnl_Cabecalho.Controls.Add(Me.btn_SitTributaria)
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_SitTributaria)
        Me.pnl_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cabecalho.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Cabecalho.Name = "pnl_Cabecalho"
        Me.pnl_Cabecalho.Size = New System.Drawing.Size(1334, 196)
        Me.pnl_Cabecalho.TabIndex = 0
        '
        'pnlMovimentacao
        '
        Me.pnlMovimentacao.Controls.Add(Me.cmbMovimentacao)
        Me.pnlMovimentacao.Controls.Add(Me.Label161)
        Me.pnlMovimentacao.Location = New System.Drawing.Point(0, 143)
        Me.pnlMovimentacao.Name = "pnlMovimentacao"
        Me.pnlMovimentacao.Size = New System.Drawing.Size(1330, 25)
        Me.pnlMovimentacao.TabIndex = 272
        Me.pnlMovimentacao.Tag = "tag_movimentacao"
        '
        'cmbMovimentacao
        '
        Me.cmbMovimentacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMovimentacao.FormattingEnabled = True
        Me.cmbMovimentacao.Items.AddRange(New Object() {"1 - Entrada", "2 - Saída"})
        Me.cmbMovimentacao.Location = New System.Drawing.Point(277, 2)
        Me.cmbMovimentacao.Name = "cmbMovimentacao"
        Me.cmbMovimentacao.Size = New System.Drawing.Size(265, 21)
        Me.cmbMovimentacao.TabIndex = 273
        '
        'Label161
        '
        Me.Label161.AutoSize = True
        Me.Label161.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label161.Location = New System.Drawing.Point(178, 5)
        Me.Label161.Name = "Label161"
        Me.Label161.Size = New System.Drawing.Size(76, 13)
        Me.Label161.TabIndex = 273
        Me.Label161.Text = "Movimentação"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 0)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1330, 22)
        Me.stb_Usuarios.TabIndex = 0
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
        'gb_Lei_Transparencia
        '
        Me.gb_Lei_Transparencia.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Lei_Transparencia.Controls.Add(Me.txt_NrAliquota_Tributo_NF)
        Me.gb_Lei_Transparencia.Controls.Add(Me.Label109)
        Me.gb_Lei_Transparencia.Controls.Add(Me.txt_NrAliquota_Tributo_NF_Importacao)
        Me.gb_Lei_Transparencia.Controls.Add(Me.Label110)
        Me.gb_Lei_Transparencia.Location = New System.Drawing.Point(13, 6)
        Me.gb_Lei_Transparencia.Name = "gb_Lei_Transparencia"
        Me.gb_Lei_Transparencia.Size = New System.Drawing.Size(1148, 79)
        Me.gb_Lei_Transparencia.TabIndex = 0
        Me.gb_Lei_Transparencia.TabStop = False
        Me.gb_Lei_Transparencia.Tag = "tag_Lei_Transparencia"
        Me.gb_Lei_Transparencia.Text = " Alíquotas Tributos Lei da Transparência / Forma de Cálculo Própria "
        '
        'txt_NrAliquota_Tributo_NF
        '
        Me.txt_NrAliquota_Tributo_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrAliquota_Tributo_NF.Location = New System.Drawing.Point(270, 28)
        Me.txt_NrAliquota_Tributo_NF.Name = "txt_NrAliquota_Tributo_NF"
        Me.txt_NrAliquota_Tributo_NF.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrAliquota_Tributo_NF.TabIndex = 0
        Me.txt_NrAliquota_Tributo_NF.Tag = "tag_NrAliquota_Tributo_NF"
        Me.txt_NrAliquota_Tributo_NF.Text = "0,00"
        Me.txt_NrAliquota_Tributo_NF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label109.Location = New System.Drawing.Point(113, 32)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(136, 13)
        Me.Label109.TabIndex = 90
        Me.Label109.Tag = "tag_NrAliquota_Tributo_NF"
        Me.Label109.Text = "Alíquota Tributo NF/Cupom"
        '
        'txt_NrAliquota_Tributo_NF_Importacao
        '
        Me.txt_NrAliquota_Tributo_NF_Importacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrAliquota_Tributo_NF_Importacao.Location = New System.Drawing.Point(270, 52)
        Me.txt_NrAliquota_Tributo_NF_Importacao.Name = "txt_NrAliquota_Tributo_NF_Importacao"
        Me.txt_NrAliquota_Tributo_NF_Importacao.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrAliquota_Tributo_NF_Importacao.TabIndex = 1
        Me.txt_NrAliquota_Tributo_NF_Importacao.Tag = "tag_NrAliquota_Tributo_NF_Importacao"
        Me.txt_NrAliquota_Tributo_NF_Importacao.Text = "0,00"
        Me.txt_NrAliquota_Tributo_NF_Importacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label110.Location = New System.Drawing.Point(108, 56)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(141, 13)
        Me.Label110.TabIndex = 91
        Me.Label110.Tag = "tag_NrAliquota_Tributo_NF_Importacao"
        Me.Label110.Text = "Alíquota Tributo Importação"
        '
        'gb_Configuracao_Padrao
        '
        Me.gb_Configuracao_Padrao.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Configuracao_Padrao.Controls.Add(Me.pnl_simplesFaturado)
        Me.gb_Configuracao_Padrao.Controls.Add(Me.pnlEnviarCalculoISSTransmissaoNfse)
        Me.gb_Configuracao_Padrao.Controls.Add(Me.pnl_indicadorIncentivoFiscal)
        Me.gb_Configuracao_Padrao.Controls.Add(Me.pnl_indicadorExigibilidade)
        Me.gb_Configuracao_Padrao.Controls.Add(Me.pnl_exigibilidadeSuspensa)
        Me.gb_Configuracao_Padrao.Controls.Add(Me.pnl_geraPrestacao)
        Me.gb_Configuracao_Padrao.Controls.Add(Me.pnlTipoTributacaoPrestador)
        Me.gb_Configuracao_Padrao.Controls.Add(Me.pnlTipoRetencaoISSQN)
        Me.gb_Configuracao_Padrao.Controls.Add(Me.pnlDescontarDeducoes)
        Me.gb_Configuracao_Padrao.Controls.Add(Me.pnl_tributacaoIssqn)
        Me.gb_Configuracao_Padrao.Controls.Add(Me.pnl_modalidadeBcInss)
        Me.gb_Configuracao_Padrao.Controls.Add(Me.pnl_modalidadeBcIcmsSt)
        Me.gb_Configuracao_Padrao.Controls.Add(Me.pnl_modalidadeBcIcms)
        Me.gb_Configuracao_Padrao.Controls.Add(Me.pnl_sitTributaria)
        Me.gb_Configuracao_Padrao.Controls.Add(Me.pnl_naturezaDevolucao)
        Me.gb_Configuracao_Padrao.Controls.Add(Me.pnl_cfopEcf)
        Me.gb_Configuracao_Padrao.Controls.Add(Me.pnl_cfopServico)
        Me.gb_Configuracao_Padrao.Controls.Add(Me.pnl_extensaoVista)
        Me.gb_Configuracao_Padrao.Controls.Add(Me.pnl_extensaoPrazo)
        Me.gb_Configuracao_Padrao.Location = New System.Drawing.Point(12, 6)
        Me.gb_Configuracao_Padrao.Name = "gb_Configuracao_Padrao"
        Me.gb_Configuracao_Padrao.Size = New System.Drawing.Size(1148, 480)
        Me.gb_Configuracao_Padrao.TabIndex = 0
        Me.gb_Configuracao_Padrao.TabStop = False
        Me.gb_Configuracao_Padrao.Tag = "tag_Opcoes"
        Me.gb_Configuracao_Padrao.Text = " Opções "
        '
        'pnl_simplesFaturado
        '
        Me.pnl_simplesFaturado.Controls.Add(Me.Label150)
        Me.pnl_simplesFaturado.Controls.Add(Me.cmb_Simples_Faturamento_Entrega_Futura)
        Me.pnl_simplesFaturado.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_simplesFaturado.Location = New System.Drawing.Point(3, 448)
        Me.pnl_simplesFaturado.Name = "pnl_simplesFaturado"
        Me.pnl_simplesFaturado.Size = New System.Drawing.Size(1142, 24)
        Me.pnl_simplesFaturado.TabIndex = 283
        '
        'Label150
        '
        Me.Label150.AutoSize = True
        Me.Label150.Location = New System.Drawing.Point(60, 5)
        Me.Label150.Name = "Label150"
        Me.Label150.Size = New System.Drawing.Size(183, 13)
        Me.Label150.TabIndex = 267
        Me.Label150.Text = "Simples Faturamento Entrega Futura"
        '
        'cmb_Simples_Faturamento_Entrega_Futura
        '
        Me.cmb_Simples_Faturamento_Entrega_Futura.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Simples_Faturamento_Entrega_Futura.FormattingEnabled = True
        Me.cmb_Simples_Faturamento_Entrega_Futura.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Simples_Faturamento_Entrega_Futura.Location = New System.Drawing.Point(264, 0)
        Me.cmb_Simples_Faturamento_Entrega_Futura.Name = "cmb_Simples_Faturamento_Entrega_Futura"
        Me.cmb_Simples_Faturamento_Entrega_Futura.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Simples_Faturamento_Entrega_Futura.TabIndex = 266
        '
        'pnlEnviarCalculoISSTransmissaoNfse
        '
        Me.pnlEnviarCalculoISSTransmissaoNfse.Controls.Add(Me.Label163)
        Me.pnlEnviarCalculoISSTransmissaoNfse.Controls.Add(Me.cmbEnviarCalculoISSTransmissaoNfse)
        Me.pnlEnviarCalculoISSTransmissaoNfse.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEnviarCalculoISSTransmissaoNfse.Location = New System.Drawing.Point(3, 424)
        Me.pnlEnviarCalculoISSTransmissaoNfse.Name = "pnlEnviarCalculoISSTransmissaoNfse"
        Me.pnlEnviarCalculoISSTransmissaoNfse.Size = New System.Drawing.Size(1142, 24)
        Me.pnlEnviarCalculoISSTransmissaoNfse.TabIndex = 284
        '
        'Label163
        '
        Me.Label163.AutoSize = True
        Me.Label163.Location = New System.Drawing.Point(13, 5)
        Me.Label163.Name = "Label163"
        Me.Label163.Size = New System.Drawing.Size(230, 13)
        Me.Label163.TabIndex = 267
        Me.Label163.Text = "Enviar Cálculo de ISS na transmissão de NFS-e"
        '
        'cmbEnviarCalculoISSTransmissaoNfse
        '
        Me.cmbEnviarCalculoISSTransmissaoNfse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEnviarCalculoISSTransmissaoNfse.FormattingEnabled = True
        Me.cmbEnviarCalculoISSTransmissaoNfse.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbEnviarCalculoISSTransmissaoNfse.Location = New System.Drawing.Point(264, 0)
        Me.cmbEnviarCalculoISSTransmissaoNfse.Name = "cmbEnviarCalculoISSTransmissaoNfse"
        Me.cmbEnviarCalculoISSTransmissaoNfse.Size = New System.Drawing.Size(60, 21)
        Me.cmbEnviarCalculoISSTransmissaoNfse.TabIndex = 266
        '
        'pnl_indicadorIncentivoFiscal
        '
        Me.pnl_indicadorIncentivoFiscal.Controls.Add(Me.Label139)
        Me.pnl_indicadorIncentivoFiscal.Controls.Add(Me.cmb_indIncentivo)
        Me.pnl_indicadorIncentivoFiscal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_indicadorIncentivoFiscal.Location = New System.Drawing.Point(3, 400)
        Me.pnl_indicadorIncentivoFiscal.Name = "pnl_indicadorIncentivoFiscal"
        Me.pnl_indicadorIncentivoFiscal.Size = New System.Drawing.Size(1142, 24)
        Me.pnl_indicadorIncentivoFiscal.TabIndex = 282
        '
        'Label139
        '
        Me.Label139.AutoSize = True
        Me.Label139.Location = New System.Drawing.Point(18, 5)
        Me.Label139.Name = "Label139"
        Me.Label139.Size = New System.Drawing.Size(225, 13)
        Me.Label139.TabIndex = 263
        Me.Label139.Text = "Indicador de Incentivo Fiscal - ISS Conjugada"
        '
        'cmb_indIncentivo
        '
        Me.cmb_indIncentivo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_indIncentivo.FormattingEnabled = True
        Me.cmb_indIncentivo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_indIncentivo.Location = New System.Drawing.Point(264, 0)
        Me.cmb_indIncentivo.Name = "cmb_indIncentivo"
        Me.cmb_indIncentivo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_indIncentivo.TabIndex = 24
        '
        'pnl_indicadorExigibilidade
        '
        Me.pnl_indicadorExigibilidade.Controls.Add(Me.Label138)
        Me.pnl_indicadorExigibilidade.Controls.Add(Me.cmb_Exibilidade_ISS_NFe)
        Me.pnl_indicadorExigibilidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_indicadorExigibilidade.Location = New System.Drawing.Point(3, 376)
        Me.pnl_indicadorExigibilidade.Name = "pnl_indicadorExigibilidade"
        Me.pnl_indicadorExigibilidade.Size = New System.Drawing.Size(1142, 24)
        Me.pnl_indicadorExigibilidade.TabIndex = 281
        '
        'Label138
        '
        Me.Label138.AutoSize = True
        Me.Label138.Location = New System.Drawing.Point(0, 5)
        Me.Label138.Name = "Label138"
        Me.Label138.Size = New System.Drawing.Size(243, 13)
        Me.Label138.TabIndex = 261
        Me.Label138.Text = "Indicador da Exigibilidade do ISS NF-e Conjugada"
        '
        'cmb_Exibilidade_ISS_NFe
        '
        Me.cmb_Exibilidade_ISS_NFe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibilidade_ISS_NFe.FormattingEnabled = True
        Me.cmb_Exibilidade_ISS_NFe.Items.AddRange(New Object() {"0 - Nenhum", "1 - Exigível", "2 - Não incidência", "3 - Isenção", "4 - Exportação", "5 - Imunidade", "6 - Exigibilidade Suspensa por Decisão Judicial", "7 - Exigibilidade Suspensa por Processo Administrativo"})
        Me.cmb_Exibilidade_ISS_NFe.Location = New System.Drawing.Point(264, 0)
        Me.cmb_Exibilidade_ISS_NFe.Name = "cmb_Exibilidade_ISS_NFe"
        Me.cmb_Exibilidade_ISS_NFe.Size = New System.Drawing.Size(360, 21)
        Me.cmb_Exibilidade_ISS_NFe.TabIndex = 23
        '
        'pnl_exigibilidadeSuspensa
        '
        Me.pnl_exigibilidadeSuspensa.Controls.Add(Me.Label147)
        Me.pnl_exigibilidadeSuspensa.Controls.Add(Me.cmb_Gerar_Base_ISS)
        Me.pnl_exigibilidadeSuspensa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_exigibilidadeSuspensa.Location = New System.Drawing.Point(3, 352)
        Me.pnl_exigibilidadeSuspensa.Name = "pnl_exigibilidadeSuspensa"
        Me.pnl_exigibilidadeSuspensa.Size = New System.Drawing.Size(1142, 24)
        Me.pnl_exigibilidadeSuspensa.TabIndex = 280
        '
        'Label147
        '
        Me.Label147.AutoSize = True
        Me.Label147.Location = New System.Drawing.Point(47, 3)
        Me.Label147.Name = "Label147"
        Me.Label147.Size = New System.Drawing.Size(196, 13)
        Me.Label147.TabIndex = 265
        Me.Label147.Text = "Exigibilidade Suspensa - Gerar Base ISS"
        '
        'cmb_Gerar_Base_ISS
        '
        Me.cmb_Gerar_Base_ISS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_Base_ISS.FormattingEnabled = True
        Me.cmb_Gerar_Base_ISS.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_Base_ISS.Location = New System.Drawing.Point(264, 0)
        Me.cmb_Gerar_Base_ISS.Name = "cmb_Gerar_Base_ISS"
        Me.cmb_Gerar_Base_ISS.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_Base_ISS.TabIndex = 22
        '
        'pnl_geraPrestacao
        '
        Me.pnl_geraPrestacao.Controls.Add(Me.cmbGeraLocalPrestacaoNFSEInformado)
        Me.pnl_geraPrestacao.Controls.Add(Me.Label154)
        Me.pnl_geraPrestacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_geraPrestacao.Location = New System.Drawing.Point(3, 328)
        Me.pnl_geraPrestacao.Name = "pnl_geraPrestacao"
        Me.pnl_geraPrestacao.Size = New System.Drawing.Size(1142, 24)
        Me.pnl_geraPrestacao.TabIndex = 270
        '
        'cmbGeraLocalPrestacaoNFSEInformado
        '
        Me.cmbGeraLocalPrestacaoNFSEInformado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGeraLocalPrestacaoNFSEInformado.FormattingEnabled = True
        Me.cmbGeraLocalPrestacaoNFSEInformado.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbGeraLocalPrestacaoNFSEInformado.Location = New System.Drawing.Point(264, 0)
        Me.cmbGeraLocalPrestacaoNFSEInformado.Name = "cmbGeraLocalPrestacaoNFSEInformado"
        Me.cmbGeraLocalPrestacaoNFSEInformado.Size = New System.Drawing.Size(60, 21)
        Me.cmbGeraLocalPrestacaoNFSEInformado.TabIndex = 268
        '
        'Label154
        '
        Me.Label154.AutoSize = True
        Me.Label154.Location = New System.Drawing.Point(50, 3)
        Me.Label154.Name = "Label154"
        Me.Label154.Size = New System.Drawing.Size(193, 13)
        Me.Label154.TabIndex = 269
        Me.Label154.Text = "Gera Local Prestação NFS-e Informado"
        '
        'pnlTipoTributacaoPrestador
        '
        Me.pnlTipoTributacaoPrestador.Controls.Add(Me.Label170)
        Me.pnlTipoTributacaoPrestador.Controls.Add(Me.cmbTipoTributacaoPrestador)
        Me.pnlTipoTributacaoPrestador.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTipoTributacaoPrestador.Location = New System.Drawing.Point(3, 304)
        Me.pnlTipoTributacaoPrestador.Name = "pnlTipoTributacaoPrestador"
        Me.pnlTipoTributacaoPrestador.Size = New System.Drawing.Size(1142, 24)
        Me.pnlTipoTributacaoPrestador.TabIndex = 286
        Me.pnlTipoTributacaoPrestador.Visible = False
        '
        'Label170
        '
        Me.Label170.AutoSize = True
        Me.Label170.Location = New System.Drawing.Point(80, 4)
        Me.Label170.Name = "Label170"
        Me.Label170.Size = New System.Drawing.Size(163, 13)
        Me.Label170.TabIndex = 224
        Me.Label170.Text = "Tipo Tributação Prestador NFS-e"
        '
        'cmbTipoTributacaoPrestador
        '
        Me.cmbTipoTributacaoPrestador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoTributacaoPrestador.FormattingEnabled = True
        Me.cmbTipoTributacaoPrestador.Location = New System.Drawing.Point(264, 1)
        Me.cmbTipoTributacaoPrestador.Name = "cmbTipoTributacaoPrestador"
        Me.cmbTipoTributacaoPrestador.Size = New System.Drawing.Size(360, 21)
        Me.cmbTipoTributacaoPrestador.TabIndex = 21
        '
        'pnlTipoRetencaoISSQN
        '
        Me.pnlTipoRetencaoISSQN.Controls.Add(Me.Label167)
        Me.pnlTipoRetencaoISSQN.Controls.Add(Me.cmbTipoRetencaoISSQN)
        Me.pnlTipoRetencaoISSQN.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTipoRetencaoISSQN.Location = New System.Drawing.Point(3, 280)
        Me.pnlTipoRetencaoISSQN.Name = "pnlTipoRetencaoISSQN"
        Me.pnlTipoRetencaoISSQN.Size = New System.Drawing.Size(1142, 24)
        Me.pnlTipoRetencaoISSQN.TabIndex = 280
        Me.pnlTipoRetencaoISSQN.Visible = False
        '
        'Label167
        '
        Me.Label167.AutoSize = True
        Me.Label167.Location = New System.Drawing.Point(103, 4)
        Me.Label167.Name = "Label167"
        Me.Label167.Size = New System.Drawing.Size(140, 13)
        Me.Label167.TabIndex = 224
        Me.Label167.Text = "Tipo de Retenção do ISSQN"
        '
        'cmbTipoRetencaoISSQN
        '
        Me.cmbTipoRetencaoISSQN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoRetencaoISSQN.FormattingEnabled = True
        Me.cmbTipoRetencaoISSQN.Items.AddRange(New Object() {"", "1 - Não Retido", "2 - Retido pelo Tomador", "3 - Retido pelo Intermediario"})
        Me.cmbTipoRetencaoISSQN.Location = New System.Drawing.Point(264, 1)
        Me.cmbTipoRetencaoISSQN.Name = "cmbTipoRetencaoISSQN"
        Me.cmbTipoRetencaoISSQN.Size = New System.Drawing.Size(360, 21)
        Me.cmbTipoRetencaoISSQN.TabIndex = 21
        '
        'pnlDescontarDeducoes
        '
        Me.pnlDescontarDeducoes.Controls.Add(Me.Label168)
        Me.pnlDescontarDeducoes.Controls.Add(Me.cmbDescontarDeducoesBCISSQN)
        Me.pnlDescontarDeducoes.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDescontarDeducoes.Location = New System.Drawing.Point(3, 256)
        Me.pnlDescontarDeducoes.Name = "pnlDescontarDeducoes"
        Me.pnlDescontarDeducoes.Size = New System.Drawing.Size(1142, 24)
        Me.pnlDescontarDeducoes.TabIndex = 285
        Me.pnlDescontarDeducoes.Visible = False
        '
        'Label168
        '
        Me.Label168.AutoSize = True
        Me.Label168.Location = New System.Drawing.Point(87, 4)
        Me.Label168.Name = "Label168"
        Me.Label168.Size = New System.Drawing.Size(156, 13)
        Me.Label168.TabIndex = 224
        Me.Label168.Text = "Descontar Deduções BC ISSQN"
        '
        'cmbDescontarDeducoesBCISSQN
        '
        Me.cmbDescontarDeducoesBCISSQN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDescontarDeducoesBCISSQN.FormattingEnabled = True
        Me.cmbDescontarDeducoesBCISSQN.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbDescontarDeducoesBCISSQN.Location = New System.Drawing.Point(264, 1)
        Me.cmbDescontarDeducoesBCISSQN.Name = "cmbDescontarDeducoesBCISSQN"
        Me.cmbDescontarDeducoesBCISSQN.Size = New System.Drawing.Size(60, 21)
        Me.cmbDescontarDeducoesBCISSQN.TabIndex = 21
        '
        'pnl_tributacaoIssqn
        '
        Me.pnl_tributacaoIssqn.Controls.Add(Me.lblLetraTributacao)
        Me.pnl_tributacaoIssqn.Controls.Add(Me.Label71)
        Me.pnl_tributacaoIssqn.Controls.Add(Me.cmb_Tributacao_ISSQN)
        Me.pnl_tributacaoIssqn.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_tributacaoIssqn.Location = New System.Drawing.Point(3, 232)
        Me.pnl_tributacaoIssqn.Name = "pnl_tributacaoIssqn"
        Me.pnl_tributacaoIssqn.Size = New System.Drawing.Size(1142, 24)
        Me.pnl_tributacaoIssqn.TabIndex = 279
        '
        'lblLetraTributacao
        '
        Me.lblLetraTributacao.AutoSize = True
        Me.lblLetraTributacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLetraTributacao.Location = New System.Drawing.Point(702, 4)
        Me.lblLetraTributacao.Name = "lblLetraTributacao"
        Me.lblLetraTributacao.Size = New System.Drawing.Size(80, 13)
        Me.lblLetraTributacao.TabIndex = 416
        Me.lblLetraTributacao.Tag = ""
        Me.lblLetraTributacao.Text = "TRIBUTACAO"
        '
        'pnl_modalidadeBcInss
        '
        Me.pnl_modalidadeBcInss.Controls.Add(Me.cmb_ModBCINSS)
        Me.pnl_modalidadeBcInss.Controls.Add(Me.Label50)
        Me.pnl_modalidadeBcInss.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_modalidadeBcInss.Location = New System.Drawing.Point(3, 209)
        Me.pnl_modalidadeBcInss.Name = "pnl_modalidadeBcInss"
        Me.pnl_modalidadeBcInss.Size = New System.Drawing.Size(1142, 23)
        Me.pnl_modalidadeBcInss.TabIndex = 278
        '
        'pnl_modalidadeBcIcmsSt
        '
        Me.pnl_modalidadeBcIcmsSt.Controls.Add(Me.cmb_ModBCST)
        Me.pnl_modalidadeBcIcmsSt.Controls.Add(Me.Label10)
        Me.pnl_modalidadeBcIcmsSt.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_modalidadeBcIcmsSt.Location = New System.Drawing.Point(3, 185)
        Me.pnl_modalidadeBcIcmsSt.Name = "pnl_modalidadeBcIcmsSt"
        Me.pnl_modalidadeBcIcmsSt.Size = New System.Drawing.Size(1142, 24)
        Me.pnl_modalidadeBcIcmsSt.TabIndex = 277
        '
        'pnl_modalidadeBcIcms
        '
        Me.pnl_modalidadeBcIcms.Controls.Add(Me.Label6)
        Me.pnl_modalidadeBcIcms.Controls.Add(Me.cmb_ModBC)
        Me.pnl_modalidadeBcIcms.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_modalidadeBcIcms.Location = New System.Drawing.Point(3, 161)
        Me.pnl_modalidadeBcIcms.Name = "pnl_modalidadeBcIcms"
        Me.pnl_modalidadeBcIcms.Size = New System.Drawing.Size(1142, 24)
        Me.pnl_modalidadeBcIcms.TabIndex = 276
        '
        'pnl_sitTributaria
        '
        Me.pnl_sitTributaria.Controls.Add(Me.Label88)
        Me.pnl_sitTributaria.Controls.Add(Me.btn_SitTributaria_ISS)
        Me.pnl_sitTributaria.Controls.Add(Me.lbl_SitTributaria_ISS)
        Me.pnl_sitTributaria.Controls.Add(Me.txt_SitTributaria_ISS)
        Me.pnl_sitTributaria.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_sitTributaria.Location = New System.Drawing.Point(3, 137)
        Me.pnl_sitTributaria.Name = "pnl_sitTributaria"
        Me.pnl_sitTributaria.Size = New System.Drawing.Size(1142, 24)
        Me.pnl_sitTributaria.TabIndex = 275
        '
        'pnl_naturezaDevolucao
        '
        Me.pnl_naturezaDevolucao.Controls.Add(Me.Label89)
        Me.pnl_naturezaDevolucao.Controls.Add(Me.txt_CME_Devolucao)
        Me.pnl_naturezaDevolucao.Controls.Add(Me.lbl_CME_Devolucao)
        Me.pnl_naturezaDevolucao.Controls.Add(Me.btn_CME_Devolucao)
        Me.pnl_naturezaDevolucao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_naturezaDevolucao.Location = New System.Drawing.Point(3, 113)
        Me.pnl_naturezaDevolucao.Name = "pnl_naturezaDevolucao"
        Me.pnl_naturezaDevolucao.Size = New System.Drawing.Size(1142, 24)
        Me.pnl_naturezaDevolucao.TabIndex = 274
        '
        'pnl_cfopEcf
        '
        Me.pnl_cfopEcf.Controls.Add(Me.Label27)
        Me.pnl_cfopEcf.Controls.Add(Me.btn_CFOP_ECF)
        Me.pnl_cfopEcf.Controls.Add(Me.lbl_CFOP_ECF)
        Me.pnl_cfopEcf.Controls.Add(Me.txt_CFOP_ECF)
        Me.pnl_cfopEcf.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_cfopEcf.Location = New System.Drawing.Point(3, 89)
        Me.pnl_cfopEcf.Name = "pnl_cfopEcf"
        Me.pnl_cfopEcf.Size = New System.Drawing.Size(1142, 24)
        Me.pnl_cfopEcf.TabIndex = 275
        '
        'pnl_cfopServico
        '
        Me.pnl_cfopServico.Controls.Add(Me.Label24)
        Me.pnl_cfopServico.Controls.Add(Me.lbl_CFOP_Servico)
        Me.pnl_cfopServico.Controls.Add(Me.txt_CFOP_Servico)
        Me.pnl_cfopServico.Controls.Add(Me.btn_CFOP_Servico)
        Me.pnl_cfopServico.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_cfopServico.Location = New System.Drawing.Point(3, 65)
        Me.pnl_cfopServico.Name = "pnl_cfopServico"
        Me.pnl_cfopServico.Size = New System.Drawing.Size(1142, 24)
        Me.pnl_cfopServico.TabIndex = 273
        '
        'pnl_extensaoVista
        '
        Me.pnl_extensaoVista.Controls.Add(Me.Label41)
        Me.pnl_extensaoVista.Controls.Add(Me.txt_Extensao_Contabil_AVista)
        Me.pnl_extensaoVista.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_extensaoVista.Location = New System.Drawing.Point(3, 41)
        Me.pnl_extensaoVista.Name = "pnl_extensaoVista"
        Me.pnl_extensaoVista.Size = New System.Drawing.Size(1142, 24)
        Me.pnl_extensaoVista.TabIndex = 272
        '
        'pnl_extensaoPrazo
        '
        Me.pnl_extensaoPrazo.Controls.Add(Me.Label12)
        Me.pnl_extensaoPrazo.Controls.Add(Me.txt_Extensao_Contabil)
        Me.pnl_extensaoPrazo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_extensaoPrazo.Location = New System.Drawing.Point(3, 17)
        Me.pnl_extensaoPrazo.Name = "pnl_extensaoPrazo"
        Me.pnl_extensaoPrazo.Size = New System.Drawing.Size(1142, 24)
        Me.pnl_extensaoPrazo.TabIndex = 271
        '
        'gb_ICMS
        '
        Me.gb_ICMS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_ICMS.Controls.Add(Me.cmbDiminuirIcmsBasePisCofinsCupons)
        Me.gb_ICMS.Controls.Add(Me.Label162)
        Me.gb_ICMS.Controls.Add(Me.cmbDeduzirIcmsDesonerado)
        Me.gb_ICMS.Controls.Add(Me.txtDeduzirIcmsDesonerado)
        Me.gb_ICMS.Controls.Add(Me.label_126)
        Me.gb_ICMS.Controls.Add(Me.cmb_GerarICMSSTRetidoAnteriormente)
        Me.gb_ICMS.Controls.Add(Me.txt_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente)
        Me.gb_ICMS.Controls.Add(Me.Label146)
        Me.gb_ICMS.Controls.Add(Me.btn_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente)
        Me.gb_ICMS.Controls.Add(Me.txt_Regra_DIFAL_Base_ICMS_Valor_UF_Destino)
        Me.gb_ICMS.Controls.Add(Me.Label145)
        Me.gb_ICMS.Controls.Add(Me.btn_Regra_DIFAL_Base_ICMS_Valor_UF_Destino)
        Me.gb_ICMS.Controls.Add(Me.txt_Regra_DIFAL_Base_ICMS_UF_Destino)
        Me.gb_ICMS.Controls.Add(Me.Label144)
        Me.gb_ICMS.Controls.Add(Me.btn_Regra_DIFAL_Base_ICMS_UF_Destino)
        Me.gb_ICMS.Controls.Add(Me.txt_Regra_Valor_ICMS_GNRE)
        Me.gb_ICMS.Controls.Add(Me.Label140)
        Me.gb_ICMS.Controls.Add(Me.btn_Regra_Valor_ICMS_GNRE)
        Me.gb_ICMS.Controls.Add(Me.cmb_motDesICMS)
        Me.gb_ICMS.Controls.Add(Me.Label137)
        Me.gb_ICMS.Controls.Add(Me.cmb_ICMS_Desonerado)
        Me.gb_ICMS.Controls.Add(Me.Label136)
        Me.gb_ICMS.Controls.Add(Me.cmb_Credita_Icms)
        Me.gb_ICMS.Controls.Add(Me.cmb_RedICMS)
        Me.gb_ICMS.Controls.Add(Me.Label99)
        Me.gb_ICMS.Controls.Add(Me.Label26)
        Me.gb_ICMS.Controls.Add(Me.Label77)
        Me.gb_ICMS.Controls.Add(Me.cmb_IPI_BaseICMS)
        Me.gb_ICMS.Controls.Add(Me.cmb_Soma_ICMS_Total_NF)
        Me.gb_ICMS.Controls.Add(Me.Label32)
        Me.gb_ICMS.Controls.Add(Me.Label72)
        Me.gb_ICMS.Controls.Add(Me.cmb_PreEmprego)
        Me.gb_ICMS.Controls.Add(Me.cmb_Outros_Valores_BaseICMS)
        Me.gb_ICMS.Controls.Add(Me.Label39)
        Me.gb_ICMS.Controls.Add(Me.txt_Regra_Base_ICMS)
        Me.gb_ICMS.Controls.Add(Me.Label70)
        Me.gb_ICMS.Controls.Add(Me.cmb_Diferimento_ICMS)
        Me.gb_ICMS.Controls.Add(Me.cmb_Frete_BaseICMS)
        Me.gb_ICMS.Controls.Add(Me.Label58)
        Me.gb_ICMS.Controls.Add(Me.Label80)
        Me.gb_ICMS.Controls.Add(Me.txt_Regra_Valor_ICMS)
        Me.gb_ICMS.Controls.Add(Me.Label83)
        Me.gb_ICMS.Controls.Add(Me.btn_Regra_Valor_ICMS)
        Me.gb_ICMS.Controls.Add(Me.btn_Regra_Base_ICMS)
        Me.gb_ICMS.Location = New System.Drawing.Point(12, 3)
        Me.gb_ICMS.Name = "gb_ICMS"
        Me.gb_ICMS.Size = New System.Drawing.Size(1148, 478)
        Me.gb_ICMS.TabIndex = 0
        Me.gb_ICMS.TabStop = False
        Me.gb_ICMS.Tag = "tag_ICMS"
        Me.gb_ICMS.Text = " ICMS "
        '
        'cmbDiminuirIcmsBasePisCofinsCupons
        '
        Me.cmbDiminuirIcmsBasePisCofinsCupons.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDiminuirIcmsBasePisCofinsCupons.FormattingEnabled = True
        Me.cmbDiminuirIcmsBasePisCofinsCupons.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbDiminuirIcmsBasePisCofinsCupons.Location = New System.Drawing.Point(272, 231)
        Me.cmbDiminuirIcmsBasePisCofinsCupons.Name = "cmbDiminuirIcmsBasePisCofinsCupons"
        Me.cmbDiminuirIcmsBasePisCofinsCupons.Size = New System.Drawing.Size(60, 21)
        Me.cmbDiminuirIcmsBasePisCofinsCupons.TabIndex = 406
        '
        'Label162
        '
        Me.Label162.AutoSize = True
        Me.Label162.Location = New System.Drawing.Point(32, 234)
        Me.Label162.Name = "Label162"
        Me.Label162.Size = New System.Drawing.Size(220, 13)
        Me.Label162.TabIndex = 407
        Me.Label162.Text = "Deduzir ICMS Base PIS/COFINS Cupons/CTE"
        '
        'cmbDeduzirIcmsDesonerado
        '
        Me.cmbDeduzirIcmsDesonerado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDeduzirIcmsDesonerado.FormattingEnabled = True
        Me.cmbDeduzirIcmsDesonerado.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbDeduzirIcmsDesonerado.Location = New System.Drawing.Point(272, 327)
        Me.cmbDeduzirIcmsDesonerado.Name = "cmbDeduzirIcmsDesonerado"
        Me.cmbDeduzirIcmsDesonerado.Size = New System.Drawing.Size(60, 21)
        Me.cmbDeduzirIcmsDesonerado.TabIndex = 404
        Me.cmbDeduzirIcmsDesonerado.Tag = "tag_ICMS_Desonerado"
        '
        'txtDeduzirIcmsDesonerado
        '
        Me.txtDeduzirIcmsDesonerado.AutoSize = True
        Me.txtDeduzirIcmsDesonerado.Location = New System.Drawing.Point(127, 331)
        Me.txtDeduzirIcmsDesonerado.Name = "txtDeduzirIcmsDesonerado"
        Me.txtDeduzirIcmsDesonerado.Size = New System.Drawing.Size(126, 13)
        Me.txtDeduzirIcmsDesonerado.TabIndex = 405
        Me.txtDeduzirIcmsDesonerado.Tag = "tag_DeduzICMS_Desonerado"
        Me.txtDeduzirIcmsDesonerado.Text = "Deduz ICMS Desonerado"
        '
        'label_126
        '
        Me.label_126.AutoSize = True
        Me.label_126.Location = New System.Drawing.Point(70, 186)
        Me.label_126.Name = "label_126"
        Me.label_126.Size = New System.Drawing.Size(183, 13)
        Me.label_126.TabIndex = 403
        Me.label_126.Text = "Gerar ICMS ST Retido Anteriormente"
        '
        'cmb_GerarICMSSTRetidoAnteriormente
        '
        Me.cmb_GerarICMSSTRetidoAnteriormente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_GerarICMSSTRetidoAnteriormente.FormattingEnabled = True
        Me.cmb_GerarICMSSTRetidoAnteriormente.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_GerarICMSSTRetidoAnteriormente.Location = New System.Drawing.Point(272, 183)
        Me.cmb_GerarICMSSTRetidoAnteriormente.Name = "cmb_GerarICMSSTRetidoAnteriormente"
        Me.cmb_GerarICMSSTRetidoAnteriormente.Size = New System.Drawing.Size(60, 21)
        Me.cmb_GerarICMSSTRetidoAnteriormente.TabIndex = 402
        '
        'txt_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente
        '
        Me.txt_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente.Location = New System.Drawing.Point(272, 450)
        Me.txt_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente.MaxLength = 150
        Me.txt_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente.Name = "txt_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente"
        Me.txt_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente.TabIndex = 391
        Me.txt_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente.Tag = "tag_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente"
        '
        'Label146
        '
        Me.Label146.AutoSize = True
        Me.Label146.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label146.Location = New System.Drawing.Point(51, 457)
        Me.Label146.Name = "Label146"
        Me.Label146.Size = New System.Drawing.Size(202, 13)
        Me.Label146.TabIndex = 399
        Me.Label146.Tag = "tag_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente"
        Me.Label146.Text = "Regra Valor ICMS UF Remetente - DIFAL"
        '
        'btn_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente
        '
        Me.btn_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente.Location = New System.Drawing.Point(896, 449)
        Me.btn_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente.Name = "btn_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente"
        Me.btn_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente.TabIndex = 392
        Me.btn_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente.Tag = "tag_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente"
        Me.btn_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente.Text = "..."
        Me.btn_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente.UseVisualStyleBackColor = True
        '
        'txt_Regra_DIFAL_Base_ICMS_Valor_UF_Destino
        '
        Me.txt_Regra_DIFAL_Base_ICMS_Valor_UF_Destino.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_DIFAL_Base_ICMS_Valor_UF_Destino.Location = New System.Drawing.Point(272, 425)
        Me.txt_Regra_DIFAL_Base_ICMS_Valor_UF_Destino.MaxLength = 150
        Me.txt_Regra_DIFAL_Base_ICMS_Valor_UF_Destino.Name = "txt_Regra_DIFAL_Base_ICMS_Valor_UF_Destino"
        Me.txt_Regra_DIFAL_Base_ICMS_Valor_UF_Destino.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_DIFAL_Base_ICMS_Valor_UF_Destino.TabIndex = 389
        Me.txt_Regra_DIFAL_Base_ICMS_Valor_UF_Destino.Tag = "tag_Regra_DIFAL_Base_ICMS_Valor_UF_Destino"
        '
        'Label145
        '
        Me.Label145.AutoSize = True
        Me.Label145.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label145.Location = New System.Drawing.Point(68, 431)
        Me.Label145.Name = "Label145"
        Me.Label145.Size = New System.Drawing.Size(185, 13)
        Me.Label145.TabIndex = 396
        Me.Label145.Tag = "tag_Regra_DIFAL_Base_ICMS_Valor_UF_Destino"
        Me.Label145.Text = "Regra Valor ICMS UF Destino - DIFAL"
        '
        'btn_Regra_DIFAL_Base_ICMS_Valor_UF_Destino
        '
        Me.btn_Regra_DIFAL_Base_ICMS_Valor_UF_Destino.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_DIFAL_Base_ICMS_Valor_UF_Destino.Location = New System.Drawing.Point(896, 424)
        Me.btn_Regra_DIFAL_Base_ICMS_Valor_UF_Destino.Name = "btn_Regra_DIFAL_Base_ICMS_Valor_UF_Destino"
        Me.btn_Regra_DIFAL_Base_ICMS_Valor_UF_Destino.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_DIFAL_Base_ICMS_Valor_UF_Destino.TabIndex = 390
        Me.btn_Regra_DIFAL_Base_ICMS_Valor_UF_Destino.Tag = "tag_Regra_DIFAL_Base_ICMS_Valor_UF_Destino"
        Me.btn_Regra_DIFAL_Base_ICMS_Valor_UF_Destino.Text = "..."
        Me.btn_Regra_DIFAL_Base_ICMS_Valor_UF_Destino.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_DIFAL_Base_ICMS_Valor_UF_Destino.UseVisualStyleBackColor = True
        '
        'txt_Regra_DIFAL_Base_ICMS_UF_Destino
        '
        Me.txt_Regra_DIFAL_Base_ICMS_UF_Destino.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_DIFAL_Base_ICMS_UF_Destino.Location = New System.Drawing.Point(272, 400)
        Me.txt_Regra_DIFAL_Base_ICMS_UF_Destino.MaxLength = 150
        Me.txt_Regra_DIFAL_Base_ICMS_UF_Destino.Name = "txt_Regra_DIFAL_Base_ICMS_UF_Destino"
        Me.txt_Regra_DIFAL_Base_ICMS_UF_Destino.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_DIFAL_Base_ICMS_UF_Destino.TabIndex = 387
        Me.txt_Regra_DIFAL_Base_ICMS_UF_Destino.Tag = "tag_Regra_DIFAL_Base_ICMS_UF_Destino"
        '
        'Label144
        '
        Me.Label144.AutoSize = True
        Me.Label144.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label144.Location = New System.Drawing.Point(17, 404)
        Me.Label144.Name = "Label144"
        Me.Label144.Size = New System.Drawing.Size(236, 13)
        Me.Label144.TabIndex = 393
        Me.Label144.Tag = "tag_Regra_DIFAL_Base_ICMS_UF_Destino"
        Me.Label144.Text = "Regra Base de Cálculo ICMS UF Destino - DIFAL"
        '
        'btn_Regra_DIFAL_Base_ICMS_UF_Destino
        '
        Me.btn_Regra_DIFAL_Base_ICMS_UF_Destino.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_DIFAL_Base_ICMS_UF_Destino.Location = New System.Drawing.Point(896, 399)
        Me.btn_Regra_DIFAL_Base_ICMS_UF_Destino.Name = "btn_Regra_DIFAL_Base_ICMS_UF_Destino"
        Me.btn_Regra_DIFAL_Base_ICMS_UF_Destino.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_DIFAL_Base_ICMS_UF_Destino.TabIndex = 388
        Me.btn_Regra_DIFAL_Base_ICMS_UF_Destino.Tag = "tag_Regra_DIFAL_Base_ICMS_UF_Destino"
        Me.btn_Regra_DIFAL_Base_ICMS_UF_Destino.Text = "..."
        Me.btn_Regra_DIFAL_Base_ICMS_UF_Destino.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_DIFAL_Base_ICMS_UF_Destino.UseVisualStyleBackColor = True
        '
        'txt_Regra_Valor_ICMS_GNRE
        '
        Me.txt_Regra_Valor_ICMS_GNRE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Valor_ICMS_GNRE.Location = New System.Drawing.Point(272, 376)
        Me.txt_Regra_Valor_ICMS_GNRE.MaxLength = 150
        Me.txt_Regra_Valor_ICMS_GNRE.Name = "txt_Regra_Valor_ICMS_GNRE"
        Me.txt_Regra_Valor_ICMS_GNRE.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Valor_ICMS_GNRE.TabIndex = 385
        Me.txt_Regra_Valor_ICMS_GNRE.Tag = "tag_Regra_Valor_ICMS_GNRE"
        '
        'Label140
        '
        Me.Label140.AutoSize = True
        Me.Label140.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label140.Location = New System.Drawing.Point(132, 380)
        Me.Label140.Name = "Label140"
        Me.Label140.Size = New System.Drawing.Size(121, 13)
        Me.Label140.TabIndex = 387
        Me.Label140.Tag = "tag_Regra_Valor_ICMS_GNRE"
        Me.Label140.Text = "Regra Valor ICMS GNRE"
        '
        'btn_Regra_Valor_ICMS_GNRE
        '
        Me.btn_Regra_Valor_ICMS_GNRE.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Valor_ICMS_GNRE.Location = New System.Drawing.Point(896, 375)
        Me.btn_Regra_Valor_ICMS_GNRE.Name = "btn_Regra_Valor_ICMS_GNRE"
        Me.btn_Regra_Valor_ICMS_GNRE.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Valor_ICMS_GNRE.TabIndex = 386
        Me.btn_Regra_Valor_ICMS_GNRE.Tag = "tag_Regra_Valor_ICMS_GNRE"
        Me.btn_Regra_Valor_ICMS_GNRE.Text = "..."
        Me.btn_Regra_Valor_ICMS_GNRE.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    End Sub


End Class
