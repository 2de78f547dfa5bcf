<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAcertoFinanceiroChequesReceber
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAcertoFinanceiroChequesReceber))
    Me.pnlPrincipal = New System.Windows.Forms.Panel()
    Me.pnlValorSaldoTotal = New System.Windows.Forms.Panel()
    Me.ed_valorSaldoTotal = New System.Windows.Forms.TextBox()
    Me.labelValorSaldoTotal = New System.Windows.Forms.Label()
    Me.pnlValorMulta = New System.Windows.Forms.Panel()
    Me.txtValorMulta = New System.Windows.Forms.TextBox()
    Me.labelValorMulta = New System.Windows.Forms.Label()
    Me.pnlValorJuros = New System.Windows.Forms.Panel()
    Me.txtValorJuros = New System.Windows.Forms.TextBox()
    Me.labelValorJuros = New System.Windows.Forms.Label()
    Me.pnlValorCheque = New System.Windows.Forms.Panel()
    Me.ed_valorCheque = New System.Windows.Forms.TextBox()
    Me.labelValorCheque = New System.Windows.Forms.Label()
    Me.pnlNumeroCheque = New System.Windows.Forms.Panel()
    Me.ed_numeroCheque = New System.Windows.Forms.TextBox()
    Me.labelNumeroCheque = New System.Windows.Forms.Label()
    Me.pnlBacen = New System.Windows.Forms.Panel()
    Me.lblBacen = New System.Windows.Forms.Label()
    Me.ed_bacen = New System.Windows.Forms.TextBox()
    Me.labelBacen = New System.Windows.Forms.Label()
    Me.pnlCliente = New System.Windows.Forms.Panel()
    Me.lblCliente = New System.Windows.Forms.Label()
    Me.ed_cliente = New System.Windows.Forms.TextBox()
    Me.labelCliente = New System.Windows.Forms.Label()
    Me.pnlOperacao = New System.Windows.Forms.Panel()
    Me.txtOperacao = New System.Windows.Forms.TextBox()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.btnOperacao = New System.Windows.Forms.Button()
    Me.lblOperacao = New System.Windows.Forms.Label()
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
    Me.pnlValorMulta.SuspendLayout()
    Me.pnlValorJuros.SuspendLayout()
    Me.pnlValorCheque.SuspendLayout()
    Me.pnlNumeroCheque.SuspendLayout()
    Me.pnlBacen.SuspendLayout()
    Me.pnlCliente.SuspendLayout()
    Me.pnlOperacao.SuspendLayout()
    Me.pnlCodigo.SuspendLayout()
    Me.stb_Usuarios.SuspendLayout()
    Me.bar_Menu.SuspendLayout()
    Me.SuspendLayout()
    '
    'pnlPrincipal
    '
    Me.pnlPrincipal.AutoSize = True
    Me.pnlPrincipal.Controls.Add(Me.pnlValorSaldoTotal)
    Me.pnlPrincipal.Controls.Add(Me.pnlValorMulta)
    Me.pnlPrincipal.Controls.Add(Me.pnlValorJuros)
    Me.pnlPrincipal.Controls.Add(Me.pnlValorCheque)
    Me.pnlPrincipal.Controls.Add(Me.pnlNumeroCheque)
    Me.pnlPrincipal.Controls.Add(Me.pnlBacen)
    Me.pnlPrincipal.Controls.Add(Me.pnlCliente)
    Me.pnlPrincipal.Controls.Add(Me.pnlOperacao)
    Me.pnlPrincipal.Controls.Add(Me.pnlCodigo)
    Me.pnlPrincipal.Controls.Add(Me.stb_Usuarios)
    Me.pnlPrincipal.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnlPrincipal.Location = New System.Drawing.Point(0, 25)
    Me.pnlPrincipal.Name = "pnlPrincipal"
    Me.pnlPrincipal.Padding = New System.Windows.Forms.Padding(0, 0, 0, 15)
    Me.pnlPrincipal.Size = New System.Drawing.Size(734, 268)
    Me.pnlPrincipal.TabIndex = 251
    '
    'pnlValorSaldoTotal
    '
    Me.pnlValorSaldoTotal.Controls.Add(Me.ed_valorSaldoTotal)
    Me.pnlValorSaldoTotal.Controls.Add(Me.labelValorSaldoTotal)
    Me.pnlValorSaldoTotal.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnlValorSaldoTotal.Location = New System.Drawing.Point(0, 229)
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
    'pnlValorMulta
    '
    Me.pnlValorMulta.Controls.Add(Me.txtValorMulta)
    Me.pnlValorMulta.Controls.Add(Me.labelValorMulta)
    Me.pnlValorMulta.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnlValorMulta.Location = New System.Drawing.Point(0, 205)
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
    Me.pnlValorJuros.Location = New System.Drawing.Point(0, 181)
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
    'pnlValorCheque
    '
    Me.pnlValorCheque.Controls.Add(Me.ed_valorCheque)
    Me.pnlValorCheque.Controls.Add(Me.labelValorCheque)
    Me.pnlValorCheque.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnlValorCheque.Location = New System.Drawing.Point(0, 157)
    Me.pnlValorCheque.Name = "pnlValorCheque"
    Me.pnlValorCheque.Size = New System.Drawing.Size(734, 24)
    Me.pnlValorCheque.TabIndex = 339
    '
    'ed_valorCheque
    '
    Me.ed_valorCheque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_valorCheque.Location = New System.Drawing.Point(194, 2)
    Me.ed_valorCheque.Name = "ed_valorCheque"
    Me.ed_valorCheque.Size = New System.Drawing.Size(80, 21)
    Me.ed_valorCheque.TabIndex = 295
    Me.ed_valorCheque.Text = "0,00"
    Me.ed_valorCheque.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'labelValorCheque
    '
    Me.labelValorCheque.AutoSize = True
    Me.labelValorCheque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.labelValorCheque.Location = New System.Drawing.Point(98, 6)
    Me.labelValorCheque.Name = "labelValorCheque"
    Me.labelValorCheque.Size = New System.Drawing.Size(81, 13)
    Me.labelValorCheque.TabIndex = 296
    Me.labelValorCheque.Text = "Valor Cheque"
    '
    'pnlNumeroCheque
    '
    Me.pnlNumeroCheque.Controls.Add(Me.ed_numeroCheque)
    Me.pnlNumeroCheque.Controls.Add(Me.labelNumeroCheque)
    Me.pnlNumeroCheque.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnlNumeroCheque.Location = New System.Drawing.Point(0, 133)
    Me.pnlNumeroCheque.Name = "pnlNumeroCheque"
    Me.pnlNumeroCheque.Size = New System.Drawing.Size(734, 24)
    Me.pnlNumeroCheque.TabIndex = 357
    '
    'ed_numeroCheque
    '
    Me.ed_numeroCheque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_numeroCheque.Location = New System.Drawing.Point(194, 2)
    Me.ed_numeroCheque.Name = "ed_numeroCheque"
    Me.ed_numeroCheque.Size = New System.Drawing.Size(80, 21)
    Me.ed_numeroCheque.TabIndex = 304
    Me.ed_numeroCheque.Tag = ""
    Me.ed_numeroCheque.Text = "0"
    Me.ed_numeroCheque.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'labelNumeroCheque
    '
    Me.labelNumeroCheque.AutoSize = True
    Me.labelNumeroCheque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.labelNumeroCheque.Location = New System.Drawing.Point(83, 6)
    Me.labelNumeroCheque.Name = "labelNumeroCheque"
    Me.labelNumeroCheque.Size = New System.Drawing.Size(96, 13)
    Me.labelNumeroCheque.TabIndex = 305
    Me.labelNumeroCheque.Tag = ""
    Me.labelNumeroCheque.Text = "Número Cheque"
    '
    'pnlBacen
    '
    Me.pnlBacen.Controls.Add(Me.lblBacen)
    Me.pnlBacen.Controls.Add(Me.ed_bacen)
    Me.pnlBacen.Controls.Add(Me.labelBacen)
    Me.pnlBacen.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnlBacen.Location = New System.Drawing.Point(0, 109)
    Me.pnlBacen.Name = "pnlBacen"
    Me.pnlBacen.Size = New System.Drawing.Size(734, 24)
    Me.pnlBacen.TabIndex = 360
    '
    'lblBacen
    '
    Me.lblBacen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblBacen.Location = New System.Drawing.Point(277, 6)
    Me.lblBacen.Name = "lblBacen"
    Me.lblBacen.Size = New System.Drawing.Size(448, 13)
    Me.lblBacen.TabIndex = 306
    Me.lblBacen.Text = "BACEN"
    '
    'ed_bacen
    '
    Me.ed_bacen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_bacen.Location = New System.Drawing.Point(194, 2)
    Me.ed_bacen.Name = "ed_bacen"
    Me.ed_bacen.Size = New System.Drawing.Size(80, 21)
    Me.ed_bacen.TabIndex = 304
    Me.ed_bacen.Tag = ""
    Me.ed_bacen.Text = "0"
    Me.ed_bacen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'labelBacen
    '
    Me.labelBacen.AutoSize = True
    Me.labelBacen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.labelBacen.Location = New System.Drawing.Point(138, 6)
    Me.labelBacen.Name = "labelBacen"
    Me.labelBacen.Size = New System.Drawing.Size(41, 13)
    Me.labelBacen.TabIndex = 305
    Me.labelBacen.Tag = ""
    Me.labelBacen.Text = "Bacen"
    '
    'pnlCliente
    '
    Me.pnlCliente.Controls.Add(Me.lblCliente)
    Me.pnlCliente.Controls.Add(Me.ed_cliente)
    Me.pnlCliente.Controls.Add(Me.labelCliente)
    Me.pnlCliente.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnlCliente.Location = New System.Drawing.Point(0, 85)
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
    Me.labelCliente.Location = New System.Drawing.Point(133, 6)
    Me.labelCliente.Name = "labelCliente"
    Me.labelCliente.Size = New System.Drawing.Size(46, 13)
    Me.labelCliente.TabIndex = 305
    Me.labelCliente.Tag = ""
    Me.labelCliente.Text = "Cliente"
    '
    'pnlOperacao
    '
    Me.pnlOperacao.Controls.Add(Me.txtOperacao)
    Me.pnlOperacao.Controls.Add(Me.Label7)
    Me.pnlOperacao.Controls.Add(Me.btnOperacao)
    Me.pnlOperacao.Controls.Add(Me.lblOperacao)
    Me.pnlOperacao.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnlOperacao.Location = New System.Drawing.Point(0, 61)
    Me.pnlOperacao.Name = "pnlOperacao"
    Me.pnlOperacao.Size = New System.Drawing.Size(734, 24)
    Me.pnlOperacao.TabIndex = 351
    '
    'txtOperacao
    '
    Me.txtOperacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtOperacao.Location = New System.Drawing.Point(194, 2)
    Me.txtOperacao.Name = "txtOperacao"
    Me.txtOperacao.Size = New System.Drawing.Size(80, 21)
    Me.txtOperacao.TabIndex = 96
    Me.txtOperacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label7
    '
    Me.Label7.AutoSize = True
    Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label7.Location = New System.Drawing.Point(118, 6)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(61, 13)
    Me.Label7.TabIndex = 98
    Me.Label7.Text = "Operação"
    '
    'btnOperacao
    '
    Me.btnOperacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnOperacao.Location = New System.Drawing.Point(275, 1)
    Me.btnOperacao.Name = "btnOperacao"
    Me.btnOperacao.Size = New System.Drawing.Size(25, 23)
    Me.btnOperacao.TabIndex = 97
    Me.btnOperacao.TabStop = False
    Me.btnOperacao.Text = "..."
    Me.btnOperacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btnOperacao.UseVisualStyleBackColor = True
    '
    'lblOperacao
    '
    Me.lblOperacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblOperacao.Location = New System.Drawing.Point(303, 6)
    Me.lblOperacao.Name = "lblOperacao"
    Me.lblOperacao.Size = New System.Drawing.Size(160, 13)
    Me.lblOperacao.TabIndex = 99
    Me.lblOperacao.Text = "Operação"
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
    Me.bar_Menu.TabIndex = 360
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
    'frmAcertoFinanceiroChequesReceber
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.AutoSize = True
    Me.ClientSize = New System.Drawing.Size(734, 278)
    Me.Controls.Add(Me.pnlPrincipal)
    Me.Controls.Add(Me.bar_Menu)
    Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.KeyPreview = True
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmAcertoFinanceiroChequesReceber"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Tag = "2"
    Me.Text = "Cheques a Receber"
    Me.pnlPrincipal.ResumeLayout(False)
    Me.pnlPrincipal.PerformLayout()
    Me.pnlValorSaldoTotal.ResumeLayout(False)
    Me.pnlValorSaldoTotal.PerformLayout()
    Me.pnlValorMulta.ResumeLayout(False)
    Me.pnlValorMulta.PerformLayout()
    Me.pnlValorJuros.ResumeLayout(False)
    Me.pnlValorJuros.PerformLayout()
    Me.pnlValorCheque.ResumeLayout(False)
    Me.pnlValorCheque.PerformLayout()
    Me.pnlNumeroCheque.ResumeLayout(False)
    Me.pnlNumeroCheque.PerformLayout()
    Me.pnlBacen.ResumeLayout(False)
    Me.pnlBacen.PerformLayout()
    Me.pnlCliente.ResumeLayout(False)
    Me.pnlCliente.PerformLayout()
    Me.pnlOperacao.ResumeLayout(False)
    Me.pnlOperacao.PerformLayout()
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
    Friend WithEvents pnlValorMulta As System.Windows.Forms.Panel
    Friend WithEvents txtValorMulta As System.Windows.Forms.TextBox
    Friend WithEvents labelValorMulta As System.Windows.Forms.Label
    Friend WithEvents pnlValorJuros As System.Windows.Forms.Panel
    Friend WithEvents txtValorJuros As System.Windows.Forms.TextBox
    Friend WithEvents labelValorJuros As System.Windows.Forms.Label
    Friend WithEvents pnlValorCheque As System.Windows.Forms.Panel
    Friend WithEvents ed_valorCheque As System.Windows.Forms.TextBox
    Friend WithEvents labelValorCheque As System.Windows.Forms.Label
    Friend WithEvents pnlValorSaldoTotal As System.Windows.Forms.Panel
    Friend WithEvents ed_valorSaldoTotal As System.Windows.Forms.TextBox
    Friend WithEvents labelValorSaldoTotal As System.Windows.Forms.Label
    Friend WithEvents pnlNumeroCheque As System.Windows.Forms.Panel
    Friend WithEvents ed_numeroCheque As System.Windows.Forms.TextBox
    Friend WithEvents labelNumeroCheque As System.Windows.Forms.Label
    Friend WithEvents pnlCliente As System.Windows.Forms.Panel
    Friend WithEvents ed_cliente As System.Windows.Forms.TextBox
    Friend WithEvents labelCliente As System.Windows.Forms.Label
    Friend WithEvents pnlCodigo As System.Windows.Forms.Panel
    Friend WithEvents ed_codigo As System.Windows.Forms.TextBox
    Friend WithEvents labelCodigo As System.Windows.Forms.Label
    Friend WithEvents lblCliente As System.Windows.Forms.Label
    Friend WithEvents pnlBacen As System.Windows.Forms.Panel
    Friend WithEvents lblBacen As System.Windows.Forms.Label
    Friend WithEvents ed_bacen As System.Windows.Forms.TextBox
    Friend WithEvents labelBacen As System.Windows.Forms.Label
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
    Friend WithEvents pnlOperacao As System.Windows.Forms.Panel
    Friend WithEvents txtOperacao As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnOperacao As System.Windows.Forms.Button
    Friend WithEvents lblOperacao As System.Windows.Forms.Label
End Class
