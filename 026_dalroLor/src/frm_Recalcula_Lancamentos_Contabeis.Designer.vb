<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Recalcula_Lancamentos_Contabeis
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Recalcula_Lancamentos_Contabeis))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.txt_Processados = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chk_LimparLancamentosInformadosManualmente = New System.Windows.Forms.CheckBox()
        Me.chk_Requisicoes = New System.Windows.Forms.CheckBox()
        Me.chk_Outras_Notas = New System.Windows.Forms.CheckBox()
        Me.chk_Notas_Entradas = New System.Windows.Forms.CheckBox()
        Me.chk_Notas_Faturamento = New System.Windows.Forms.CheckBox()
        Me.chk_Tesouraria_Transf = New System.Windows.Forms.CheckBox()
        Me.chk_Tesouraria_Ld = New System.Windows.Forms.CheckBox()
        Me.chk_Contas_AReceber_Baixas = New System.Windows.Forms.CheckBox()
        Me.chk_Contas_AReceber = New System.Windows.Forms.CheckBox()
        Me.chk_Contas_APagar_Baixas = New System.Windows.Forms.CheckBox()
        Me.chk_Contas_APagar = New System.Windows.Forms.CheckBox()
        Me.txt_DtInicial = New System.Windows.Forms.TextBox()
        Me.txt_DtFinal = New System.Windows.Forms.TextBox()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lab_Filial = New System.Windows.Forms.Label()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.lbl_Empresa = New System.Windows.Forms.Label()
        Me.btn_Empresa = New System.Windows.Forms.Button()
        Me.lab_Empresa = New System.Windows.Forms.Label()
        Me.txt_Empresa = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.ckxNotaFiscalDesdobramento = New System.Windows.Forms.CheckBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.CheckBox8 = New System.Windows.Forms.CheckBox()
        Me.CheckBox9 = New System.Windows.Forms.CheckBox()
        Me.CheckBox10 = New System.Windows.Forms.CheckBox()
        Me.CheckBox11 = New System.Windows.Forms.CheckBox()
        Me.bar_Menu.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Executar, Me.ToolStripSeparator1, Me.btn_Sair})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(822, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Executar
        '
        Me.btn_Executar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Executar.Image = CType(resources.GetObject("btn_Executar.Image"), System.Drawing.Image)
        Me.btn_Executar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Executar.Name = "btn_Executar"
        Me.btn_Executar.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        '
        'txt_Processados
        '
        Me.txt_Processados.Dock = System.Windows.Forms.DockStyle.Top
        Me.txt_Processados.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Processados.Location = New System.Drawing.Point(0, 25)
        Me.txt_Processados.Name = "txt_Processados"
        Me.txt_Processados.Size = New System.Drawing.Size(822, 21)
        Me.txt_Processados.TabIndex = 8
        Me.txt_Processados.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chk_LimparLancamentosInformadosManualmente)
        Me.GroupBox1.Controls.Add(Me.chk_Requisicoes)
        Me.GroupBox1.Controls.Add(Me.chk_Outras_Notas)
        Me.GroupBox1.Controls.Add(Me.chk_Notas_Entradas)
        Me.GroupBox1.Controls.Add(Me.chk_Notas_Faturamento)
        Me.GroupBox1.Controls.Add(Me.chk_Tesouraria_Transf)
        Me.GroupBox1.Controls.Add(Me.chk_Tesouraria_Ld)
        Me.GroupBox1.Controls.Add(Me.chk_Contas_AReceber_Baixas)
        Me.GroupBox1.Controls.Add(Me.chk_Contas_AReceber)
        Me.GroupBox1.Controls.Add(Me.chk_Contas_APagar_Baixas)
        Me.GroupBox1.Controls.Add(Me.chk_Contas_APagar)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 166)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(391, 294)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Opções de Recálculo"
        '
        'chk_LimparLancamentosInformadosManualmente
        '
        Me.chk_LimparLancamentosInformadosManualmente.AutoSize = True
        Me.chk_LimparLancamentosInformadosManualmente.Location = New System.Drawing.Point(16, 248)
        Me.chk_LimparLancamentosInformadosManualmente.Name = "chk_LimparLancamentosInformadosManualmente"
        Me.chk_LimparLancamentosInformadosManualmente.Size = New System.Drawing.Size(248, 17)
        Me.chk_LimparLancamentosInformadosManualmente.TabIndex = 10
        Me.chk_LimparLancamentosInformadosManualmente.Text = "Limpar Lançamentos Informados Manualmente"
        Me.chk_LimparLancamentosInformadosManualmente.UseVisualStyleBackColor = True
        '
        'chk_Requisicoes
        '
        Me.chk_Requisicoes.AutoSize = True
        Me.chk_Requisicoes.Checked = True
        Me.chk_Requisicoes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Requisicoes.Location = New System.Drawing.Point(16, 225)
        Me.chk_Requisicoes.Name = "chk_Requisicoes"
        Me.chk_Requisicoes.Size = New System.Drawing.Size(82, 17)
        Me.chk_Requisicoes.TabIndex = 9
        Me.chk_Requisicoes.Text = "Requisições"
        Me.chk_Requisicoes.UseVisualStyleBackColor = True
        '
        'chk_Outras_Notas
        '
        Me.chk_Outras_Notas.AutoSize = True
        Me.chk_Outras_Notas.Checked = True
        Me.chk_Outras_Notas.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Outras_Notas.Location = New System.Drawing.Point(16, 202)
        Me.chk_Outras_Notas.Name = "chk_Outras_Notas"
        Me.chk_Outras_Notas.Size = New System.Drawing.Size(90, 17)
        Me.chk_Outras_Notas.TabIndex = 8
        Me.chk_Outras_Notas.Text = "Outras Notas"
        Me.chk_Outras_Notas.UseVisualStyleBackColor = True
        '
        'chk_Notas_Entradas
        '
        Me.chk_Notas_Entradas.AutoSize = True
        Me.chk_Notas_Entradas.Checked = True
        Me.chk_Notas_Entradas.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Notas_Entradas.Location = New System.Drawing.Point(16, 179)
        Me.chk_Notas_Entradas.Name = "chk_Notas_Entradas"
        Me.chk_Notas_Entradas.Size = New System.Drawing.Size(134, 17)
        Me.chk_Notas_Entradas.TabIndex = 7
        Me.chk_Notas_Entradas.Text = "Nota Fiscal de Entrada"
        Me.chk_Notas_Entradas.UseVisualStyleBackColor = True
        '
        'chk_Notas_Faturamento
        '
        Me.chk_Notas_Faturamento.AutoSize = True
        Me.chk_Notas_Faturamento.Checked = True
        Me.chk_Notas_Faturamento.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Notas_Faturamento.Location = New System.Drawing.Point(16, 157)
        Me.chk_Notas_Faturamento.Name = "chk_Notas_Faturamento"
        Me.chk_Notas_Faturamento.Size = New System.Drawing.Size(126, 17)
        Me.chk_Notas_Faturamento.TabIndex = 6
        Me.chk_Notas_Faturamento.Text = "Nota Fiscal de Venda"
        Me.chk_Notas_Faturamento.UseVisualStyleBackColor = True
        '
        'chk_Tesouraria_Transf
        '
        Me.chk_Tesouraria_Transf.AutoSize = True
        Me.chk_Tesouraria_Transf.Checked = True
        Me.chk_Tesouraria_Transf.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Tesouraria_Transf.Location = New System.Drawing.Point(16, 135)
        Me.chk_Tesouraria_Transf.Name = "chk_Tesouraria_Transf"
        Me.chk_Tesouraria_Transf.Size = New System.Drawing.Size(214, 17)
        Me.chk_Tesouraria_Transf.TabIndex = 5
        Me.chk_Tesouraria_Transf.Text = "Transferências entre Contas Correntes"
        Me.chk_Tesouraria_Transf.UseVisualStyleBackColor = True
        '
        'chk_Tesouraria_Ld
        '
        Me.chk_Tesouraria_Ld.AutoSize = True
        Me.chk_Tesouraria_Ld.Checked = True
        Me.chk_Tesouraria_Ld.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Tesouraria_Ld.Location = New System.Drawing.Point(16, 111)
        Me.chk_Tesouraria_Ld.Name = "chk_Tesouraria_Ld"
        Me.chk_Tesouraria_Ld.Size = New System.Drawing.Size(124, 17)
        Me.chk_Tesouraria_Ld.TabIndex = 4
        Me.chk_Tesouraria_Ld.Text = "Lançamentos Diários"
        Me.chk_Tesouraria_Ld.UseVisualStyleBackColor = True
        '
        'chk_Contas_AReceber_Baixas
        '
        Me.chk_Contas_AReceber_Baixas.AutoSize = True
        Me.chk_Contas_AReceber_Baixas.Checked = True
        Me.chk_Contas_AReceber_Baixas.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Contas_AReceber_Baixas.Location = New System.Drawing.Point(16, 89)
        Me.chk_Contas_AReceber_Baixas.Name = "chk_Contas_AReceber_Baixas"
        Me.chk_Contas_AReceber_Baixas.Size = New System.Drawing.Size(156, 17)
        Me.chk_Contas_AReceber_Baixas.TabIndex = 3
        Me.chk_Contas_AReceber_Baixas.Text = "Contas à Receber - Baixas "
        Me.chk_Contas_AReceber_Baixas.UseVisualStyleBackColor = True
        '
        'chk_Contas_AReceber
        '
        Me.chk_Contas_AReceber.AutoSize = True
        Me.chk_Contas_AReceber.Checked = True
        Me.chk_Contas_AReceber.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Contas_AReceber.Location = New System.Drawing.Point(16, 66)
        Me.chk_Contas_AReceber.Name = "chk_Contas_AReceber"
        Me.chk_Contas_AReceber.Size = New System.Drawing.Size(112, 17)
        Me.chk_Contas_AReceber.TabIndex = 2
        Me.chk_Contas_AReceber.Text = "Contas à Receber"
        Me.chk_Contas_AReceber.UseVisualStyleBackColor = True
        '
        'chk_Contas_APagar_Baixas
        '
        Me.chk_Contas_APagar_Baixas.AutoSize = True
        Me.chk_Contas_APagar_Baixas.Checked = True
        Me.chk_Contas_APagar_Baixas.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Contas_APagar_Baixas.Location = New System.Drawing.Point(16, 42)
        Me.chk_Contas_APagar_Baixas.Name = "chk_Contas_APagar_Baixas"
        Me.chk_Contas_APagar_Baixas.Size = New System.Drawing.Size(147, 17)
        Me.chk_Contas_APagar_Baixas.TabIndex = 1
        Me.chk_Contas_APagar_Baixas.Text = "Contas à Pagar - Baixas  "
        Me.chk_Contas_APagar_Baixas.UseVisualStyleBackColor = True
        '
        'chk_Contas_APagar
        '
        Me.chk_Contas_APagar.AutoSize = True
        Me.chk_Contas_APagar.Checked = True
        Me.chk_Contas_APagar.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Contas_APagar.Location = New System.Drawing.Point(16, 20)
        Me.chk_Contas_APagar.Name = "chk_Contas_APagar"
        Me.chk_Contas_APagar.Size = New System.Drawing.Size(100, 17)
        Me.chk_Contas_APagar.TabIndex = 0
        Me.chk_Contas_APagar.Text = "Contas à Pagar"
        Me.chk_Contas_APagar.UseVisualStyleBackColor = True
        '
        'txt_DtInicial
        '
        Me.txt_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicial.Location = New System.Drawing.Point(99, 56)
        Me.txt_DtInicial.Name = "txt_DtInicial"
        Me.txt_DtInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicial.TabIndex = 1
        Me.txt_DtInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtFinal
        '
        Me.txt_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFinal.Location = New System.Drawing.Point(99, 80)
        Me.txt_DtFinal.Name = "txt_DtFinal"
        Me.txt_DtFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFinal.TabIndex = 2
        Me.txt_DtFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(187, 131)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 110
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(159, 127)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 6
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'lab_Filial
        '
        Me.lab_Filial.AutoSize = True
        Me.lab_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Filial.Location = New System.Drawing.Point(52, 132)
        Me.lab_Filial.Name = "lab_Filial"
        Me.lab_Filial.Size = New System.Drawing.Size(27, 13)
        Me.lab_Filial.TabIndex = 109
        Me.lab_Filial.Text = "Filial"
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(99, 128)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 5
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(187, 107)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 108
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(159, 103)
        Me.btn_Empresa.Name = "btn_Empresa"
        Me.btn_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Empresa.TabIndex = 4
        Me.btn_Empresa.Text = "..."
        Me.btn_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Empresa.UseVisualStyleBackColor = True
        '
        'lab_Empresa
        '
        Me.lab_Empresa.AutoSize = True
        Me.lab_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Empresa.Location = New System.Drawing.Point(31, 108)
        Me.lab_Empresa.Name = "lab_Empresa"
        Me.lab_Empresa.Size = New System.Drawing.Size(48, 13)
        Me.lab_Empresa.TabIndex = 107
        Me.lab_Empresa.Text = "Empresa"
        '
        'txt_Empresa
        '
        Me.txt_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Empresa.Location = New System.Drawing.Point(99, 104)
        Me.txt_Empresa.Name = "txt_Empresa"
        Me.txt_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.txt_Empresa.TabIndex = 3
        Me.txt_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(24, 84)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(55, 13)
        Me.Label15.TabIndex = 106
        Me.Label15.Text = "Data Final"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(19, 60)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(60, 13)
        Me.Label14.TabIndex = 105
        Me.Label14.Text = "Data Inicial"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckBox1)
        Me.GroupBox2.Controls.Add(Me.CheckBox2)
        Me.GroupBox2.Controls.Add(Me.CheckBox3)
        Me.GroupBox2.Controls.Add(Me.CheckBox4)
        Me.GroupBox2.Controls.Add(Me.ckxNotaFiscalDesdobramento)
        Me.GroupBox2.Controls.Add(Me.CheckBox6)
        Me.GroupBox2.Controls.Add(Me.CheckBox7)
        Me.GroupBox2.Controls.Add(Me.CheckBox8)
        Me.GroupBox2.Controls.Add(Me.CheckBox9)
        Me.GroupBox2.Controls.Add(Me.CheckBox10)
        Me.GroupBox2.Controls.Add(Me.CheckBox11)
        Me.GroupBox2.Location = New System.Drawing.Point(421, 166)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(389, 294)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = " Opções de Recálculo - Desdobramento"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Enabled = False
        Me.CheckBox1.Location = New System.Drawing.Point(16, 248)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(248, 17)
        Me.CheckBox1.TabIndex = 10
        Me.CheckBox1.Text = "Limpar Lançamentos Informados Manualmente"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Checked = True
        Me.CheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox2.Enabled = False
        Me.CheckBox2.Location = New System.Drawing.Point(16, 225)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(82, 17)
        Me.CheckBox2.TabIndex = 9
        Me.CheckBox2.Text = "Requisições"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Checked = True
        Me.CheckBox3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox3.Enabled = False
        Me.CheckBox3.Location = New System.Drawing.Point(16, 202)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(90, 17)
        Me.CheckBox3.TabIndex = 8
        Me.CheckBox3.Text = "Outras Notas"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Checked = True
        Me.CheckBox4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox4.Enabled = False
        Me.CheckBox4.Location = New System.Drawing.Point(16, 179)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(134, 17)
        Me.CheckBox4.TabIndex = 7
        Me.CheckBox4.Text = "Nota Fiscal de Entrada"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'ckxNotaFiscalDesdobramento
        '
        Me.ckxNotaFiscalDesdobramento.AutoSize = True
        Me.ckxNotaFiscalDesdobramento.Checked = True
        Me.ckxNotaFiscalDesdobramento.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckxNotaFiscalDesdobramento.Location = New System.Drawing.Point(16, 157)
        Me.ckxNotaFiscalDesdobramento.Name = "ckxNotaFiscalDesdobramento"
        Me.ckxNotaFiscalDesdobramento.Size = New System.Drawing.Size(126, 17)
        Me.ckxNotaFiscalDesdobramento.TabIndex = 6
        Me.ckxNotaFiscalDesdobramento.Text = "Nota Fiscal de Venda"
        Me.ckxNotaFiscalDesdobramento.UseVisualStyleBackColor = True
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Checked = True
        Me.CheckBox6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox6.Enabled = False
        Me.CheckBox6.Location = New System.Drawing.Point(16, 135)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(214, 17)
        Me.CheckBox6.TabIndex = 5
        Me.CheckBox6.Text = "Transferências entre Contas Correntes"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Checked = True
        Me.CheckBox7.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox7.Enabled = False
        Me.CheckBox7.Location = New System.Drawing.Point(16, 111)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(124, 17)
        Me.CheckBox7.TabIndex = 4
        Me.CheckBox7.Text = "Lançamentos Diários"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'CheckBox8
        '
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.Checked = True
        Me.CheckBox8.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox8.Enabled = False
        Me.CheckBox8.Location = New System.Drawing.Point(16, 89)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(156, 17)
        Me.CheckBox8.TabIndex = 3
        Me.CheckBox8.Text = "Contas à Receber - Baixas "
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.Checked = True
        Me.CheckBox9.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox9.Enabled = False
        Me.CheckBox9.Location = New System.Drawing.Point(16, 66)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(112, 17)
        Me.CheckBox9.TabIndex = 2
        Me.CheckBox9.Text = "Contas à Receber"
        Me.CheckBox9.UseVisualStyleBackColor = True
        '
        'CheckBox10
        '
        Me.CheckBox10.AutoSize = True
        Me.CheckBox10.Checked = True
        Me.CheckBox10.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox10.Enabled = False
        Me.CheckBox10.Location = New System.Drawing.Point(16, 42)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Size = New System.Drawing.Size(147, 17)
        Me.CheckBox10.TabIndex = 1
        Me.CheckBox10.Text = "Contas à Pagar - Baixas  "
        Me.CheckBox10.UseVisualStyleBackColor = True
        '
        'CheckBox11
        '
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.Checked = True
        Me.CheckBox11.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox11.Enabled = False
        Me.CheckBox11.Location = New System.Drawing.Point(16, 20)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Size = New System.Drawing.Size(100, 17)
        Me.CheckBox11.TabIndex = 0
        Me.CheckBox11.Text = "Contas à Pagar"
        Me.CheckBox11.UseVisualStyleBackColor = True
        '
        'frm_Recalcula_Lancamentos_Contabeis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(822, 485)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.txt_DtInicial)
        Me.Controls.Add(Me.txt_DtFinal)
        Me.Controls.Add(Me.lbl_Filial)
        Me.Controls.Add(Me.btn_Filial)
        Me.Controls.Add(Me.lab_Filial)
        Me.Controls.Add(Me.txt_Filial)
        Me.Controls.Add(Me.lbl_Empresa)
        Me.Controls.Add(Me.btn_Empresa)
        Me.Controls.Add(Me.lab_Empresa)
        Me.Controls.Add(Me.txt_Empresa)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txt_Processados)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Recalcula_Lancamentos_Contabeis"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "2"
        Me.Text = "Recalculo - Lançamentos Contabeis"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Executar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents txt_Processados As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chk_Notas_Entradas As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Notas_Faturamento As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Tesouraria_Transf As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Tesouraria_Ld As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Contas_AReceber_Baixas As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Contas_AReceber As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Contas_APagar_Baixas As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Contas_APagar As System.Windows.Forms.CheckBox
    Friend WithEvents txt_DtInicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtFinal As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents lab_Filial As System.Windows.Forms.Label
    Friend WithEvents txt_Filial As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Empresa As System.Windows.Forms.Label
    Friend WithEvents btn_Empresa As System.Windows.Forms.Button
    Friend WithEvents lab_Empresa As System.Windows.Forms.Label
    Friend WithEvents txt_Empresa As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents chk_Requisicoes As CheckBox
    Friend WithEvents chk_Outras_Notas As CheckBox
    Friend WithEvents chk_LimparLancamentosInformadosManualmente As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents CheckBox2 As CheckBox
    Friend WithEvents CheckBox3 As CheckBox
    Friend WithEvents CheckBox4 As CheckBox
    Friend WithEvents ckxNotaFiscalDesdobramento As CheckBox
    Friend WithEvents CheckBox6 As CheckBox
    Friend WithEvents CheckBox7 As CheckBox
    Friend WithEvents CheckBox8 As CheckBox
    Friend WithEvents CheckBox9 As CheckBox
    Friend WithEvents CheckBox10 As CheckBox
    Friend WithEvents CheckBox11 As CheckBox
End Class
