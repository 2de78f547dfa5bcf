Imports Mivorio.Empresarial.Entities.Sistema
Imports Mivorio.Empresarial.BD.Conexoes
Imports Mivorio.Empresarial.Bibliotecas.Constantes
Imports Mivorio.Empresarial.BD.PropertyBag.FinanceiroPropertyBag
Imports Mivorio.Empresarial.BD.PropertyBag
Imports Mivorio.Empresarial.Bibliotecas.ManipulaArquivoIni
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Negocios.Anexos
Imports nMivorio.Componentes.UI.Windows.Messages
Imports Mivorio.Empresarial.BD.ConexoesTerceiros
Imports Mivorio.Empresarial.BD.Sistema.TabelasMercosMobile
Imports System.Windows.Controls
Imports Mivorio.Empresarial.Negocios.Sistema
Imports Mivorio.Empresarial.BD.Sistema
Imports Mivorio.Empresarial.Design.ButtonsMenu
Imports dalroLor.nMivorio.TabOrder
Imports System.Windows
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.IntegracaoDUIMP
Imports Mivorio.Empresarial.IntegracaoDUIMP.Enumeracoes
Imports Mivorio.Empresarial.IntegracaoDUIMP.Unidades
Imports dalroLor.frm_Principal

Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
        '
        'lab_Portador
        '
        lab_Portador.Tag = "tag_portador"
        lab_Portador.Text = "Portador"
        '
        'pnl_Convenio_Banco
        '
        Me.pnl_Convenio_Banco.Controls.Add(Me.txt_Convenio)
        Me.pnl_Convenio_Banco.Controls.Add(Me.lbl_Convenio)
        Me.pnl_Convenio_Banco.Controls.Add(Me.btn_Convenio)
        Me.pnl_Convenio_Banco.Controls.Add(Me.lab_Convenio)
        Me.pnl_Convenio_Banco.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Convenio_Banco.Location = New System.Drawing.Point(0, 885)
        Me.pnl_Convenio_Banco.Name = "pnl_Convenio_Banco"
        Me.pnl_Convenio_Banco.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Convenio_Banco.TabIndex = 300
        '
        'txt_Convenio
        '
        Me.txt_Convenio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Convenio.Location = New System.Drawing.Point(272, 3)
        Me.txt_Convenio.Name = "txt_Convenio"
        Me.txt_Convenio.Size = New System.Drawing.Size(60, 21)
        Me.txt_Convenio.TabIndex = 32
        Me.txt_Convenio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Convenio
        '
        Me.lbl_Convenio.AutoSize = True
        Me.lbl_Convenio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Convenio.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Convenio.Name = "lbl_Convenio"
        Me.lbl_Convenio.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Convenio.TabIndex = 245
        Me.lbl_Convenio.Text = "CONVENIO"
        '
        'btn_Convenio
        '
        Me.btn_Convenio.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Convenio.Location = New System.Drawing.Point(332, 2)
        Me.btn_Convenio.Name = "btn_Convenio"
        Me.btn_Convenio.Size = New System.Drawing.Size(25, 23)
        Me.btn_Convenio.TabIndex = 33
        Me.btn_Convenio.TabStop = False
        Me.btn_Convenio.Text = "..."
        Me.btn_Convenio.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Convenio.UseVisualStyleBackColor = True
        '
        'lab_Convenio
        '
        Me.lab_Convenio.AutoSize = True
        Me.lab_Convenio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Convenio.Location = New System.Drawing.Point(164, 7)
        Me.lab_Convenio.Name = "lab_Convenio"
        Me.lab_Convenio.Size = New System.Drawing.Size(96, 13)
        Me.lab_Convenio.TabIndex = 244
        Me.lab_Convenio.Text = "Convênio Bancário"
        '
        'pnl_Cidade
        '
        Me.pnl_Cidade.Controls.Add(Me.lbl_Cidade)
        Me.pnl_Cidade.Controls.Add(Me.btn_Cidade)
        Me.pnl_Cidade.Controls.Add(Me.txt_Cidade)
        Me.pnl_Cidade.Controls.Add(Me.Label11)
        Me.pnl_Cidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cidade.Location = New System.Drawing.Point(0, 861)
        Me.pnl_Cidade.Name = "pnl_Cidade"
        Me.pnl_Cidade.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Cidade.TabIndex = 299
        '
        'lbl_Cidade
        '
        Me.lbl_Cidade.AutoSize = True
        Me.lbl_Cidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cidade.Location = New System.Drawing.Point(360, 6)
        Me.lbl_Cidade.Name = "lbl_Cidade"
        Me.lbl_Cidade.Size = New System.Drawing.Size(49, 13)
        Me.lbl_Cidade.TabIndex = 353
        Me.lbl_Cidade.Tag = ""
        Me.lbl_Cidade.Text = "CIDADE"
        '
        'btn_Cidade
        '
        Me.btn_Cidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cidade.Location = New System.Drawing.Point(332, 2)
        Me.btn_Cidade.Name = "btn_Cidade"
        Me.btn_Cidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cidade.TabIndex = 352
        Me.btn_Cidade.TabStop = False
        Me.btn_Cidade.Tag = ""
        Me.btn_Cidade.Text = "..."
        Me.btn_Cidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cidade.UseVisualStyleBackColor = True
        '
        'txt_Cidade
        '
        Me.txt_Cidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cidade.Location = New System.Drawing.Point(272, 3)
        Me.txt_Cidade.Name = "txt_Cidade"
        Me.txt_Cidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cidade.TabIndex = 351
        Me.txt_Cidade.Tag = ""
        Me.txt_Cidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(220, 6)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 13)
        Me.Label11.TabIndex = 350
        Me.Label11.Text = "Cidade"
        '
        'pnlCME
        '
        Me.pnlCME.Controls.Add(Me.txt_CME_DUF)
        Me.pnlCME.Controls.Add(Me.lbl_CME_DUF)
        Me.pnlCME.Controls.Add(Me.NaturezaCME)
        Me.pnlCME.Controls.Add(Me.btn_CME_DUF)
        Me.pnlCME.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCME.Enabled = False
        Me.pnlCME.Location = New System.Drawing.Point(0, 837)
        Me.pnlCME.Name = "pnlCME"
        Me.pnlCME.Size = New System.Drawing.Size(1164, 24)
        Me.pnlCME.TabIndex = 353
        Me.pnlCME.Tag = "tag_cme_duf"
        Me.pnlCME.Visible = False
        '
        'txt_CME_DUF
        '
        Me.txt_CME_DUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME_DUF.Location = New System.Drawing.Point(272, 3)
        Me.txt_CME_DUF.MaxLength = 9
        Me.txt_CME_DUF.Name = "txt_CME_DUF"
        Me.txt_CME_DUF.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME_DUF.TabIndex = 2
        Me.txt_CME_DUF.Tag = "tag_cme_duf"
        Me.txt_CME_DUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_CME_DUF
        '
        Me.lbl_CME_DUF.AutoSize = True
        Me.lbl_CME_DUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME_DUF.Location = New System.Drawing.Point(360, 7)
        Me.lbl_CME_DUF.Name = "lbl_CME_DUF"
        Me.lbl_CME_DUF.Size = New System.Drawing.Size(30, 13)
        Me.lbl_CME_DUF.TabIndex = 56
        Me.lbl_CME_DUF.Text = "CME"
        '
        'NaturezaCME
        '
        Me.NaturezaCME.AutoSize = True
        Me.NaturezaCME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NaturezaCME.Location = New System.Drawing.Point(207, 7)
        Me.NaturezaCME.Name = "NaturezaCME"
        Me.NaturezaCME.Size = New System.Drawing.Size(51, 13)
        Me.NaturezaCME.TabIndex = 59
        Me.NaturezaCME.Tag = "tag_cme_duf"
        Me.NaturezaCME.Text = "Natureza"
        '
        'btn_CME_DUF
        '
        Me.btn_CME_DUF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME_DUF.Location = New System.Drawing.Point(332, 2)
        Me.btn_CME_DUF.Name = "btn_CME_DUF"
        Me.btn_CME_DUF.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME_DUF.TabIndex = 3
        Me.btn_CME_DUF.Tag = "tag_cme_duf"
        Me.btn_CME_DUF.Text = "..."
        Me.btn_CME_DUF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME_DUF.UseVisualStyleBackColor = True
        '
        'pnl_Regiao
        '
        Me.pnl_Regiao.Controls.Add(Me.txt_Regiao)
        Me.pnl_Regiao.Controls.Add(Me.lab_Regiao)
        Me.pnl_Regiao.Controls.Add(Me.btn_Regiao)
        Me.pnl_Regiao.Controls.Add(Me.lbl_Regiao)
        Me.pnl_Regiao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Regiao.Location = New System.Drawing.Point(0, 813)
        Me.pnl_Regiao.Name = "pnl_Regiao"
        Me.pnl_Regiao.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Regiao.TabIndex = 298
        '
        'txt_Regiao
        '
        Me.txt_Regiao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regiao.Location = New System.Drawing.Point(272, 3)
        Me.txt_Regiao.Name = "txt_Regiao"
        Me.txt_Regiao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Regiao.TabIndex = 30
        Me.txt_Regiao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Regiao
        '
        Me.lab_Regiao.AutoSize = True
        Me.lab_Regiao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Regiao.Location = New System.Drawing.Point(220, 7)
        Me.lab_Regiao.Name = "lab_Regiao"
        Me.lab_Regiao.Size = New System.Drawing.Size(40, 13)
        Me.lab_Regiao.TabIndex = 234
        Me.lab_Regiao.Text = "Região"
        '
        'btn_Regiao
        '
        Me.btn_Regiao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regiao.Location = New System.Drawing.Point(332, 2)
        Me.btn_Regiao.Name = "btn_Regiao"
        Me.btn_Regiao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regiao.TabIndex = 31
        Me.btn_Regiao.Text = "..."
        Me.btn_Regiao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regiao.UseVisualStyleBackColor = True
        '
        'lbl_Regiao
        '
        Me.lbl_Regiao.AutoSize = True
        Me.lbl_Regiao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Regiao.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Regiao.Name = "lbl_Regiao"
        Me.lbl_Regiao.Size = New System.Drawing.Size(50, 13)
        Me.lbl_Regiao.TabIndex = 235
        Me.lbl_Regiao.Text = "REGIAO"
        '
        'pnl_Tipo
        '
        Me.pnl_Tipo.Controls.Add(Me.txt_Tipo)
        Me.pnl_Tipo.Controls.Add(Me.lab_Tipo)
        Me.pnl_Tipo.Controls.Add(Me.btn_Tipo)
        Me.pnl_Tipo.Controls.Add(Me.lbl_Tipo)
        Me.pnl_Tipo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tipo.Location = New System.Drawing.Point(0, 789)
        Me.pnl_Tipo.Name = "pnl_Tipo"
        Me.pnl_Tipo.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Tipo.TabIndex = 297
        '
        'txt_Tipo
        '
        Me.txt_Tipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo.Location = New System.Drawing.Point(272, 3)
        Me.txt_Tipo.Name = "txt_Tipo"
        Me.txt_Tipo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo.TabIndex = 28
        Me.txt_Tipo.Tag = "tag_Tipo"
        Me.txt_Tipo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Tipo
        '
        Me.lab_Tipo.AutoSize = True
        Me.lab_Tipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Tipo.Location = New System.Drawing.Point(188, 7)
        Me.lab_Tipo.Name = "lab_Tipo"
        Me.lab_Tipo.Size = New System.Drawing.Size(72, 13)
        Me.lab_Tipo.TabIndex = 228
        Me.lab_Tipo.Tag = "tag_Tipo"
        Me.lab_Tipo.Text = "Tipo Entidade"
        '
        'btn_Tipo
        '
        Me.btn_Tipo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo.Location = New System.Drawing.Point(332, 2)
        Me.btn_Tipo.Name = "btn_Tipo"
        Me.btn_Tipo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo.TabIndex = 29
        Me.btn_Tipo.TabStop = False
        Me.btn_Tipo.Tag = "tag_Tipo"
        Me.btn_Tipo.Text = "..."
        Me.btn_Tipo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo.UseVisualStyleBackColor = True
        '
        'lbl_Tipo
        '
        Me.lbl_Tipo.AutoSize = True
        Me.lbl_Tipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Tipo.Name = "lbl_Tipo"
        Me.lbl_Tipo.Size = New System.Drawing.Size(92, 13)
        Me.lbl_Tipo.TabIndex = 229
        Me.lbl_Tipo.Text = "TIPO ENTIDADE"
        '
        'pnl_Moeda
        '
        Me.pnl_Moeda.Controls.Add(Me.txt_Moeda)
        Me.pnl_Moeda.Controls.Add(Me.lab_Moeda)
        Me.pnl_Moeda.Controls.Add(Me.btn_Moeda)
        Me.pnl_Moeda.Controls.Add(Me.lbl_Moeda)
        Me.pnl_Moeda.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Moeda.Location = New System.Drawing.Point(0, 765)
        Me.pnl_Moeda.Name = "pnl_Moeda"
        Me.pnl_Moeda.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Moeda.TabIndex = 296
        '
        'txt_Moeda
        '
        Me.txt_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Moeda.Location = New System.Drawing.Point(272, 3)
        Me.txt_Moeda.Name = "txt_Moeda"
        Me.txt_Moeda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Moeda.TabIndex = 26
        Me.txt_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Moeda
        '
        Me.lab_Moeda.AutoSize = True
        Me.lab_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Moeda.Location = New System.Drawing.Point(221, 7)
        Me.lab_Moeda.Name = "lab_Moeda"
        Me.lab_Moeda.Size = New System.Drawing.Size(39, 13)
        Me.lab_Moeda.TabIndex = 222
        Me.lab_Moeda.Text = "Moeda"
        '
        'btn_Moeda
        '
        Me.btn_Moeda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Moeda.Location = New System.Drawing.Point(332, 2)
        Me.btn_Moeda.Name = "btn_Moeda"
        Me.btn_Moeda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Moeda.TabIndex = 27
        Me.btn_Moeda.Text = "..."
        Me.btn_Moeda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Moeda.UseVisualStyleBackColor = True
        '
        'lbl_Moeda
        '
        Me.lbl_Moeda.AutoSize = True
        Me.lbl_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Moeda.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Moeda.Name = "lbl_Moeda"
        Me.lbl_Moeda.Size = New System.Drawing.Size(47, 13)
        Me.lbl_Moeda.TabIndex = 223
        Me.lbl_Moeda.Text = "MOEDA"
        '
        'pnl_Impressora
        '
        Me.pnl_Impressora.Controls.Add(Me.txt_Impressora)
        Me.pnl_Impressora.Controls.Add(Me.lbl_Impressora)
        Me.pnl_Impressora.Controls.Add(Me.btn_Impressora)
        Me.pnl_Impressora.Controls.Add(Me.lab_Impressora)
        Me.pnl_Impressora.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Impressora.Location = New System.Drawing.Point(0, 741)
        Me.pnl_Impressora.Name = "pnl_Impressora"
        Me.pnl_Impressora.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Impressora.TabIndex = 295
        '
        'txt_Impressora
        '
        Me.txt_Impressora.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Impressora.Location = New System.Drawing.Point(272, 3)
        Me.txt_Impressora.Name = "txt_Impressora"
        Me.txt_Impressora.Size = New System.Drawing.Size(60, 21)
        Me.txt_Impressora.TabIndex = 24
        Me.txt_Impressora.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Impressora
        '
        Me.lbl_Impressora.AutoSize = True
        Me.lbl_Impressora.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Impressora.Location = New System.Drawing.Point(360, 6)
        Me.lbl_Impressora.Name = "lbl_Impressora"
        Me.lbl_Impressora.Size = New System.Drawing.Size(81, 13)
        Me.lbl_Impressora.TabIndex = 207
        Me.lbl_Impressora.Text = "IMPRESSORA"
        '
        'btn_Impressora
        '
        Me.btn_Impressora.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Impressora.Location = New System.Drawing.Point(332, 2)
        Me.btn_Impressora.Name = "btn_Impressora"
        Me.btn_Impressora.Size = New System.Drawing.Size(25, 23)
        Me.btn_Impressora.TabIndex = 25
        Me.btn_Impressora.TabStop = False
        Me.btn_Impressora.Text = "..."
        Me.btn_Impressora.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Impressora.UseVisualStyleBackColor = True
        '
        'lab_Impressora
        '
        Me.lab_Impressora.AutoSize = True
        Me.lab_Impressora.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Impressora.Location = New System.Drawing.Point(177, 7)
        Me.lab_Impressora.Name = "lab_Impressora"
        Me.lab_Impressora.Size = New System.Drawing.Size(83, 13)
        Me.lab_Impressora.TabIndex = 206
        Me.lab_Impressora.Text = "Impressora PDV"
        '
        'pnl_Grupo
        '
        Me.pnl_Grupo.Controls.Add(Me.txt_Grupo)
        Me.pnl_Grupo.Controls.Add(Me.lab_Grupo)
        Me.pnl_Grupo.Controls.Add(Me.btn_Grupo)
        Me.pnl_Grupo.Controls.Add(Me.lbl_Grupo)
        Me.pnl_Grupo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Grupo.Location = New System.Drawing.Point(0, 717)
        Me.pnl_Grupo.Name = "pnl_Grupo"
        Me.pnl_Grupo.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Grupo.TabIndex = 294
        '
        'txt_Grupo
        '
        Me.txt_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grupo.Location = New System.Drawing.Point(272, 3)
        Me.txt_Grupo.Name = "txt_Grupo"
        Me.txt_Grupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Grupo.TabIndex = 22
        Me.txt_Grupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Grupo
        '
        Me.lab_Grupo.AutoSize = True
        Me.lab_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Grupo.Location = New System.Drawing.Point(174, 7)
        Me.lab_Grupo.Name = "lab_Grupo"
        Me.lab_Grupo.Size = New System.Drawing.Size(86, 13)
        Me.lab_Grupo.TabIndex = 182
        Me.lab_Grupo.Text = "Grupo Entidades"
        '
        'btn_Grupo
        '
        Me.btn_Grupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Grupo.Location = New System.Drawing.Point(332, 2)
        Me.btn_Grupo.Name = "btn_Grupo"
        Me.btn_Grupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Grupo.TabIndex = 23
        Me.btn_Grupo.TabStop = False
        Me.btn_Grupo.Text = "..."
        Me.btn_Grupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Grupo.UseVisualStyleBackColor = True
        '
        'lbl_Grupo
        '
        Me.lbl_Grupo.AutoSize = True
        Me.lbl_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Grupo.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Grupo.Name = "lbl_Grupo"
        Me.lbl_Grupo.Size = New System.Drawing.Size(46, 13)
        Me.lbl_Grupo.TabIndex = 183
        Me.lbl_Grupo.Text = "GRUPO"
        '
        'pnl_Servico
        '
        Me.pnl_Servico.Controls.Add(Me.txt_Servico)
        Me.pnl_Servico.Controls.Add(Me.lab_Servico)
        Me.pnl_Servico.Controls.Add(Me.btn_Servico)
        Me.pnl_Servico.Controls.Add(Me.lbl_Servico)
        Me.pnl_Servico.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Servico.Location = New System.Drawing.Point(0, 693)
        Me.pnl_Servico.Name = "pnl_Servico"
        Me.pnl_Servico.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Servico.TabIndex = 293
        '
        'txt_Servico
        '
        Me.txt_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Servico.Location = New System.Drawing.Point(272, 3)
        Me.txt_Servico.Name = "txt_Servico"
        Me.txt_Servico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Servico.TabIndex = 20
        Me.txt_Servico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Servico
        '
        Me.lab_Servico.AutoSize = True
        Me.lab_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Servico.Location = New System.Drawing.Point(218, 7)
        Me.lab_Servico.Name = "lab_Servico"
        Me.lab_Servico.Size = New System.Drawing.Size(42, 13)
        Me.lab_Servico.TabIndex = 128
        Me.lab_Servico.Text = "Serviço"
        '
        'btn_Servico
        '
        Me.btn_Servico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Servico.Location = New System.Drawing.Point(332, 2)
        Me.btn_Servico.Name = "btn_Servico"
        Me.btn_Servico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Servico.TabIndex = 21
        Me.btn_Servico.Text = "..."
        Me.btn_Servico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Servico.UseVisualStyleBackColor = True
        '
        'lbl_Servico
        '
        Me.lbl_Servico.AutoSize = True
        Me.lbl_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Servico.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Servico.Name = "lbl_Servico"
        Me.lbl_Servico.Size = New System.Drawing.Size(55, 13)
        Me.lbl_Servico.TabIndex = 129
        Me.lbl_Servico.Text = "SERVIÇO"
        '
        'pnl_Conta_Contabil
        '
        Me.pnl_Conta_Contabil.Controls.Add(Me.txt_Conta_Contabil)
        Me.pnl_Conta_Contabil.Controls.Add(Me.lab_Conta_Contabil)
        Me.pnl_Conta_Contabil.Controls.Add(Me.btn_Conta_Contabil)
        Me.pnl_Conta_Contabil.Controls.Add(Me.lbl_Conta_Contabil)
        Me.pnl_Conta_Contabil.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Conta_Contabil.Location = New System.Drawing.Point(0, 669)
        Me.pnl_Conta_Contabil.Name = "pnl_Conta_Contabil"
        Me.pnl_Conta_Contabil.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Conta_Contabil.TabIndex = 292
        '
        'txt_Conta_Contabil
        '
        Me.txt_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Contabil.Location = New System.Drawing.Point(272, 3)
        Me.txt_Conta_Contabil.Name = "txt_Conta_Contabil"
        Me.txt_Conta_Contabil.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Contabil.TabIndex = 18
        Me.txt_Conta_Contabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Conta_Contabil
        '
        Me.lab_Conta_Contabil.AutoSize = True
        Me.lab_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Conta_Contabil.Location = New System.Drawing.Point(182, 7)
        Me.lab_Conta_Contabil.Name = "lab_Conta_Contabil"
        Me.lab_Conta_Contabil.Size = New System.Drawing.Size(78, 13)
        Me.lab_Conta_Contabil.TabIndex = 119
        Me.lab_Conta_Contabil.Text = "Conta Contábil"
        '
        'btn_Conta_Contabil
        '
        Me.btn_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Contabil.Location = New System.Drawing.Point(332, 2)
        Me.btn_Conta_Contabil.Name = "btn_Conta_Contabil"
        Me.btn_Conta_Contabil.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Contabil.TabIndex = 19
        Me.btn_Conta_Contabil.TabStop = False
        Me.btn_Conta_Contabil.Text = "..."
        Me.btn_Conta_Contabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Contabil.UseVisualStyleBackColor = True
        '
        'lbl_Conta_Contabil
        '
        Me.lbl_Conta_Contabil.AutoSize = True
        Me.lbl_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Contabil.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Conta_Contabil.Name = "lbl_Conta_Contabil"
        Me.lbl_Conta_Contabil.Size = New System.Drawing.Size(102, 13)
        Me.lbl_Conta_Contabil.TabIndex = 120
        Me.lbl_Conta_Contabil.Text = "CONTA CONTABIL"
        '
        'pnl_Historico
        '
        Me.pnl_Historico.Controls.Add(Me.lbl_Historico)
        Me.pnl_Historico.Controls.Add(Me.btn_Historico)
        Me.pnl_Historico.Controls.Add(Me.Label12)
        Me.pnl_Historico.Controls.Add(Me.txt_Historico)
        Me.pnl_Historico.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Historico.Location = New System.Drawing.Point(0, 645)
        Me.pnl_Historico.Name = "pnl_Historico"
        Me.pnl_Historico.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Historico.TabIndex = 291
        '
        'lbl_Historico
        '
        Me.lbl_Historico.AutoSize = True
        Me.lbl_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Historico.Name = "lbl_Historico"
        Me.lbl_Historico.Size = New System.Drawing.Size(70, 13)
        Me.lbl_Historico.TabIndex = 97
        Me.lbl_Historico.Text = "HISTÓRICO"
        '
        'btn_Historico
        '
        Me.btn_Historico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico.Location = New System.Drawing.Point(332, 2)
        Me.btn_Historico.Name = "btn_Historico"
        Me.btn_Historico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico.TabIndex = 1
        Me.btn_Historico.Text = "..."
        Me.btn_Historico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(170, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(90, 13)
        Me.Label12.TabIndex = 96
        Me.Label12.Text = "Histórico Contábil"
        '
        'txt_Historico
        '
        Me.txt_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico.Location = New System.Drawing.Point(272, 3)
        Me.txt_Historico.Name = "txt_Historico"
        Me.txt_Historico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico.TabIndex = 0
        Me.txt_Historico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_Tipo_Conta_Corrente
        '
        Me.pnl_Tipo_Conta_Corrente.Controls.Add(Me.btn_Tipo_Conta_Corrente)
        Me.pnl_Tipo_Conta_Corrente.Controls.Add(Me.lbl_Tipo_Conta_Corrente)
        Me.pnl_Tipo_Conta_Corrente.Controls.Add(Me.lab_Tipo_Conta_Corrente)
        Me.pnl_Tipo_Conta_Corrente.Controls.Add(Me.txt_Tipo_Conta_Corrente)
        Me.pnl_Tipo_Conta_Corrente.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tipo_Conta_Corrente.Location = New System.Drawing.Point(0, 621)
        Me.pnl_Tipo_Conta_Corrente.Name = "pnl_Tipo_Conta_Corrente"
        Me.pnl_Tipo_Conta_Corrente.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Tipo_Conta_Corrente.TabIndex = 290
        '
        'btn_Tipo_Conta_Corrente
        '
        Me.btn_Tipo_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_Conta_Corrente.Location = New System.Drawing.Point(332, 2)
        Me.btn_Tipo_Conta_Corrente.Name = "btn_Tipo_Conta_Corrente"
        Me.btn_Tipo_Conta_Corrente.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo_Conta_Corrente.TabIndex = 99
        Me.btn_Tipo_Conta_Corrente.Text = "..."
        Me.btn_Tipo_Conta_Corrente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo_Conta_Corrente.UseVisualStyleBackColor = True
        '
        'lbl_Tipo_Conta_Corrente
        '
        Me.lbl_Tipo_Conta_Corrente.AutoSize = True
        Me.lbl_Tipo_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo_Conta_Corrente.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Tipo_Conta_Corrente.Name = "lbl_Tipo_Conta_Corrente"
        Me.lbl_Tipo_Conta_Corrente.Size = New System.Drawing.Size(151, 13)
        Me.lbl_Tipo_Conta_Corrente.TabIndex = 101
        Me.lbl_Tipo_Conta_Corrente.Text = "TIPO DE CONTA CORRENTE"
        '
        'lab_Tipo_Conta_Corrente
        '
        Me.lab_Tipo_Conta_Corrente.AutoSize = True
        Me.lab_Tipo_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lab_Tipo_Conta_Corrente.Location = New System.Drawing.Point(155, 7)
        Me.lab_Tipo_Conta_Corrente.Name = "lab_Tipo_Conta_Corrente"
        Me.lab_Tipo_Conta_Corrente.Size = New System.Drawing.Size(105, 13)
        Me.lab_Tipo_Conta_Corrente.TabIndex = 100
        Me.lab_Tipo_Conta_Corrente.Text = "Tipo Conta Corrente"
        '
        'txt_Tipo_Conta_Corrente
        '
        Me.txt_Tipo_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Conta_Corrente.Location = New System.Drawing.Point(272, 3)
        Me.txt_Tipo_Conta_Corrente.Name = "txt_Tipo_Conta_Corrente"
        Me.txt_Tipo_Conta_Corrente.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_Conta_Corrente.TabIndex = 98
        Me.txt_Tipo_Conta_Corrente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_Conta_Corrente_Saida
        '
        Me.pnl_Conta_Corrente_Saida.Controls.Add(Me.txt_Conta_Corrente_Saida)
        Me.pnl_Conta_Corrente_Saida.Controls.Add(Me.lab_Conta_Corrente_Saida)
        Me.pnl_Conta_Corrente_Saida.Controls.Add(Me.btn_Conta_Corrente_Saida)
        Me.pnl_Conta_Corrente_Saida.Controls.Add(Me.lbl_Conta_Corrente_Saida)
        Me.pnl_Conta_Corrente_Saida.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Conta_Corrente_Saida.Location = New System.Drawing.Point(0, 597)
        Me.pnl_Conta_Corrente_Saida.Name = "pnl_Conta_Corrente_Saida"
        Me.pnl_Conta_Corrente_Saida.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Conta_Corrente_Saida.TabIndex = 289
        '
        'txt_Conta_Corrente_Saida
        '
        Me.txt_Conta_Corrente_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente_Saida.Location = New System.Drawing.Point(272, 3)
        Me.txt_Conta_Corrente_Saida.MaxLength = 6
        Me.txt_Conta_Corrente_Saida.Name = "txt_Conta_Corrente_Saida"
        Me.txt_Conta_Corrente_Saida.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente_Saida.TabIndex = 16
        Me.txt_Conta_Corrente_Saida.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Conta_Corrente_Saida
        '
        Me.lab_Conta_Corrente_Saida.AutoSize = True
        Me.lab_Conta_Corrente_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Conta_Corrente_Saida.Location = New System.Drawing.Point(149, 7)
        Me.lab_Conta_Corrente_Saida.Name = "lab_Conta_Corrente_Saida"
        Me.lab_Conta_Corrente_Saida.Size = New System.Drawing.Size(111, 13)
        Me.lab_Conta_Corrente_Saida.TabIndex = 376
        Me.lab_Conta_Corrente_Saida.Text = "Conta Corrente Saída"
        '
        'btn_Conta_Corrente_Saida
        '
        Me.btn_Conta_Corrente_Saida.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente_Saida.Location = New System.Drawing.Point(332, 2)
        Me.btn_Conta_Corrente_Saida.Name = "btn_Conta_Corrente_Saida"
        Me.btn_Conta_Corrente_Saida.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente_Saida.TabIndex = 17
        Me.btn_Conta_Corrente_Saida.Text = "..."
        Me.btn_Conta_Corrente_Saida.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente_Saida.UseVisualStyleBackColor = True
        '
        'lbl_Conta_Corrente_Saida
        '
        Me.lbl_Conta_Corrente_Saida.AutoSize = True
        Me.lbl_Conta_Corrente_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente_Saida.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Conta_Corrente_Saida.Name = "lbl_Conta_Corrente_Saida"
        Me.lbl_Conta_Corrente_Saida.Size = New System.Drawing.Size(143, 13)
        Me.lbl_Conta_Corrente_Saida.TabIndex = 377
        Me.lbl_Conta_Corrente_Saida.Text = "CONTA CORRENTE SAIDA"
        '
        'pnl_Conta_Corrente
        '
        Me.pnl_Conta_Corrente.Controls.Add(Me.txt_Conta_Corrente)
        Me.pnl_Conta_Corrente.Controls.Add(Me.lab_Conta_Corrente)
        Me.pnl_Conta_Corrente.Controls.Add(Me.btn_Conta_Corrente)
        Me.pnl_Conta_Corrente.Controls.Add(Me.lbl_Conta_Corrente)
        Me.pnl_Conta_Corrente.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Conta_Corrente.Location = New System.Drawing.Point(0, 572)
        Me.pnl_Conta_Corrente.Name = "pnl_Conta_Corrente"
        Me.pnl_Conta_Corrente.Size = New System.Drawing.Size(1164, 25)
        Me.pnl_Conta_Corrente.TabIndex = 288
        '
        'txt_Conta_Corrente
        '
        Me.txt_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente.Location = New System.Drawing.Point(272, 3)
        Me.txt_Conta_Corrente.MaxLength = 6
        Me.txt_Conta_Corrente.Name = "txt_Conta_Corrente"
        Me.txt_Conta_Corrente.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente.TabIndex = 14
        Me.txt_Conta_Corrente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Conta_Corrente
        '
        Me.lab_Conta_Corrente.AutoSize = True
        Me.lab_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Conta_Corrente.Location = New System.Drawing.Point(178, 7)
        Me.lab_Conta_Corrente.Name = "lab_Conta_Corrente"
        Me.lab_Conta_Corrente.Size = New System.Drawing.Size(82, 13)
        Me.lab_Conta_Corrente.TabIndex = 115
        Me.lab_Conta_Corrente.Text = "Conta Corrente"
        '
        'btn_Conta_Corrente
        '
        Me.btn_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente.Location = New System.Drawing.Point(332, 2)
        Me.btn_Conta_Corrente.Name = "btn_Conta_Corrente"
        Me.btn_Conta_Corrente.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente.TabIndex = 15
        Me.btn_Conta_Corrente.Text = "..."
        Me.btn_Conta_Corrente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente.UseVisualStyleBackColor = True
        '
        'lbl_Conta_Corrente
        '
        Me.lbl_Conta_Corrente.AutoSize = True
        Me.lbl_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Conta_Corrente.Name = "lbl_Conta_Corrente"
        Me.lbl_Conta_Corrente.Size = New System.Drawing.Size(104, 13)
        Me.lbl_Conta_Corrente.TabIndex = 116
        Me.lbl_Conta_Corrente.Text = "CONTA CORRENTE"
        '
        'pnl_FrPagto
        '
        Me.pnl_FrPagto.Controls.Add(Me.txt_FrPagto)
        Me.pnl_FrPagto.Controls.Add(Me.lab_FrPagto)
        Me.pnl_FrPagto.Controls.Add(Me.btn_FrPagto)
        Me.pnl_FrPagto.Controls.Add(Me.lbl_FrPagto)
        Me.pnl_FrPagto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_FrPagto.Location = New System.Drawing.Point(0, 548)
        Me.pnl_FrPagto.Name = "pnl_FrPagto"
        Me.pnl_FrPagto.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_FrPagto.TabIndex = 287
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(272, 3)
        Me.txt_FrPagto.MaxLength = 6
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 12
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_FrPagto
        '
        Me.lab_FrPagto.AutoSize = True
        Me.lab_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_FrPagto.Location = New System.Drawing.Point(166, 7)
        Me.lab_FrPagto.Name = "lab_FrPagto"
        Me.lab_FrPagto.Size = New System.Drawing.Size(94, 13)
        Me.lab_FrPagto.TabIndex = 111
        Me.lab_FrPagto.Text = "Forma Pagamento"
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(332, 2)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 13
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(360, 7)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 112
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'pnl_Carteira_Parcela
        '
        Me.pnl_Carteira_Parcela.Controls.Add(Me.txt_Carteira_Parcela)
        Me.pnl_Carteira_Parcela.Controls.Add(Me.lab_Carteira_Parcela)
        Me.pnl_Carteira_Parcela.Controls.Add(Me.btn_Carteira_Parcela)
        Me.pnl_Carteira_Parcela.Controls.Add(Me.lbl_Carteira_Parcela)
        Me.pnl_Carteira_Parcela.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Carteira_Parcela.Location = New System.Drawing.Point(0, 524)
        Me.pnl_Carteira_Parcela.Name = "pnl_Carteira_Parcela"
        Me.pnl_Carteira_Parcela.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Carteira_Parcela.TabIndex = 286
        '
        'txt_Carteira_Parcela
        '
        Me.txt_Carteira_Parcela.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira_Parcela.Location = New System.Drawing.Point(272, 3)
        Me.txt_Carteira_Parcela.MaxLength = 6
        Me.txt_Carteira_Parcela.Name = "txt_Carteira_Parcela"
        Me.txt_Carteira_Parcela.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira_Parcela.TabIndex = 10
        Me.txt_Carteira_Parcela.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Carteira_Parcela
        '
        Me.lab_Carteira_Parcela.AutoSize = True
        Me.lab_Carteira_Parcela.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Carteira_Parcela.Location = New System.Drawing.Point(124, 7)
        Me.lab_Carteira_Parcela.Name = "lab_Carteira_Parcela"
        Me.lab_Carteira_Parcela.Size = New System.Drawing.Size(136, 13)
        Me.lab_Carteira_Parcela.TabIndex = 238
        Me.lab_Carteira_Parcela.Text = "Carteira Parcela Financeira"
        '
        'btn_Carteira_Parcela
        '
        Me.btn_Carteira_Parcela.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira_Parcela.Location = New System.Drawing.Point(332, 2)
        Me.btn_Carteira_Parcela.Name = "btn_Carteira_Parcela"
        Me.btn_Carteira_Parcela.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira_Parcela.TabIndex = 11
        Me.btn_Carteira_Parcela.TabStop = False
        Me.btn_Carteira_Parcela.Text = "..."
        Me.btn_Carteira_Parcela.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira_Parcela.UseVisualStyleBackColor = True
        '
        'lbl_Carteira_Parcela
        '
        Me.lbl_Carteira_Parcela.AutoSize = True
        Me.lbl_Carteira_Parcela.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira_Parcela.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Carteira_Parcela.Name = "lbl_Carteira_Parcela"
        Me.lbl_Carteira_Parcela.Size = New System.Drawing.Size(117, 13)
        Me.lbl_Carteira_Parcela.TabIndex = 239
        Me.lbl_Carteira_Parcela.Text = "CARTEIRA PARCELA"
        '
        'pnl_Carteira
        '
        Me.pnl_Carteira.Controls.Add(Me.txt_Carteira)
        Me.pnl_Carteira.Controls.Add(Me.lab_Carteira)
        Me.pnl_Carteira.Controls.Add(Me.btn_Carteira)
        Me.pnl_Carteira.Controls.Add(Me.lbl_Carteira)
        Me.pnl_Carteira.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Carteira.Location = New System.Drawing.Point(0, 500)
        Me.pnl_Carteira.Name = "pnl_Carteira"
        Me.pnl_Carteira.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Carteira.TabIndex = 285
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(272, 3)
        Me.txt_Carteira.MaxLength = 6
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 8
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Carteira
        '
        Me.lab_Carteira.AutoSize = True
        Me.lab_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Carteira.Location = New System.Drawing.Point(214, 7)
        Me.lab_Carteira.Name = "lab_Carteira"
        Me.lab_Carteira.Size = New System.Drawing.Size(46, 13)
        Me.lab_Carteira.TabIndex = 109
        Me.lab_Carteira.Text = "Carteira"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(332, 2)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 9
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 110
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'pnl_Vendedor
        '
        Me.pnl_Vendedor.Controls.Add(Me.txt_Vendedor)
        Me.pnl_Vendedor.Controls.Add(Me.lab_Vendedor)
        Me.pnl_Vendedor.Controls.Add(Me.btn_Vendedor)
        Me.pnl_Vendedor.Controls.Add(Me.lbl_Vendedor)
        Me.pnl_Vendedor.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Vendedor.Location = New System.Drawing.Point(0, 476)
        Me.pnl_Vendedor.Name = "pnl_Vendedor"
        Me.pnl_Vendedor.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Vendedor.TabIndex = 284
        '
        'txt_Vendedor
        '
        Me.txt_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor.Location = New System.Drawing.Point(272, 3)
        Me.txt_Vendedor.Name = "txt_Vendedor"
        Me.txt_Vendedor.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendedor.TabIndex = 6
        Me.txt_Vendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Vendedor
        '
        Me.lab_Vendedor.AutoSize = True
        Me.lab_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Vendedor.Location = New System.Drawing.Point(207, 7)
        Me.lab_Vendedor.Name = "lab_Vendedor"
        Me.lab_Vendedor.Size = New System.Drawing.Size(53, 13)
        Me.lab_Vendedor.TabIndex = 123
        Me.lab_Vendedor.Text = "Vendedor"
        '
        'btn_Vendedor
        '
        Me.btn_Vendedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendedor.Location = New System.Drawing.Point(332, 2)
        Me.btn_Vendedor.Name = "btn_Vendedor"
        Me.btn_Vendedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendedor.TabIndex = 7
        Me.btn_Vendedor.Text = "..."
        Me.btn_Vendedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendedor.UseVisualStyleBackColor = True
        '
        'lbl_Vendedor
        '
        Me.lbl_Vendedor.AutoSize = True
        Me.lbl_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Vendedor.Name = "lbl_Vendedor"
        Me.lbl_Vendedor.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Vendedor.TabIndex = 124
        Me.lbl_Vendedor.Text = "VENDEDOR"
        '
        'pnl_Entidade
        '
        Me.pnl_Entidade.Controls.Add(Me.txt_Entidade)
        Me.pnl_Entidade.Controls.Add(Me.lab_Entidade)
        Me.pnl_Entidade.Controls.Add(Me.btn_Entidade)
        Me.pnl_Entidade.Controls.Add(Me.lbl_Entidade)
        Me.pnl_Entidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Entidade.Location = New System.Drawing.Point(0, 452)
        Me.pnl_Entidade.Name = "pnl_Entidade"
        Me.pnl_Entidade.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Entidade.TabIndex = 283
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(272, 3)
        Me.txt_Entidade.MaxLength = 6
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 4
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Entidade
        '
        Me.lab_Entidade.AutoSize = True
        Me.lab_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Entidade.Location = New System.Drawing.Point(211, 7)
        Me.lab_Entidade.Name = "lab_Entidade"
        Me.lab_Entidade.Size = New System.Drawing.Size(49, 13)
        Me.lab_Entidade.TabIndex = 101
        Me.lab_Entidade.Text = "Entidade"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(332, 2)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 5
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 102
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'pnl_Filial
        '
        Me.pnl_Filial.Controls.Add(Me.ed_Filial)
        Me.pnl_Filial.Controls.Add(Me.lab_Filial)
        Me.pnl_Filial.Controls.Add(Me.btn_Filial)
        Me.pnl_Filial.Controls.Add(Me.lbl_Filial)
        Me.pnl_Filial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filial.Location = New System.Drawing.Point(0, 428)
        Me.pnl_Filial.Name = "pnl_Filial"
        Me.pnl_Filial.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Filial.TabIndex = 282
        '
        'ed_Filial
        '
        Me.ed_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Filial.Location = New System.Drawing.Point(272, 3)
        Me.ed_Filial.MaxLength = 6
        Me.ed_Filial.Name = "ed_Filial"
        Me.ed_Filial.Size = New System.Drawing.Size(60, 21)
        Me.ed_Filial.TabIndex = 2
        Me.ed_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Filial
        '
        Me.lab_Filial.AutoSize = True
        Me.lab_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Filial.Location = New System.Drawing.Point(233, 7)
        Me.lab_Filial.Name = "lab_Filial"
        Me.lab_Filial.Size = New System.Drawing.Size(27, 13)
        Me.lab_Filial.TabIndex = 99
        Me.lab_Filial.Text = "Filial"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(332, 2)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 3
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 100
        Me.lbl_Filial.Text = "FILIAL"
        '
        'pnl_Empresa
        '
        Me.pnl_Empresa.Controls.Add(Me.ed_Empresa)
        Me.pnl_Empresa.Controls.Add(Me.lab_Empresa)
        Me.pnl_Empresa.Controls.Add(Me.btn_Empresa)
        Me.pnl_Empresa.Controls.Add(Me.lbl_Empresa)
        Me.pnl_Empresa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Empresa.Location = New System.Drawing.Point(0, 404)
        Me.pnl_Empresa.Name = "pnl_Empresa"
        Me.pnl_Empresa.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Empresa.TabIndex = 281
        '
        'ed_Empresa
        '
        Me.ed_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Empresa.Location = New System.Drawing.Point(272, 3)
        Me.ed_Empresa.MaxLength = 6
        Me.ed_Empresa.Name = "ed_Empresa"
        Me.ed_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.ed_Empresa.TabIndex = 0
        Me.ed_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Empresa
        '
        Me.lab_Empresa.AutoSize = True
        Me.lab_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Empresa.Location = New System.Drawing.Point(212, 7)
        Me.lab_Empresa.Name = "lab_Empresa"
        Me.lab_Empresa.Size = New System.Drawing.Size(48, 13)
        Me.lab_Empresa.TabIndex = 97
        Me.lab_Empresa.Text = "Empresa"
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(332, 2)
        Me.btn_Empresa.Name = "btn_Empresa"
        Me.btn_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Empresa.TabIndex = 1
        Me.btn_Empresa.Text = "..."
        Me.btn_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Empresa.UseVisualStyleBackColor = True
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 98
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(0, 384)
        Me.Label9.Name = "Label9"
        Me.Label9.Padding = New System.Windows.Forms.Padding(270, 0, 0, 0)
        Me.Label9.Size = New System.Drawing.Size(1164, 20)
        Me.Label9.TabIndex = 280
        Me.Label9.Text = "OUTRAS OPÇÕES DE FILTRO"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnl_Cabecalho
        '
        Me.pnl_Cabecalho.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_Cabecalho.Controls.Add(Me.Label22)
        Me.pnl_Cabecalho.Controls.Add(Me.txtDataPosicao)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Layout)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Modelo)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Relatorio)
    End Sub

End Class
