<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAcertoFinanceiroTitulos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAcertoFinanceiroTitulos))
        Me.pnlPrincipal = New System.Windows.Forms.Panel()
        Me.pnlValorSaldoTotal = New System.Windows.Forms.Panel()
        Me.ed_valorSaldoTotal = New System.Windows.Forms.TextBox()
        Me.labelValorSaldoTotal = New System.Windows.Forms.Label()
        Me.pnlValorOutrasDeducoes = New System.Windows.Forms.Panel()
        Me.txtValorOutrasDeducoes = New System.Windows.Forms.TextBox()
        Me.labelValorOutrasDeducoes = New System.Windows.Forms.Label()
        Me.pnlValorOutrosAcrescimos = New System.Windows.Forms.Panel()
        Me.txtValorOutrosAcrescimos = New System.Windows.Forms.TextBox()
        Me.labelValorOutrosAcrescimos = New System.Windows.Forms.Label()
        Me.pnlPercentualDesconto = New System.Windows.Forms.Panel()
        Me.txtPercentualDesconto = New System.Windows.Forms.TextBox()
        Me.labelPercentualDesconto = New System.Windows.Forms.Label()
        Me.pnlValorDesconto = New System.Windows.Forms.Panel()
        Me.txtValorDesconto = New System.Windows.Forms.TextBox()
        Me.labelValorDesconto = New System.Windows.Forms.Label()
        Me.pnlValorMulta = New System.Windows.Forms.Panel()
        Me.txtValorMulta = New System.Windows.Forms.TextBox()
        Me.labelValorMulta = New System.Windows.Forms.Label()
        Me.pnlValorJuros = New System.Windows.Forms.Panel()
        Me.txtValorJuros = New System.Windows.Forms.TextBox()
        Me.labelValorJuros = New System.Windows.Forms.Label()
        Me.pnlValorSaldo = New System.Windows.Forms.Panel()
        Me.ed_valorSaldo = New System.Windows.Forms.TextBox()
        Me.labelValorSaldo = New System.Windows.Forms.Label()
        Me.pnlValorParcela = New System.Windows.Forms.Panel()
        Me.ed_valorParcela = New System.Windows.Forms.TextBox()
        Me.labelValorParcela = New System.Windows.Forms.Label()
        Me.pnlNumeroParcela = New System.Windows.Forms.Panel()
        Me.ed_numeroParcela = New System.Windows.Forms.TextBox()
        Me.labelNumeroParcela = New System.Windows.Forms.Label()
        Me.pnlCliente = New System.Windows.Forms.Panel()
        Me.lblCliente = New System.Windows.Forms.Label()
        Me.ed_cliente = New System.Windows.Forms.TextBox()
        Me.labelCliente = New System.Windows.Forms.Label()
        Me.pnlCodigo = New System.Windows.Forms.Panel()
        Me.ed_codigo = New System.Windows.Forms.TextBox()
        Me.labelCodigo = New System.Windows.Forms.Label()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.pnlPrincipal.SuspendLayout()
        Me.pnlValorSaldoTotal.SuspendLayout()
        Me.pnlValorOutrasDeducoes.SuspendLayout()
        Me.pnlValorOutrosAcrescimos.SuspendLayout()
        Me.pnlPercentualDesconto.SuspendLayout()
        Me.pnlValorDesconto.SuspendLayout()
        Me.pnlValorMulta.SuspendLayout()
        Me.pnlValorJuros.SuspendLayout()
        Me.pnlValorSaldo.SuspendLayout()
        Me.pnlValorParcela.SuspendLayout()
        Me.pnlNumeroParcela.SuspendLayout()
        Me.pnlCliente.SuspendLayout()
        Me.pnlCodigo.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.bar_Menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlPrincipal
        '
        Me.pnlPrincipal.AutoSize = True
        Me.pnlPrincipal.Controls.Add(Me.pnlValorSaldoTotal)
        Me.pnlPrincipal.Controls.Add(Me.pnlValorOutrasDeducoes)
        Me.pnlPrincipal.Controls.Add(Me.pnlValorOutrosAcrescimos)
        Me.pnlPrincipal.Controls.Add(Me.pnlPercentualDesconto)
        Me.pnlPrincipal.Controls.Add(Me.pnlValorDesconto)
        Me.pnlPrincipal.Controls.Add(Me.pnlValorMulta)
        Me.pnlPrincipal.Controls.Add(Me.pnlValorJuros)
        Me.pnlPrincipal.Controls.Add(Me.pnlValorSaldo)
        Me.pnlPrincipal.Controls.Add(Me.pnlValorParcela)
        Me.pnlPrincipal.Controls.Add(Me.pnlNumeroParcela)
        Me.pnlPrincipal.Controls.Add(Me.pnlCliente)
        Me.pnlPrincipal.Controls.Add(Me.pnlCodigo)
        Me.pnlPrincipal.Controls.Add(Me.stb_Usuarios)
        Me.pnlPrincipal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPrincipal.Location = New System.Drawing.Point(0, 25)
        Me.pnlPrincipal.Name = "pnlPrincipal"
        Me.pnlPrincipal.Padding = New System.Windows.Forms.Padding(0, 0, 0, 15)
        Me.pnlPrincipal.Size = New System.Drawing.Size(734, 340)
        Me.pnlPrincipal.TabIndex = 251
        '
        'pnlValorSaldoTotal
        '
        Me.pnlValorSaldoTotal.Controls.Add(Me.ed_valorSaldoTotal)
        Me.pnlValorSaldoTotal.Controls.Add(Me.labelValorSaldoTotal)
        Me.pnlValorSaldoTotal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlValorSaldoTotal.Location = New System.Drawing.Point(0, 301)
        Me.pnlValorSaldoTotal.Name = "pnlValorSaldoTotal"
        Me.pnlValorSaldoTotal.Size = New System.Drawing.Size(734, 24)
        Me.pnlValorSaldoTotal.TabIndex = 350
        '
        'ed_valorSaldoTotal
        '
        Me.ed_valorSaldoTotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_valorSaldoTotal.Location = New System.Drawing.Point(194, 2)
        Me.ed_valorSaldoTotal.Name = "ed_valorSaldoTotal"
        Me.ed_valorSaldoTotal.Size = New System.Drawing.Size(80, 21)
        Me.ed_valorSaldoTotal.TabIndex = 295
        Me.ed_valorSaldoTotal.Text = "0,00"
        Me.ed_valorSaldoTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'labelValorSaldoTotal
        '
        Me.labelValorSaldoTotal.AutoSize = True
        Me.labelValorSaldoTotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelValorSaldoTotal.Location = New System.Drawing.Point(77, 6)
        Me.labelValorSaldoTotal.Name = "labelValorSaldoTotal"
        Me.labelValorSaldoTotal.Size = New System.Drawing.Size(102, 13)
        Me.labelValorSaldoTotal.TabIndex = 296
        Me.labelValorSaldoTotal.Text = "Valor Saldo Total"
        '
        'pnlValorOutrasDeducoes
        '
        Me.pnlValorOutrasDeducoes.Controls.Add(Me.txtValorOutrasDeducoes)
        Me.pnlValorOutrasDeducoes.Controls.Add(Me.labelValorOutrasDeducoes)
        Me.pnlValorOutrasDeducoes.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlValorOutrasDeducoes.Location = New System.Drawing.Point(0, 277)
        Me.pnlValorOutrasDeducoes.Name = "pnlValorOutrasDeducoes"
        Me.pnlValorOutrasDeducoes.Size = New System.Drawing.Size(734, 24)
        Me.pnlValorOutrasDeducoes.TabIndex = 349
        '
        'txtValorOutrasDeducoes
        '
        Me.txtValorOutrasDeducoes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorOutrasDeducoes.Location = New System.Drawing.Point(194, 2)
        Me.txtValorOutrasDeducoes.Name = "txtValorOutrasDeducoes"
        Me.txtValorOutrasDeducoes.Size = New System.Drawing.Size(80, 21)
        Me.txtValorOutrasDeducoes.TabIndex = 324
        Me.txtValorOutrasDeducoes.Tag = ""
        Me.txtValorOutrasDeducoes.Text = "0,00"
        Me.txtValorOutrasDeducoes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'labelValorOutrasDeducoes
        '
        Me.labelValorOutrasDeducoes.AutoSize = True
        Me.labelValorOutrasDeducoes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelValorOutrasDeducoes.Location = New System.Drawing.Point(62, 6)
        Me.labelValorOutrasDeducoes.Name = "labelValorOutrasDeducoes"
        Me.labelValorOutrasDeducoes.Size = New System.Drawing.Size(117, 13)
        Me.labelValorOutrasDeducoes.TabIndex = 325
        Me.labelValorOutrasDeducoes.Tag = ""
        Me.labelValorOutrasDeducoes.Text = "Valor Outras Deduções"
        '
        'pnlValorOutrosAcrescimos
        '
        Me.pnlValorOutrosAcrescimos.Controls.Add(Me.txtValorOutrosAcrescimos)
        Me.pnlValorOutrosAcrescimos.Controls.Add(Me.labelValorOutrosAcrescimos)
        Me.pnlValorOutrosAcrescimos.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlValorOutrosAcrescimos.Location = New System.Drawing.Point(0, 253)
        Me.pnlValorOutrosAcrescimos.Name = "pnlValorOutrosAcrescimos"
        Me.pnlValorOutrosAcrescimos.Size = New System.Drawing.Size(734, 24)
        Me.pnlValorOutrosAcrescimos.TabIndex = 347
        '
        'txtValorOutrosAcrescimos
        '
        Me.txtValorOutrosAcrescimos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorOutrosAcrescimos.Location = New System.Drawing.Point(194, 2)
        Me.txtValorOutrosAcrescimos.Name = "txtValorOutrosAcrescimos"
        Me.txtValorOutrosAcrescimos.Size = New System.Drawing.Size(80, 21)
        Me.txtValorOutrosAcrescimos.TabIndex = 318
        Me.txtValorOutrosAcrescimos.Tag = ""
        Me.txtValorOutrosAcrescimos.Text = "0,00"
        Me.txtValorOutrosAcrescimos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'labelValorOutrosAcrescimos
        '
        Me.labelValorOutrosAcrescimos.AutoSize = True
        Me.labelValorOutrosAcrescimos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelValorOutrosAcrescimos.Location = New System.Drawing.Point(56, 6)
        Me.labelValorOutrosAcrescimos.Name = "labelValorOutrosAcrescimos"
        Me.labelValorOutrosAcrescimos.Size = New System.Drawing.Size(123, 13)
        Me.labelValorOutrosAcrescimos.TabIndex = 319
        Me.labelValorOutrosAcrescimos.Tag = ""
        Me.labelValorOutrosAcrescimos.Text = "Valor Outros Acréscimos"
        '
        'pnlPercentualDesconto
        '
        Me.pnlPercentualDesconto.Controls.Add(Me.txtPercentualDesconto)
        Me.pnlPercentualDesconto.Controls.Add(Me.labelPercentualDesconto)
        Me.pnlPercentualDesconto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPercentualDesconto.Location = New System.Drawing.Point(0, 229)
        Me.pnlPercentualDesconto.Name = "pnlPercentualDesconto"
        Me.pnlPercentualDesconto.Size = New System.Drawing.Size(734, 24)
        Me.pnlPercentualDesconto.TabIndex = 354
        Me.pnlPercentualDesconto.Tag = "tag_VlDesconto"
        '
        'txtPercentualDesconto
        '
        Me.txtPercentualDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPercentualDesconto.Location = New System.Drawing.Point(194, 2)
        Me.txtPercentualDesconto.Name = "txtPercentualDesconto"
        Me.txtPercentualDesconto.Size = New System.Drawing.Size(80, 21)
        Me.txtPercentualDesconto.TabIndex = 18
        Me.txtPercentualDesconto.Tag = "tag_VlDesconto"
        Me.txtPercentualDesconto.Text = "0,00"
        Me.txtPercentualDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'labelPercentualDesconto
        '
        Me.labelPercentualDesconto.AutoSize = True
        Me.labelPercentualDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelPercentualDesconto.Location = New System.Drawing.Point(113, 6)
        Me.labelPercentualDesconto.Name = "labelPercentualDesconto"
        Me.labelPercentualDesconto.Size = New System.Drawing.Size(66, 13)
        Me.labelPercentualDesconto.TabIndex = 72
        Me.labelPercentualDesconto.Tag = "tag_VlDesconto"
        Me.labelPercentualDesconto.Text = "% Desconto"
        '
        'pnlValorDesconto
        '
        Me.pnlValorDesconto.Controls.Add(Me.txtValorDesconto)
        Me.pnlValorDesconto.Controls.Add(Me.labelValorDesconto)
        Me.pnlValorDesconto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlValorDesconto.Location = New System.Drawing.Point(0, 205)
        Me.pnlValorDesconto.Name = "pnlValorDesconto"
        Me.pnlValorDesconto.Size = New System.Drawing.Size(734, 24)
        Me.pnlValorDesconto.TabIndex = 343
        '
        'txtValorDesconto
        '
        Me.txtValorDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorDesconto.Location = New System.Drawing.Point(194, 2)
        Me.txtValorDesconto.Name = "txtValorDesconto"
        Me.txtValorDesconto.Size = New System.Drawing.Size(80, 21)
        Me.txtValorDesconto.TabIndex = 311
        Me.txtValorDesconto.Tag = ""
        Me.txtValorDesconto.Text = "0,00"
        Me.txtValorDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'labelValorDesconto
        '
        Me.labelValorDesconto.AutoSize = True
        Me.labelValorDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelValorDesconto.Location = New System.Drawing.Point(100, 6)
        Me.labelValorDesconto.Name = "labelValorDesconto"
        Me.labelValorDesconto.Size = New System.Drawing.Size(79, 13)
        Me.labelValorDesconto.TabIndex = 312
        Me.labelValorDesconto.Tag = ""
        Me.labelValorDesconto.Text = "Valor Desconto"
        '
        'pnlValorMulta
        '
        Me.pnlValorMulta.Controls.Add(Me.txtValorMulta)
        Me.pnlValorMulta.Controls.Add(Me.labelValorMulta)
        Me.pnlValorMulta.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlValorMulta.Location = New System.Drawing.Point(0, 181)
        Me.pnlValorMulta.Name = "pnlValorMulta"
        Me.pnlValorMulta.Size = New System.Drawing.Size(734, 24)
        Me.pnlValorMulta.TabIndex = 342
        '
        'txtValorMulta
        '
        Me.txtValorMulta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorMulta.Location = New System.Drawing.Point(194, 2)
        Me.txtValorMulta.Name = "txtValorMulta"
        Me.txtValorMulta.Size = New System.Drawing.Size(80, 21)
        Me.txtValorMulta.TabIndex = 306
        Me.txtValorMulta.Tag = ""
        Me.txtValorMulta.Text = "0,00"
        Me.txtValorMulta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'labelValorMulta
        '
        Me.labelValorMulta.AutoSize = True
        Me.labelValorMulta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelValorMulta.Location = New System.Drawing.Point(119, 6)
        Me.labelValorMulta.Name = "labelValorMulta"
        Me.labelValorMulta.Size = New System.Drawing.Size(60, 13)
        Me.labelValorMulta.TabIndex = 307
        Me.labelValorMulta.Tag = ""
        Me.labelValorMulta.Text = "Valor Multa"
        '
        'pnlValorJuros
        '
        Me.pnlValorJuros.Controls.Add(Me.txtValorJuros)
        Me.pnlValorJuros.Controls.Add(Me.labelValorJuros)
        Me.pnlValorJuros.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlValorJuros.Location = New System.Drawing.Point(0, 157)
        Me.pnlValorJuros.Name = "pnlValorJuros"
        Me.pnlValorJuros.Size = New System.Drawing.Size(734, 24)
        Me.pnlValorJuros.TabIndex = 341
        '
        'txtValorJuros
        '
        Me.txtValorJuros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorJuros.Location = New System.Drawing.Point(194, 2)
        Me.txtValorJuros.Name = "txtValorJuros"
        Me.txtValorJuros.Size = New System.Drawing.Size(80, 21)
        Me.txtValorJuros.TabIndex = 304
        Me.txtValorJuros.Tag = ""
        Me.txtValorJuros.Text = "0,00"
        Me.txtValorJuros.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'labelValorJuros
        '
        Me.labelValorJuros.AutoSize = True
        Me.labelValorJuros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelValorJuros.Location = New System.Drawing.Point(119, 6)
        Me.labelValorJuros.Name = "labelValorJuros"
        Me.labelValorJuros.Size = New System.Drawing.Size(60, 13)
        Me.labelValorJuros.TabIndex = 305
        Me.labelValorJuros.Tag = ""
        Me.labelValorJuros.Text = "Valor Juros"
        '
        'pnlValorSaldo
        '
        Me.pnlValorSaldo.Controls.Add(Me.ed_valorSaldo)
        Me.pnlValorSaldo.Controls.Add(Me.labelValorSaldo)
        Me.pnlValorSaldo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlValorSaldo.Location = New System.Drawing.Point(0, 133)
        Me.pnlValorSaldo.Name = "pnlValorSaldo"
        Me.pnlValorSaldo.Size = New System.Drawing.Size(734, 24)
        Me.pnlValorSaldo.TabIndex = 339
        '
        'ed_valorSaldo
        '
        Me.ed_valorSaldo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_valorSaldo.Location = New System.Drawing.Point(194, 2)
        Me.ed_valorSaldo.Name = "ed_valorSaldo"
        Me.ed_valorSaldo.Size = New System.Drawing.Size(80, 21)
        Me.ed_valorSaldo.TabIndex = 295
        Me.ed_valorSaldo.Text = "0,00"
        Me.ed_valorSaldo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'labelValorSaldo
        '
        Me.labelValorSaldo.AutoSize = True
        Me.labelValorSaldo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelValorSaldo.Location = New System.Drawing.Point(109, 6)
        Me.labelValorSaldo.Name = "labelValorSaldo"
        Me.labelValorSaldo.Size = New System.Drawing.Size(70, 13)
        Me.labelValorSaldo.TabIndex = 296
        Me.labelValorSaldo.Text = "Valor Saldo"
        '
        'pnlValorParcela
        '
        Me.pnlValorParcela.Controls.Add(Me.ed_valorParcela)
        Me.pnlValorParcela.Controls.Add(Me.labelValorParcela)
        Me.pnlValorParcela.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlValorParcela.Location = New System.Drawing.Point(0, 109)
        Me.pnlValorParcela.Name = "pnlValorParcela"
        Me.pnlValorParcela.Size = New System.Drawing.Size(734, 24)
        Me.pnlValorParcela.TabIndex = 358
        '
        'ed_valorParcela
        '
        Me.ed_valorParcela.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_valorParcela.Location = New System.Drawing.Point(194, 2)
        Me.ed_valorParcela.Name = "ed_valorParcela"
        Me.ed_valorParcela.Size = New System.Drawing.Size(80, 21)
        Me.ed_valorParcela.TabIndex = 304
        Me.ed_valorParcela.Tag = ""
        Me.ed_valorParcela.Text = "0,00"
        Me.ed_valorParcela.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'labelValorParcela
        '
        Me.labelValorParcela.AutoSize = True
        Me.labelValorParcela.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelValorParcela.Location = New System.Drawing.Point(98, 6)
        Me.labelValorParcela.Name = "labelValorParcela"
        Me.labelValorParcela.Size = New System.Drawing.Size(81, 13)
        Me.labelValorParcela.TabIndex = 305
        Me.labelValorParcela.Tag = ""
        Me.labelValorParcela.Text = "Valor Parcela"
        Me.labelValorParcela.UseWaitCursor = True
        '
        'pnlNumeroParcela
        '
        Me.pnlNumeroParcela.Controls.Add(Me.ed_numeroParcela)
        Me.pnlNumeroParcela.Controls.Add(Me.labelNumeroParcela)
        Me.pnlNumeroParcela.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlNumeroParcela.Location = New System.Drawing.Point(0, 85)
        Me.pnlNumeroParcela.Name = "pnlNumeroParcela"
        Me.pnlNumeroParcela.Size = New System.Drawing.Size(734, 24)
        Me.pnlNumeroParcela.TabIndex = 357
        '
        'ed_numeroParcela
        '
        Me.ed_numeroParcela.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_numeroParcela.Location = New System.Drawing.Point(194, 2)
        Me.ed_numeroParcela.Name = "ed_numeroParcela"
        Me.ed_numeroParcela.Size = New System.Drawing.Size(80, 21)
        Me.ed_numeroParcela.TabIndex = 304
        Me.ed_numeroParcela.Tag = ""
        Me.ed_numeroParcela.Text = "0"
        Me.ed_numeroParcela.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labelNumeroParcela
        '
        Me.labelNumeroParcela.AutoSize = True
        Me.labelNumeroParcela.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelNumeroParcela.Location = New System.Drawing.Point(83, 6)
        Me.labelNumeroParcela.Name = "labelNumeroParcela"
        Me.labelNumeroParcela.Size = New System.Drawing.Size(96, 13)
        Me.labelNumeroParcela.TabIndex = 305
        Me.labelNumeroParcela.Tag = ""
        Me.labelNumeroParcela.Text = "Número Parcela"
        '
        'pnlCliente
        '
        Me.pnlCliente.Controls.Add(Me.lblCliente)
        Me.pnlCliente.Controls.Add(Me.ed_cliente)
        Me.pnlCliente.Controls.Add(Me.labelCliente)
        Me.pnlCliente.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCliente.Location = New System.Drawing.Point(0, 61)
        Me.pnlCliente.Name = "pnlCliente"
        Me.pnlCliente.Size = New System.Drawing.Size(734, 24)
        Me.pnlCliente.TabIndex = 356
        '
        'lblCliente
        '
        Me.lblCliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCliente.Location = New System.Drawing.Point(277, 6)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(448, 13)
        Me.lblCliente.TabIndex = 306
        Me.lblCliente.Text = "CLIENTE"
        '
        'ed_cliente
        '
        Me.ed_cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_cliente.Location = New System.Drawing.Point(194, 2)
        Me.ed_cliente.Name = "ed_cliente"
        Me.ed_cliente.Size = New System.Drawing.Size(80, 21)
        Me.ed_cliente.TabIndex = 304
        Me.ed_cliente.Tag = ""
        Me.ed_cliente.Text = "0"
        Me.ed_cliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labelCliente
        '
        Me.labelCliente.AutoSize = True
        Me.labelCliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelCliente.Location = New System.Drawing.Point(123, 6)
        Me.labelCliente.Name = "labelCliente"
        Me.labelCliente.Size = New System.Drawing.Size(56, 13)
        Me.labelCliente.TabIndex = 305
        Me.labelCliente.Tag = ""
        Me.labelCliente.Text = "Entidade"
        '
        'pnlCodigo
        '
        Me.pnlCodigo.Controls.Add(Me.ed_codigo)
        Me.pnlCodigo.Controls.Add(Me.labelCodigo)
        Me.pnlCodigo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCodigo.Location = New System.Drawing.Point(0, 22)
        Me.pnlCodigo.Name = "pnlCodigo"
        Me.pnlCodigo.Size = New System.Drawing.Size(734, 39)
        Me.pnlCodigo.TabIndex = 355
        '
        'ed_codigo
        '
        Me.ed_codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_codigo.Location = New System.Drawing.Point(194, 17)
        Me.ed_codigo.Name = "ed_codigo"
        Me.ed_codigo.Size = New System.Drawing.Size(80, 21)
        Me.ed_codigo.TabIndex = 304
        Me.ed_codigo.Tag = ""
        Me.ed_codigo.Text = "0"
        Me.ed_codigo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labelCodigo
        '
        Me.labelCodigo.AutoSize = True
        Me.labelCodigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelCodigo.Location = New System.Drawing.Point(134, 21)
        Me.labelCodigo.Name = "labelCodigo"
        Me.labelCodigo.Size = New System.Drawing.Size(45, 13)
        Me.labelCodigo.TabIndex = 305
        Me.labelCodigo.Tag = ""
        Me.labelCodigo.Text = "Código"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 0)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(734, 22)
        Me.stb_Usuarios.TabIndex = 252
        Me.stb_Usuarios.Text = "StatusStrip1"
        '
        'ed_DtCadastro
        '
        Me.ed_DtCadastro.Name = "ed_DtCadastro"
        Me.ed_DtCadastro.Size = New System.Drawing.Size(94, 17)
        Me.ed_DtCadastro.Text = "Adicionado em: "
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
        Me.lbl_UsuarioAt.Size = New System.Drawing.Size(106, 13)
        Me.lbl_UsuarioAt.Text = "Usuário Atualizou"
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(734, 25)
        Me.bar_Menu.TabIndex = 252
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
        'frmAcertoFinanceiroTitulos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(734, 365)
        Me.Controls.Add(Me.pnlPrincipal)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAcertoFinanceiroTitulos"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "2"
        Me.Text = "Títulos a Receber"
        Me.pnlPrincipal.ResumeLayout(False)
        Me.pnlPrincipal.PerformLayout()
        Me.pnlValorSaldoTotal.ResumeLayout(False)
        Me.pnlValorSaldoTotal.PerformLayout()
        Me.pnlValorOutrasDeducoes.ResumeLayout(False)
        Me.pnlValorOutrasDeducoes.PerformLayout()
        Me.pnlValorOutrosAcrescimos.ResumeLayout(False)
        Me.pnlValorOutrosAcrescimos.PerformLayout()
        Me.pnlPercentualDesconto.ResumeLayout(False)
        Me.pnlPercentualDesconto.PerformLayout()
        Me.pnlValorDesconto.ResumeLayout(False)
        Me.pnlValorDesconto.PerformLayout()
        Me.pnlValorMulta.ResumeLayout(False)
        Me.pnlValorMulta.PerformLayout()
        Me.pnlValorJuros.ResumeLayout(False)
        Me.pnlValorJuros.PerformLayout()
        Me.pnlValorSaldo.ResumeLayout(False)
        Me.pnlValorSaldo.PerformLayout()
        Me.pnlValorParcela.ResumeLayout(False)
        Me.pnlValorParcela.PerformLayout()
        Me.pnlNumeroParcela.ResumeLayout(False)
        Me.pnlNumeroParcela.PerformLayout()
        Me.pnlCliente.ResumeLayout(False)
        Me.pnlCliente.PerformLayout()
        Me.pnlCodigo.ResumeLayout(False)
        Me.pnlCodigo.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlPrincipal As System.Windows.Forms.Panel
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txtValorOutrosAcrescimos As System.Windows.Forms.TextBox
    Friend WithEvents labelValorOutrosAcrescimos As System.Windows.Forms.Label
    Friend WithEvents pnlValorDesconto As System.Windows.Forms.Panel
    Friend WithEvents txtValorDesconto As System.Windows.Forms.TextBox
    Friend WithEvents labelValorDesconto As System.Windows.Forms.Label
    Friend WithEvents pnlValorMulta As System.Windows.Forms.Panel
    Friend WithEvents txtValorMulta As System.Windows.Forms.TextBox
    Friend WithEvents labelValorMulta As System.Windows.Forms.Label
    Friend WithEvents pnlValorJuros As System.Windows.Forms.Panel
    Friend WithEvents txtValorJuros As System.Windows.Forms.TextBox
    Friend WithEvents labelValorJuros As System.Windows.Forms.Label
    Friend WithEvents pnlValorSaldo As System.Windows.Forms.Panel
    Friend WithEvents ed_valorSaldo As System.Windows.Forms.TextBox
    Friend WithEvents labelValorSaldo As System.Windows.Forms.Label
    Friend WithEvents pnlValorOutrasDeducoes As System.Windows.Forms.Panel
    Friend WithEvents txtValorOutrasDeducoes As System.Windows.Forms.TextBox
    Friend WithEvents labelValorOutrasDeducoes As System.Windows.Forms.Label
    Friend WithEvents pnlValorOutrosAcrescimos As System.Windows.Forms.Panel
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlValorSaldoTotal As System.Windows.Forms.Panel
    Friend WithEvents ed_valorSaldoTotal As System.Windows.Forms.TextBox
    Friend WithEvents labelValorSaldoTotal As System.Windows.Forms.Label
    Friend WithEvents pnlPercentualDesconto As System.Windows.Forms.Panel
    Friend WithEvents txtPercentualDesconto As System.Windows.Forms.TextBox
    Friend WithEvents labelPercentualDesconto As System.Windows.Forms.Label
    Friend WithEvents pnlValorParcela As System.Windows.Forms.Panel
    Friend WithEvents ed_valorParcela As System.Windows.Forms.TextBox
    Friend WithEvents labelValorParcela As System.Windows.Forms.Label
    Friend WithEvents pnlNumeroParcela As System.Windows.Forms.Panel
    Friend WithEvents ed_numeroParcela As System.Windows.Forms.TextBox
    Friend WithEvents labelNumeroParcela As System.Windows.Forms.Label
    Friend WithEvents pnlCliente As System.Windows.Forms.Panel
    Friend WithEvents ed_cliente As System.Windows.Forms.TextBox
    Friend WithEvents labelCliente As System.Windows.Forms.Label
    Friend WithEvents pnlCodigo As System.Windows.Forms.Panel
    Friend WithEvents ed_codigo As System.Windows.Forms.TextBox
    Friend WithEvents labelCodigo As System.Windows.Forms.Label
    Friend WithEvents lblCliente As System.Windows.Forms.Label
End Class
