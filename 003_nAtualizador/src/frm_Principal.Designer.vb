Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Principal))
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.pnl_Selecao = New System.Windows.Forms.Panel()
        Me.X_Schemas_MDe = New System.Windows.Forms.CheckBox()
        Me.X_Biblioteca = New System.Windows.Forms.CheckBox()
        Me.X_Schemas_CCe = New System.Windows.Forms.CheckBox()
        Me.X_Suporte_OnLine_CQS = New System.Windows.Forms.CheckBox()
        Me.X_Mivorio_Empresarial_CTE = New System.Windows.Forms.CheckBox()
        Me.lab_PrTransferido = New System.Windows.Forms.Label()
        Me.X_Schemas_NFSE = New System.Windows.Forms.CheckBox()
        Me.X_Schemas_CTE = New System.Windows.Forms.CheckBox()
        Me.lbl_Percentual = New System.Windows.Forms.Label()
        Me.X_Schemas_NFE = New System.Windows.Forms.CheckBox()
        Me.lab_Tamaho_Total = New System.Windows.Forms.Label()
        Me.lab_Baixado = New System.Windows.Forms.Label()
        Me.X_Versao_Completa = New System.Windows.Forms.CheckBox()
        Me.lbl_Total = New System.Windows.Forms.Label()
        Me.lbl_Versao = New System.Windows.Forms.Label()
        Me.lbl_Baixado = New System.Windows.Forms.Label()
        Me.lab_Versao_Disponivel = New System.Windows.Forms.Label()
        Me.X_Proxy = New System.Windows.Forms.CheckBox()
        Me.X_BaseDados = New System.Windows.Forms.CheckBox()
        Me.X_Servidor_Aplicacao = New System.Windows.Forms.CheckBox()
        Me.X_SomenteDB = New System.Windows.Forms.CheckBox()
        Me.X_Suporte = New System.Windows.Forms.CheckBox()
        Me.X_Relatorio_Texto = New System.Windows.Forms.CheckBox()
        Me.X_Mivorio_Empresarial_Cereais = New System.Windows.Forms.CheckBox()
        Me.X_Relatorio_Grafico = New System.Windows.Forms.CheckBox()
        Me.X_Mivorio_Empresarial_PDV = New System.Windows.Forms.CheckBox()
        Me.X_Mivorio_Empresarial = New System.Windows.Forms.CheckBox()
        Me.pnl_Proxy = New System.Windows.Forms.Panel()
        Me.btn_Cancela_Proxy = New System.Windows.Forms.Button()
        Me.btn_Gravar = New System.Windows.Forms.Button()
        Me.X_Autenticar = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_Senha = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_Usuario = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_Porta = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_Servidor = New System.Windows.Forms.TextBox()
        Me.btn_Caminho = New System.Windows.Forms.Button()
        Me.lbl_Caminho = New System.Windows.Forms.Label()
        Me.txt_Caminho = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmb_Origem = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmb_Conexao = New System.Windows.Forms.ComboBox()
        Me.pnl_Arquivos = New System.Windows.Forms.Panel()
        Me.btn_Ultima_Versao_Servidor_Aplicacao = New System.Windows.Forms.Button()
        Me.btn_Ultima_Versao_Atualizador = New System.Windows.Forms.Button()
        Me.bar_Progresso = New System.Windows.Forms.ProgressBar()
        Me.bar_Progresso_Tabela = New System.Windows.Forms.ProgressBar()
        Me.btn_LogDatabase = New System.Windows.Forms.Button()
        Me.btn_LogPatchDB = New System.Windows.Forms.Button()
        Me.lbl_Informacao = New System.Windows.Forms.Label()
        Me.lst_Atualizacao = New System.Windows.Forms.ListBox()
        Me.pnl_BemVindo = New System.Windows.Forms.Panel()
        Me.lbl_BemVindo = New System.Windows.Forms.Label()
        Me.img_Atualizador = New System.Windows.Forms.PictureBox()
        Me.lbl_Certifique = New System.Windows.Forms.Label()
        Me.lbl_Avancar = New System.Windows.Forms.Label()
        Me.btn_Avancar = New System.Windows.Forms.Button()
        Me.btn_Cancelar = New System.Windows.Forms.Button()
        Me.btn_Voltar = New System.Windows.Forms.Button()
        Me.bar_Status = New System.Windows.Forms.StatusStrip()
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCompilacao = New System.Windows.Forms.Label()
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btn_Configurar = New System.Windows.Forms.Button()
        Me.btn_Proxy = New System.Windows.Forms.Button()
        Me.X_Rede_Local = New System.Windows.Forms.CheckBox()
        Me.lbl_Versao_Atualizador = New System.Windows.Forms.Label()
        Me.X_Link_Alernativo = New System.Windows.Forms.CheckBox()
        Me.pnl_Principal.SuspendLayout()
        Me.pnl_Selecao.SuspendLayout()
        Me.pnl_Proxy.SuspendLayout()
        Me.pnl_Arquivos.SuspendLayout()
        Me.pnl_BemVindo.SuspendLayout()
        CType(Me.img_Atualizador, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.bar_Status.SuspendLayout()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnl_Principal
        '
        Me.pnl_Principal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_Principal.Controls.Add(Me.pnl_Selecao)
        Me.pnl_Principal.Controls.Add(Me.pnl_BemVindo)
        Me.pnl_Principal.Controls.Add(Me.lbl_Certifique)
        Me.pnl_Principal.Controls.Add(Me.lbl_Avancar)
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(699, 451)
        Me.pnl_Principal.TabIndex = 0
        '
        'pnl_Selecao
        '
        Me.pnl_Selecao.BackColor = System.Drawing.Color.White
        Me.pnl_Selecao.Controls.Add(Me.X_Schemas_MDe)
        Me.pnl_Selecao.Controls.Add(Me.X_Biblioteca)
        Me.pnl_Selecao.Controls.Add(Me.X_Schemas_CCe)
        Me.pnl_Selecao.Controls.Add(Me.X_Suporte_OnLine_CQS)
        Me.pnl_Selecao.Controls.Add(Me.X_Mivorio_Empresarial_CTE)
        Me.pnl_Selecao.Controls.Add(Me.lab_PrTransferido)
        Me.pnl_Selecao.Controls.Add(Me.X_Schemas_NFSE)
        Me.pnl_Selecao.Controls.Add(Me.X_Schemas_CTE)
        Me.pnl_Selecao.Controls.Add(Me.lbl_Percentual)
        Me.pnl_Selecao.Controls.Add(Me.X_Schemas_NFE)
        Me.pnl_Selecao.Controls.Add(Me.lab_Tamaho_Total)
        Me.pnl_Selecao.Controls.Add(Me.lab_Baixado)
        Me.pnl_Selecao.Controls.Add(Me.X_Versao_Completa)
        Me.pnl_Selecao.Controls.Add(Me.lbl_Total)
        Me.pnl_Selecao.Controls.Add(Me.lbl_Versao)
        Me.pnl_Selecao.Controls.Add(Me.lbl_Baixado)
        Me.pnl_Selecao.Controls.Add(Me.lab_Versao_Disponivel)
        Me.pnl_Selecao.Controls.Add(Me.X_Proxy)
        Me.pnl_Selecao.Controls.Add(Me.X_BaseDados)
        Me.pnl_Selecao.Controls.Add(Me.X_Servidor_Aplicacao)
        Me.pnl_Selecao.Controls.Add(Me.X_SomenteDB)
        Me.pnl_Selecao.Controls.Add(Me.X_Suporte)
        Me.pnl_Selecao.Controls.Add(Me.X_Relatorio_Texto)
        Me.pnl_Selecao.Controls.Add(Me.X_Mivorio_Empresarial_Cereais)
        Me.pnl_Selecao.Controls.Add(Me.X_Relatorio_Grafico)
        Me.pnl_Selecao.Controls.Add(Me.X_Mivorio_Empresarial_PDV)
        Me.pnl_Selecao.Controls.Add(Me.X_Mivorio_Empresarial)
        Me.pnl_Selecao.Controls.Add(Me.pnl_Proxy)
        Me.pnl_Selecao.Controls.Add(Me.btn_Caminho)
        Me.pnl_Selecao.Controls.Add(Me.lbl_Caminho)
        Me.pnl_Selecao.Controls.Add(Me.txt_Caminho)
        Me.pnl_Selecao.Controls.Add(Me.Label8)
        Me.pnl_Selecao.Controls.Add(Me.cmb_Origem)
        Me.pnl_Selecao.Controls.Add(Me.Label6)
        Me.pnl_Selecao.Controls.Add(Me.cmb_Conexao)
        Me.pnl_Selecao.Controls.Add(Me.pnl_Arquivos)
        Me.pnl_Selecao.Controls.Add(Me.lbl_Informacao)
        Me.pnl_Selecao.Controls.Add(Me.lst_Atualizacao)
        Me.pnl_Selecao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Selecao.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Selecao.Name = "pnl_Selecao"
        Me.pnl_Selecao.Size = New System.Drawing.Size(697, 449)
        Me.pnl_Selecao.TabIndex = 1
        '
        'X_Schemas_MDe
        '
        Me.X_Schemas_MDe.AutoSize = True
        Me.X_Schemas_MDe.Location = New System.Drawing.Point(14, 325)
        Me.X_Schemas_MDe.Name = "X_Schemas_MDe"
        Me.X_Schemas_MDe.Size = New System.Drawing.Size(96, 17)
        Me.X_Schemas_MDe.TabIndex = 28
        Me.X_Schemas_MDe.Text = "Schemas MDe"
        Me.X_Schemas_MDe.UseVisualStyleBackColor = True
        Me.X_Schemas_MDe.Visible = False
        '
        'X_Biblioteca
        '
        Me.X_Biblioteca.AutoSize = True
        Me.X_Biblioteca.Location = New System.Drawing.Point(14, 361)
        Me.X_Biblioteca.Name = "X_Biblioteca"
        Me.X_Biblioteca.Size = New System.Drawing.Size(129, 17)
        Me.X_Biblioteca.TabIndex = 17
        Me.X_Biblioteca.Text = "Biblioteca Aplicativo"
        Me.X_Biblioteca.UseVisualStyleBackColor = True
        Me.X_Biblioteca.Visible = False
        '
        'X_Schemas_CCe
        '
        Me.X_Schemas_CCe.AutoSize = True
        Me.X_Schemas_CCe.Location = New System.Drawing.Point(14, 307)
        Me.X_Schemas_CCe.Name = "X_Schemas_CCe"
        Me.X_Schemas_CCe.Size = New System.Drawing.Size(95, 17)
        Me.X_Schemas_CCe.TabIndex = 15
        Me.X_Schemas_CCe.Text = "Schemas CCe"
        Me.X_Schemas_CCe.UseVisualStyleBackColor = True
        Me.X_Schemas_CCe.Visible = False
        '
        'X_Suporte_OnLine_CQS
        '
        Me.X_Suporte_OnLine_CQS.AutoSize = True
        Me.X_Suporte_OnLine_CQS.Location = New System.Drawing.Point(14, 343)
        Me.X_Suporte_OnLine_CQS.Name = "X_Suporte_OnLine_CQS"
        Me.X_Suporte_OnLine_CQS.Size = New System.Drawing.Size(128, 17)
        Me.X_Suporte_OnLine_CQS.TabIndex = 16
        Me.X_Suporte_OnLine_CQS.Text = "Suporte Online - CQS"
        Me.X_Suporte_OnLine_CQS.UseVisualStyleBackColor = True
        Me.X_Suporte_OnLine_CQS.Visible = False
        '
        'X_Mivorio_Empresarial_CTE
        '
        Me.X_Mivorio_Empresarial_CTE.AutoSize = True
        Me.X_Mivorio_Empresarial_CTE.Location = New System.Drawing.Point(14, 181)
        Me.X_Mivorio_Empresarial_CTE.Name = "X_Mivorio_Empresarial_CTE"
        Me.X_Mivorio_Empresarial_CTE.Size = New System.Drawing.Size(152, 17)
        Me.X_Mivorio_Empresarial_CTE.TabIndex = 8
        Me.X_Mivorio_Empresarial_CTE.Text = "Mivorio Empresarial - CTe"
        Me.X_Mivorio_Empresarial_CTE.UseVisualStyleBackColor = True
        Me.X_Mivorio_Empresarial_CTE.Visible = False
        '
        'lab_PrTransferido
        '
        Me.lab_PrTransferido.Location = New System.Drawing.Point(258, 353)
        Me.lab_PrTransferido.Name = "lab_PrTransferido"
        Me.lab_PrTransferido.Size = New System.Drawing.Size(85, 13)
        Me.lab_PrTransferido.TabIndex = 21
        Me.lab_PrTransferido.Text = "Parte Transferida"
        Me.lab_PrTransferido.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'X_Schemas_NFSE
        '
        Me.X_Schemas_NFSE.AutoSize = True
        Me.X_Schemas_NFSE.Location = New System.Drawing.Point(14, 289)
        Me.X_Schemas_NFSE.Name = "X_Schemas_NFSE"
        Me.X_Schemas_NFSE.Size = New System.Drawing.Size(100, 17)
        Me.X_Schemas_NFSE.TabIndex = 14
        Me.X_Schemas_NFSE.Text = "Schemas NFSE"
        Me.X_Schemas_NFSE.UseVisualStyleBackColor = True
        Me.X_Schemas_NFSE.Visible = False
        '
        'X_Schemas_CTE
        '
        Me.X_Schemas_CTE.AutoSize = True
        Me.X_Schemas_CTE.Location = New System.Drawing.Point(14, 271)
        Me.X_Schemas_CTE.Name = "X_Schemas_CTE"
        Me.X_Schemas_CTE.Size = New System.Drawing.Size(94, 17)
        Me.X_Schemas_CTE.TabIndex = 13
        Me.X_Schemas_CTE.Text = "Schemas CTE"
        Me.X_Schemas_CTE.UseVisualStyleBackColor = True
        Me.X_Schemas_CTE.Visible = False
        '
        'lbl_Percentual
        '
        Me.lbl_Percentual.Location = New System.Drawing.Point(352, 353)
        Me.lbl_Percentual.Name = "lbl_Percentual"
        Me.lbl_Percentual.Size = New System.Drawing.Size(56, 13)
        Me.lbl_Percentual.TabIndex = 20
        Me.lbl_Percentual.Text = "-------"
        Me.lbl_Percentual.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'X_Schemas_NFE
        '
        Me.X_Schemas_NFE.AutoSize = True
        Me.X_Schemas_NFE.Location = New System.Drawing.Point(14, 253)
        Me.X_Schemas_NFE.Name = "X_Schemas_NFE"
        Me.X_Schemas_NFE.Size = New System.Drawing.Size(94, 17)
        Me.X_Schemas_NFE.TabIndex = 12
        Me.X_Schemas_NFE.Text = "Schemas NFe"
        Me.X_Schemas_NFE.UseVisualStyleBackColor = True
        Me.X_Schemas_NFE.Visible = False
        '
        'lab_Tamaho_Total
        '
        Me.lab_Tamaho_Total.Location = New System.Drawing.Point(258, 317)
        Me.lab_Tamaho_Total.Name = "lab_Tamaho_Total"
        Me.lab_Tamaho_Total.Size = New System.Drawing.Size(85, 13)
        Me.lab_Tamaho_Total.TabIndex = 18
        Me.lab_Tamaho_Total.Text = "Tamanho Total"
        Me.lab_Tamaho_Total.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lab_Baixado
        '
        Me.lab_Baixado.Location = New System.Drawing.Point(258, 335)
        Me.lab_Baixado.Name = "lab_Baixado"
        Me.lab_Baixado.Size = New System.Drawing.Size(85, 13)
        Me.lab_Baixado.TabIndex = 17
        Me.lab_Baixado.Text = "Baixado"
        Me.lab_Baixado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'X_Versao_Completa
        '
        Me.X_Versao_Completa.AutoSize = True
        Me.X_Versao_Completa.Location = New System.Drawing.Point(14, 37)
        Me.X_Versao_Completa.Name = "X_Versao_Completa"
        Me.X_Versao_Completa.Size = New System.Drawing.Size(145, 17)
        Me.X_Versao_Completa.TabIndex = 0
        Me.X_Versao_Completa.Text = "Versão Completa Free"
        Me.X_Versao_Completa.UseVisualStyleBackColor = True
        Me.X_Versao_Completa.Visible = False
        '
        'lbl_Total
        '
        Me.lbl_Total.Location = New System.Drawing.Point(352, 317)
        Me.lbl_Total.Name = "lbl_Total"
        Me.lbl_Total.Size = New System.Drawing.Size(56, 13)
        Me.lbl_Total.TabIndex = 16
        Me.lbl_Total.Text = "-------"
        Me.lbl_Total.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Versao
        '
        Me.lbl_Versao.AutoSize = True
        Me.lbl_Versao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Versao.Location = New System.Drawing.Point(636, 353)
        Me.lbl_Versao.Name = "lbl_Versao"
        Me.lbl_Versao.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Versao.TabIndex = 19
        Me.lbl_Versao.Text = "Versão :"
        '
        'lbl_Baixado
        '
        Me.lbl_Baixado.Location = New System.Drawing.Point(352, 335)
        Me.lbl_Baixado.Name = "lbl_Baixado"
        Me.lbl_Baixado.Size = New System.Drawing.Size(56, 13)
        Me.lbl_Baixado.TabIndex = 15
        Me.lbl_Baixado.Text = "-------"
        Me.lbl_Baixado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lab_Versao_Disponivel
        '
        Me.lab_Versao_Disponivel.AutoSize = True
        Me.lab_Versao_Disponivel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Versao_Disponivel.Location = New System.Drawing.Point(425, 353)
        Me.lab_Versao_Disponivel.Name = "lab_Versao_Disponivel"
        Me.lab_Versao_Disponivel.Size = New System.Drawing.Size(205, 13)
        Me.lab_Versao_Disponivel.TabIndex = 18
        Me.lab_Versao_Disponivel.Text = "2010A02070801-builder"
        '
        'X_Proxy
        '
        Me.X_Proxy.AutoSize = True
        Me.X_Proxy.Location = New System.Drawing.Point(14, 55)
        Me.X_Proxy.Name = "X_Proxy"
        Me.X_Proxy.Size = New System.Drawing.Size(89, 17)
        Me.X_Proxy.TabIndex = 1
        Me.X_Proxy.Text = "Servidor Proxy"
        Me.X_Proxy.UseVisualStyleBackColor = True
        Me.X_Proxy.Visible = False
        '
        'X_BaseDados
        '
        Me.X_BaseDados.AutoSize = True
        Me.X_BaseDados.Location = New System.Drawing.Point(14, 73)
        Me.X_BaseDados.Name = "X_BaseDados"
        Me.X_BaseDados.Size = New System.Drawing.Size(142, 17)
        Me.X_BaseDados.TabIndex = 2
        Me.X_BaseDados.Text = "Base de Dados Free"
        Me.X_BaseDados.UseVisualStyleBackColor = True
        Me.X_BaseDados.Visible = False
        '
        'X_Servidor_Aplicacao
        '
        Me.X_Servidor_Aplicacao.AutoSize = True
        Me.X_Servidor_Aplicacao.Location = New System.Drawing.Point(14, 235)
        Me.X_Servidor_Aplicacao.Name = "X_Servidor_Aplicacao"
        Me.X_Servidor_Aplicacao.Size = New System.Drawing.Size(129, 17)
        Me.X_Servidor_Aplicacao.TabIndex = 11
        Me.X_Servidor_Aplicacao.Text = "Servidor Aplicação"
        Me.X_Servidor_Aplicacao.UseVisualStyleBackColor = True
        Me.X_Servidor_Aplicacao.Visible = False
        '
        'X_SomenteDB
        '
        Me.X_SomenteDB.AutoSize = True
        Me.X_SomenteDB.Location = New System.Drawing.Point(14, 91)
        Me.X_SomenteDB.Name = "X_SomenteDB"
        Me.X_SomenteDB.Size = New System.Drawing.Size(142, 17)
        Me.X_SomenteDB.TabIndex = 3
        Me.X_SomenteDB.Text = "Somente Base Free"
        Me.X_SomenteDB.UseVisualStyleBackColor = True
        Me.X_SomenteDB.Visible = False
        '
        'X_Suporte
        '
        Me.X_Suporte.AutoSize = True
        Me.X_Suporte.Location = New System.Drawing.Point(14, 109)
        Me.X_Suporte.Name = "X_Suporte"
        Me.X_Suporte.Size = New System.Drawing.Size(126, 17)
        Me.X_Suporte.TabIndex = 4
        Me.X_Suporte.Text = "Suporte On-Line CQ4"
        Me.X_Suporte.UseVisualStyleBackColor = True
        Me.X_Suporte.Visible = False
        '
        'X_Relatorio_Texto
        '
        Me.X_Relatorio_Texto.AutoSize = True
        Me.X_Relatorio_Texto.Location = New System.Drawing.Point(14, 217)
        Me.X_Relatorio_Texto.Name = "X_Relatorio_Texto"
        Me.X_Relatorio_Texto.Size = New System.Drawing.Size(112, 17)
        Me.X_Relatorio_Texto.TabIndex = 10
        Me.X_Relatorio_Texto.Text = "Relatório Texto 2"
        Me.X_Relatorio_Texto.UseVisualStyleBackColor = True
        Me.X_Relatorio_Texto.Visible = False
        '
        'X_Mivorio_Empresarial_Cereais
        '
        Me.X_Mivorio_Empresarial_Cereais.AutoSize = True
        Me.X_Mivorio_Empresarial_Cereais.Location = New System.Drawing.Point(14, 145)
        Me.X_Mivorio_Empresarial_Cereais.Name = "X_Mivorio_Empresarial_Cereais"
        Me.X_Mivorio_Empresarial_Cereais.Size = New System.Drawing.Size(169, 17)
        Me.X_Mivorio_Empresarial_Cereais.TabIndex = 6
        Me.X_Mivorio_Empresarial_Cereais.Text = "Mivorio Empresarial - Cereais"
        Me.X_Mivorio_Empresarial_Cereais.UseVisualStyleBackColor = True
        Me.X_Mivorio_Empresarial_Cereais.Visible = False
        '
        'X_Relatorio_Grafico
        '
        Me.X_Relatorio_Grafico.AutoSize = True
        Me.X_Relatorio_Grafico.Checked = True
        Me.X_Relatorio_Grafico.CheckState = System.Windows.Forms.CheckState.Checked
        Me.X_Relatorio_Grafico.Location = New System.Drawing.Point(14, 199)
        Me.X_Relatorio_Grafico.Name = "X_Relatorio_Grafico"
        Me.X_Relatorio_Grafico.Size = New System.Drawing.Size(118, 17)
        Me.X_Relatorio_Grafico.TabIndex = 9
        Me.X_Relatorio_Grafico.Text = "Relatório Grafico 2"
        Me.X_Relatorio_Grafico.UseVisualStyleBackColor = True
        Me.X_Relatorio_Grafico.Visible = False
        '
        'X_Mivorio_Empresarial_PDV
        '
        Me.X_Mivorio_Empresarial_PDV.AutoSize = True
        Me.X_Mivorio_Empresarial_PDV.Location = New System.Drawing.Point(14, 163)
        Me.X_Mivorio_Empresarial_PDV.Name = "X_Mivorio_Empresarial_PDV"
        Me.X_Mivorio_Empresarial_PDV.Size = New System.Drawing.Size(152, 17)
        Me.X_Mivorio_Empresarial_PDV.TabIndex = 7
        Me.X_Mivorio_Empresarial_PDV.Text = "Mivorio Empresarial - PDV"
        Me.X_Mivorio_Empresarial_PDV.UseVisualStyleBackColor = True
        Me.X_Mivorio_Empresarial_PDV.Visible = False
        '
        'X_Mivorio_Empresarial
        '
        Me.X_Mivorio_Empresarial.AutoSize = True
        Me.X_Mivorio_Empresarial.Checked = True
        Me.X_Mivorio_Empresarial.CheckState = System.Windows.Forms.CheckState.Checked
        Me.X_Mivorio_Empresarial.Location = New System.Drawing.Point(14, 127)
        Me.X_Mivorio_Empresarial.Name = "X_Mivorio_Empresarial"
        Me.X_Mivorio_Empresarial.Size = New System.Drawing.Size(123, 17)
        Me.X_Mivorio_Empresarial.TabIndex = 5
        Me.X_Mivorio_Empresarial.Text = "Mivorio Empresarial"
        Me.X_Mivorio_Empresarial.UseVisualStyleBackColor = True
        Me.X_Mivorio_Empresarial.Visible = False
        '
        'pnl_Proxy
        '
        Me.pnl_Proxy.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.pnl_Proxy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_Proxy.Controls.Add(Me.btn_Cancela_Proxy)
        Me.pnl_Proxy.Controls.Add(Me.btn_Gravar)
        Me.pnl_Proxy.Controls.Add(Me.X_Autenticar)
        Me.pnl_Proxy.Controls.Add(Me.Label9)
        Me.pnl_Proxy.Controls.Add(Me.txt_Senha)
        Me.pnl_Proxy.Controls.Add(Me.Label10)
        Me.pnl_Proxy.Controls.Add(Me.txt_Usuario)
        Me.pnl_Proxy.Controls.Add(Me.Label11)
        Me.pnl_Proxy.Controls.Add(Me.txt_Porta)
        Me.pnl_Proxy.Controls.Add(Me.Label12)
        Me.pnl_Proxy.Controls.Add(Me.txt_Servidor)
        Me.pnl_Proxy.Location = New System.Drawing.Point(239, 33)
        Me.pnl_Proxy.Name = "pnl_Proxy"
        Me.pnl_Proxy.Size = New System.Drawing.Size(449, 273)
        Me.pnl_Proxy.TabIndex = 27
        Me.pnl_Proxy.Visible = False
        '
        'btn_Cancela_Proxy
        '
        Me.btn_Cancela_Proxy.Location = New System.Drawing.Point(302, 159)
        Me.btn_Cancela_Proxy.Name = "btn_Cancela_Proxy"
        Me.btn_Cancela_Proxy.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancela_Proxy.TabIndex = 20
        Me.btn_Cancela_Proxy.Text = "Cancelar"
        Me.btn_Cancela_Proxy.UseVisualStyleBackColor = True
        '
        'btn_Gravar
        '
        Me.btn_Gravar.Location = New System.Drawing.Point(221, 159)
        Me.btn_Gravar.Name = "btn_Gravar"
        Me.btn_Gravar.Size = New System.Drawing.Size(75, 23)
        Me.btn_Gravar.TabIndex = 19
        Me.btn_Gravar.Text = "Gravar"
        Me.btn_Gravar.UseVisualStyleBackColor = True
        '
        'X_Autenticar
        '
        Me.X_Autenticar.AutoSize = True
        Me.X_Autenticar.Location = New System.Drawing.Point(177, 88)
        Me.X_Autenticar.Name = "X_Autenticar"
        Me.X_Autenticar.Size = New System.Drawing.Size(143, 17)
        Me.X_Autenticar.TabIndex = 13
        Me.X_Autenticar.Text = "Autenticar o Servidor ?"
        Me.X_Autenticar.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(92, 138)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(37, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Senha"
        '
        'txt_Senha
        '
        Me.txt_Senha.Location = New System.Drawing.Point(177, 135)
        Me.txt_Senha.Name = "txt_Senha"
        Me.txt_Senha.Size = New System.Drawing.Size(200, 21)
        Me.txt_Senha.TabIndex = 16
        Me.txt_Senha.UseSystemPasswordChar = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(87, 115)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(43, 13)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "Usuário"
        '
        'txt_Usuario
        '
        Me.txt_Usuario.Location = New System.Drawing.Point(177, 112)
        Me.txt_Usuario.Name = "txt_Usuario"
        Me.txt_Usuario.Size = New System.Drawing.Size(200, 21)
        Me.txt_Usuario.TabIndex = 15
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(98, 56)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(33, 13)
        Me.Label11.TabIndex = 14
        Me.Label11.Text = "Porta"
        '
        'txt_Porta
        '
        Me.txt_Porta.Location = New System.Drawing.Point(177, 53)
        Me.txt_Porta.Name = "txt_Porta"
        Me.txt_Porta.Size = New System.Drawing.Size(63, 21)
        Me.txt_Porta.TabIndex = 11
        Me.txt_Porta.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(84, 33)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(47, 13)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "Servidor"
        '
        'txt_Servidor
        '
        Me.txt_Servidor.Location = New System.Drawing.Point(177, 30)
        Me.txt_Servidor.Name = "txt_Servidor"
        Me.txt_Servidor.Size = New System.Drawing.Size(200, 21)
        Me.txt_Servidor.TabIndex = 10
        '
        'btn_Caminho
        '
        Me.btn_Caminho.Location = New System.Drawing.Point(666, 91)
        Me.btn_Caminho.Name = "btn_Caminho"
        Me.btn_Caminho.Size = New System.Drawing.Size(25, 23)
        Me.btn_Caminho.TabIndex = 24
        Me.btn_Caminho.TabStop = False
        Me.btn_Caminho.Text = "..."
        Me.btn_Caminho.UseVisualStyleBackColor = True
        '
        'lbl_Caminho
        '
        Me.lbl_Caminho.AutoSize = True
        Me.lbl_Caminho.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Caminho.Location = New System.Drawing.Point(239, 77)
        Me.lbl_Caminho.Name = "lbl_Caminho"
        Me.lbl_Caminho.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Caminho.TabIndex = 23
        Me.lbl_Caminho.Text = "Caminho :"
        Me.lbl_Caminho.Visible = False
        '
        'txt_Caminho
        '
        Me.txt_Caminho.Location = New System.Drawing.Point(239, 93)
        Me.txt_Caminho.Name = "txt_Caminho"
        Me.txt_Caminho.Size = New System.Drawing.Size(425, 21)
        Me.txt_Caminho.TabIndex = 22
        Me.txt_Caminho.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(239, 37)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 13)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Origem"
        '
        'cmb_Origem
        '
        Me.cmb_Origem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Origem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Origem.FormattingEnabled = True
        Me.cmb_Origem.Items.AddRange(New Object() {"Inet Brabedor", "Rede Local"})
        Me.cmb_Origem.Location = New System.Drawing.Point(239, 53)
        Me.cmb_Origem.Name = "cmb_Origem"
        Me.cmb_Origem.Size = New System.Drawing.Size(169, 21)
        Me.cmb_Origem.TabIndex = 20
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(412, 37)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Conexão"
        '
        'cmb_Conexao
        '
        Me.cmb_Conexao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Conexao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Conexao.FormattingEnabled = True
        Me.cmb_Conexao.Location = New System.Drawing.Point(412, 53)
        Me.cmb_Conexao.Name = "cmb_Conexao"
        Me.cmb_Conexao.Size = New System.Drawing.Size(169, 21)
        Me.cmb_Conexao.TabIndex = 18
        '
        'pnl_Arquivos
        '
        Me.pnl_Arquivos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_Arquivos.Controls.Add(Me.btn_Ultima_Versao_Servidor_Aplicacao)
        Me.pnl_Arquivos.Controls.Add(Me.btn_Ultima_Versao_Atualizador)
        Me.pnl_Arquivos.Controls.Add(Me.bar_Progresso)
        Me.pnl_Arquivos.Controls.Add(Me.bar_Progresso_Tabela)
        Me.pnl_Arquivos.Controls.Add(Me.btn_LogDatabase)
        Me.pnl_Arquivos.Controls.Add(Me.btn_LogPatchDB)
        Me.pnl_Arquivos.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Arquivos.Location = New System.Drawing.Point(0, 381)
        Me.pnl_Arquivos.Name = "pnl_Arquivos"
        Me.pnl_Arquivos.Size = New System.Drawing.Size(697, 68)
        Me.pnl_Arquivos.TabIndex = 17
        '
        'btn_Ultima_Versao_Servidor_Aplicacao
        '
        Me.btn_Ultima_Versao_Servidor_Aplicacao.Location = New System.Drawing.Point(522, 3)
        Me.btn_Ultima_Versao_Servidor_Aplicacao.Name = "btn_Ultima_Versao_Servidor_Aplicacao"
        Me.btn_Ultima_Versao_Servidor_Aplicacao.Size = New System.Drawing.Size(171, 23)
        Me.btn_Ultima_Versao_Servidor_Aplicacao.TabIndex = 3
        Me.btn_Ultima_Versao_Servidor_Aplicacao.Text = "Possui Servidor Aplicação"
        Me.btn_Ultima_Versao_Servidor_Aplicacao.UseVisualStyleBackColor = True
        '
        'btn_Ultima_Versao_Atualizador
        '
        Me.btn_Ultima_Versao_Atualizador.Location = New System.Drawing.Point(350, 3)
        Me.btn_Ultima_Versao_Atualizador.Name = "btn_Ultima_Versao_Atualizador"
        Me.btn_Ultima_Versao_Atualizador.Size = New System.Drawing.Size(171, 23)
        Me.btn_Ultima_Versao_Atualizador.TabIndex = 2
        Me.btn_Ultima_Versao_Atualizador.Text = "Possui Atualizador"
        Me.btn_Ultima_Versao_Atualizador.UseVisualStyleBackColor = True
        '
        'bar_Progresso
        '
        Me.bar_Progresso.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.bar_Progresso.Location = New System.Drawing.Point(0, 28)
        Me.bar_Progresso.Name = "bar_Progresso"
        Me.bar_Progresso.Size = New System.Drawing.Size(695, 23)
        Me.bar_Progresso.TabIndex = 90
        '
        'bar_Progresso_Tabela
        '
        Me.bar_Progresso_Tabela.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.bar_Progresso_Tabela.Location = New System.Drawing.Point(0, 51)
        Me.bar_Progresso_Tabela.Name = "bar_Progresso_Tabela"
        Me.bar_Progresso_Tabela.Size = New System.Drawing.Size(695, 15)
        Me.bar_Progresso_Tabela.TabIndex = 89
        '
        'btn_LogDatabase
        '
        Me.btn_LogDatabase.Enabled = False
        Me.btn_LogDatabase.Location = New System.Drawing.Point(178, 3)
        Me.btn_LogDatabase.Name = "btn_LogDatabase"
        Me.btn_LogDatabase.Size = New System.Drawing.Size(171, 23)
        Me.btn_LogDatabase.TabIndex = 0
        Me.btn_LogDatabase.Text = "Log da Base de Dados"
        Me.btn_LogDatabase.UseVisualStyleBackColor = True
        '
        'btn_LogPatchDB
        '
        Me.btn_LogPatchDB.Enabled = False
        Me.btn_LogPatchDB.Location = New System.Drawing.Point(6, 3)
        Me.btn_LogPatchDB.Name = "btn_LogPatchDB"
        Me.btn_LogPatchDB.Size = New System.Drawing.Size(171, 23)
        Me.btn_LogPatchDB.TabIndex = 1
        Me.btn_LogPatchDB.Text = "Log dos Comandos da Base"
        Me.btn_LogPatchDB.UseVisualStyleBackColor = True
        '
        'lbl_Informacao
        '
        Me.lbl_Informacao.AutoSize = True
        Me.lbl_Informacao.BackColor = System.Drawing.Color.White
        Me.lbl_Informacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Informacao.Location = New System.Drawing.Point(14, 8)
        Me.lbl_Informacao.Name = "lbl_Informacao"
        Me.lbl_Informacao.Size = New System.Drawing.Size(275, 19)
        Me.lbl_Informacao.TabIndex = 0
        Me.lbl_Informacao.Text = "Escolha a opção para a Atualização"
        Me.lbl_Informacao.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lst_Atualizacao
        '
        Me.lst_Atualizacao.Enabled = False
        Me.lst_Atualizacao.FormattingEnabled = True
        Me.lst_Atualizacao.Location = New System.Drawing.Point(239, 120)
        Me.lst_Atualizacao.Name = "lst_Atualizacao"
        Me.lst_Atualizacao.Size = New System.Drawing.Size(452, 186)
        Me.lst_Atualizacao.TabIndex = 0
        '
        'pnl_BemVindo
        '
        Me.pnl_BemVindo.Controls.Add(Me.lbl_BemVindo)
        Me.pnl_BemVindo.Controls.Add(Me.img_Atualizador)
        Me.pnl_BemVindo.Location = New System.Drawing.Point(11, 11)
        Me.pnl_BemVindo.Name = "pnl_BemVindo"
        Me.pnl_BemVindo.Size = New System.Drawing.Size(500, 41)
        Me.pnl_BemVindo.TabIndex = 0
        '
        'lbl_BemVindo
        '
        Me.lbl_BemVindo.AutoSize = True
        Me.lbl_BemVindo.BackColor = System.Drawing.SystemColors.ControlText
        Me.lbl_BemVindo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_BemVindo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_BemVindo.Location = New System.Drawing.Point(24, 8)
        Me.lbl_BemVindo.Name = "lbl_BemVindo"
        Me.lbl_BemVindo.Size = New System.Drawing.Size(343, 23)
        Me.lbl_BemVindo.TabIndex = 0
        Me.lbl_BemVindo.Text = "Bem Vindo ao Atualizador Teste "
        Me.lbl_BemVindo.Visible = False
        '
        'img_Atualizador
        '
        Me.img_Atualizador.BackColor = System.Drawing.Color.White
        Me.img_Atualizador.Dock = System.Windows.Forms.DockStyle.Fill
        Me.img_Atualizador.Image = CType(resources.GetObject("img_Atualizador.Image"), System.Drawing.Image)
        Me.img_Atualizador.Location = New System.Drawing.Point(0, 0)
        Me.img_Atualizador.Name = "img_Atualizador"
        Me.img_Atualizador.Size = New System.Drawing.Size(500, 41)
        Me.img_Atualizador.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.img_Atualizador.TabIndex = 0
        Me.img_Atualizador.TabStop = False
        '
        'lbl_Certifique
        '
        Me.lbl_Certifique.AutoSize = True
        Me.lbl_Certifique.BackColor = System.Drawing.Color.White
        Me.lbl_Certifique.Location = New System.Drawing.Point(20, 423)
        Me.lbl_Certifique.Name = "lbl_Certifique"
        Me.lbl_Certifique.Size = New System.Drawing.Size(418, 13)
        Me.lbl_Certifique.TabIndex = 6
        Me.lbl_Certifique.Text = "Certifique-se de sair de todos os aplicativos que possam estar utilizando a pasta" & _
            " de instalação do Mivorio 4."
        Me.lbl_Certifique.Visible = False
        '
        'lbl_Avancar
        '
        Me.lbl_Avancar.AutoSize = True
        Me.lbl_Avancar.BackColor = System.Drawing.Color.White
        Me.lbl_Avancar.Location = New System.Drawing.Point(20, 446)
        Me.lbl_Avancar.Name = "lbl_Avancar"
        Me.lbl_Avancar.Size = New System.Drawing.Size(264, 13)
        Me.lbl_Avancar.TabIndex = 7
        Me.lbl_Avancar.Text = "Clique em  avançar para  iniciar a atualização do Sistema."
        Me.lbl_Avancar.Visible = False
        '
        'btn_Avancar
        '
        Me.btn_Avancar.Location = New System.Drawing.Point(435, 457)
        Me.btn_Avancar.Name = "btn_Avancar"
        Me.btn_Avancar.Size = New System.Drawing.Size(75, 23)
        Me.btn_Avancar.TabIndex = 0
        Me.btn_Avancar.Text = "Avançar >"
        Me.btn_Avancar.UseVisualStyleBackColor = True
        '
        'btn_Cancelar
        '
        Me.btn_Cancelar.Location = New System.Drawing.Point(511, 457)
        Me.btn_Cancelar.Name = "btn_Cancelar"
        Me.btn_Cancelar.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancelar.TabIndex = 2
        Me.btn_Cancelar.Text = "Cancelar"
        Me.btn_Cancelar.UseVisualStyleBackColor = True
        '
        'btn_Voltar
        '
        Me.btn_Voltar.Enabled = False
        Me.btn_Voltar.Location = New System.Drawing.Point(359, 457)
        Me.btn_Voltar.Name = "btn_Voltar"
        Me.btn_Voltar.Size = New System.Drawing.Size(75, 23)
        Me.btn_Voltar.TabIndex = 1
        Me.btn_Voltar.Text = "< Voltar"
        Me.btn_Voltar.UseVisualStyleBackColor = True
        '
        'bar_Status
        '
        Me.bar_Status.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Status})
        Me.bar_Status.Location = New System.Drawing.Point(0, 529)
        Me.bar_Status.Name = "bar_Status"
        Me.bar_Status.Size = New System.Drawing.Size(699, 22)
        Me.bar_Status.TabIndex = 84
        Me.bar_Status.Text = "StatusStrip1"
        '
        'st_Status
        '
        Me.st_Status.AutoSize = False
        Me.st_Status.Name = "st_Status"
        Me.st_Status.Size = New System.Drawing.Size(500, 17)
        Me.st_Status.Text = "Status"
        Me.st_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_DtCompilacao
        '
        Me.lbl_DtCompilacao.AutoSize = True
        Me.lbl_DtCompilacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtCompilacao.Location = New System.Drawing.Point(585, 487)
        Me.lbl_DtCompilacao.Name = "lbl_DtCompilacao"
        Me.lbl_DtCompilacao.Size = New System.Drawing.Size(103, 13)
        Me.lbl_DtCompilacao.TabIndex = 85
        Me.lbl_DtCompilacao.Text = "01/02/2010 06:15"
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        '
        'btn_Configurar
        '
        Me.btn_Configurar.Location = New System.Drawing.Point(587, 457)
        Me.btn_Configurar.Name = "btn_Configurar"
        Me.btn_Configurar.Size = New System.Drawing.Size(108, 23)
        Me.btn_Configurar.TabIndex = 3
        Me.btn_Configurar.TabStop = False
        Me.btn_Configurar.Text = "Configurar Ftp..."
        Me.btn_Configurar.UseVisualStyleBackColor = True
        '
        'btn_Proxy
        '
        Me.btn_Proxy.Location = New System.Drawing.Point(283, 457)
        Me.btn_Proxy.Name = "btn_Proxy"
        Me.btn_Proxy.Size = New System.Drawing.Size(75, 23)
        Me.btn_Proxy.TabIndex = 4
        Me.btn_Proxy.Text = "Servidor Proxy"
        Me.btn_Proxy.UseVisualStyleBackColor = True
        '
        'X_Rede_Local
        '
        Me.X_Rede_Local.AutoSize = True
        Me.X_Rede_Local.Location = New System.Drawing.Point(6, 474)
        Me.X_Rede_Local.Name = "X_Rede_Local"
        Me.X_Rede_Local.Size = New System.Drawing.Size(146, 17)
        Me.X_Rede_Local.TabIndex = 102
        Me.X_Rede_Local.Text = "Atualiza Via Rede Local"
        Me.X_Rede_Local.UseVisualStyleBackColor = True
        '
        'lbl_Versao_Atualizador
        '
        Me.lbl_Versao_Atualizador.AutoSize = True
        Me.lbl_Versao_Atualizador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Versao_Atualizador.Location = New System.Drawing.Point(637, 506)
        Me.lbl_Versao_Atualizador.Name = "lbl_Versao_Atualizador"
        Me.lbl_Versao_Atualizador.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Versao_Atualizador.TabIndex = 103
        Me.lbl_Versao_Atualizador.Text = "Versão :"
        '
        'X_Link_Alernativo
        '
        Me.X_Link_Alernativo.AutoSize = True
        Me.X_Link_Alernativo.Location = New System.Drawing.Point(6, 492)
        Me.X_Link_Alernativo.Name = "X_Link_Alernativo"
        Me.X_Link_Alernativo.Size = New System.Drawing.Size(173, 17)
        Me.X_Link_Alernativo.TabIndex = 104
        Me.X_Link_Alernativo.Text = "Link Alternativo - Mais Atualizado"
        Me.X_Link_Alernativo.UseVisualStyleBackColor = True
        '
        'frm_Principal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(699, 551)
        Me.Controls.Add(Me.X_Link_Alernativo)
        Me.Controls.Add(Me.lbl_Versao_Atualizador)
        Me.Controls.Add(Me.X_Rede_Local)
        Me.Controls.Add(Me.btn_Proxy)
        Me.Controls.Add(Me.btn_Configurar)
        Me.Controls.Add(Me.lbl_DtCompilacao)
        Me.Controls.Add(Me.bar_Status)
        Me.Controls.Add(Me.btn_Voltar)
        Me.Controls.Add(Me.btn_Avancar)
        Me.Controls.Add(Me.btn_Cancelar)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Principal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "nMivorio"
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        Me.pnl_Selecao.ResumeLayout(False)
        Me.pnl_Selecao.PerformLayout()
        Me.pnl_Proxy.ResumeLayout(False)
        Me.pnl_Proxy.PerformLayout()
        Me.pnl_Arquivos.ResumeLayout(False)
        Me.pnl_BemVindo.ResumeLayout(False)
        Me.pnl_BemVindo.PerformLayout()
        CType(Me.img_Atualizador, System.ComponentModel.ISupportInitialize).EndInit()
        Me.bar_Status.ResumeLayout(False)
        Me.bar_Status.PerformLayout()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
