Partial Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

    'Observação: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()

        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(6, 6)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(108, 13)
        Me.Label50.TabIndex = 251
        Me.Label50.Tag = ""
        Me.Label50.Text = "Endereço de Entrega"

        Me.pnl_Frete.Controls.Add(Me.txt_Frete)
        Me.pnl_Frete.Controls.Add(Me.Label10)
        Me.pnl_Frete.Controls.Add(Me.btn_Frete)
        Me.pnl_Frete.Controls.Add(Me.lbl_Frete)
        Me.pnl_Frete.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Frete.Location = New System.Drawing.Point(0, 168)
        Me.pnl_Frete.Name = "pnl_Frete"
        Me.pnl_Frete.Size = New System.Drawing.Size(435, 24)
        Me.pnl_Frete.TabIndex = 8

        Me.txt_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Frete.Location = New System.Drawing.Point(123, 2)
        Me.txt_Frete.Name = "txt_Frete"
        Me.txt_Frete.Size = New System.Drawing.Size(60, 21)
        Me.txt_Frete.TabIndex = 31
        Me.txt_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Center

        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(76, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 13)
        Me.Label10.TabIndex = 34
        Me.Label10.Text = "FRETE"

        Me.btn_Frete.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Frete.Location = New System.Drawing.Point(184, 1)
        Me.btn_Frete.Name = "btn_Frete"
        Me.btn_Frete.Size = New System.Drawing.Size(25, 23)
        Me.btn_Frete.TabIndex = 32
        Me.btn_Frete.TabStop = False
        Me.btn_Frete.Text = "..."
        Me.btn_Frete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Frete.UseVisualStyleBackColor = True

        Me.lbl_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Frete.Location = New System.Drawing.Point(212, 6)
        Me.lbl_Frete.Name = "lbl_Frete"
        Me.lbl_Frete.Size = New System.Drawing.Size(200, 13)
        Me.lbl_Frete.TabIndex = 33
        Me.lbl_Frete.Text = "FRETE"

        Me.pnl_Carteira.Controls.Add(Me.lkb_Carteira)
        Me.pnl_Carteira.Controls.Add(Me.lbl_Carteira)
        Me.pnl_Carteira.Controls.Add(Me.btn_Carteira)
        Me.pnl_Carteira.Controls.Add(Me.txt_Carteira)
        Me.pnl_Carteira.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Carteira.Location = New System.Drawing.Point(0, 144)
        Me.pnl_Carteira.Name = "pnl_Carteira"
        Me.pnl_Carteira.Size = New System.Drawing.Size(435, 24)
        Me.pnl_Carteira.TabIndex = 7

        Me.lkb_Carteira.AutoSize = True
        Me.lkb_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Carteira.LinkColor = System.Drawing.Color.Black
        Me.lkb_Carteira.Location = New System.Drawing.Point(52, 6)
        Me.lkb_Carteira.Name = "lkb_Carteira"
        Me.lkb_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lkb_Carteira.TabIndex = 296
        Me.lkb_Carteira.TabStop = True
        Me.lkb_Carteira.Text = "CARTEIRA"

        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(212, 6)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(200, 13)
        Me.lbl_Carteira.TabIndex = 293
        Me.lbl_Carteira.Tag = ""
        Me.lbl_Carteira.Text = "CARTEIRA"

        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(184, 1)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 295
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Tag = ""
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True

        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(123, 2)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 294
        Me.txt_Carteira.Tag = ""
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center

        Me.pnl_Forma_Pagamento.Controls.Add(Me.btnFormasMultiplasPagamento)
        Me.pnl_Forma_Pagamento.Controls.Add(Me.lkb_Forma_Pagamento)
        Me.pnl_Forma_Pagamento.Controls.Add(Me.txt_FrPagto)
        Me.pnl_Forma_Pagamento.Controls.Add(Me.lbl_FrPagto)
        Me.pnl_Forma_Pagamento.Controls.Add(Me.btn_FrPagto)
        Me.pnl_Forma_Pagamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Forma_Pagamento.Location = New System.Drawing.Point(0, 120)
        Me.pnl_Forma_Pagamento.Name = "pnl_Forma_Pagamento"
        Me.pnl_Forma_Pagamento.Size = New System.Drawing.Size(435, 24)
        Me.pnl_Forma_Pagamento.TabIndex = 6

        Me.btnFormasMultiplasPagamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFormasMultiplasPagamento.Location = New System.Drawing.Point(209, 1)
        Me.btnFormasMultiplasPagamento.Name = "btnFormasMultiplasPagamento"
        Me.btnFormasMultiplasPagamento.Size = New System.Drawing.Size(25, 23)
        Me.btnFormasMultiplasPagamento.TabIndex = 296
        Me.btnFormasMultiplasPagamento.TabStop = False
        Me.btnFormasMultiplasPagamento.Tag = ""
        Me.btnFormasMultiplasPagamento.Text = "..."
        Me.btnFormasMultiplasPagamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFormasMultiplasPagamento.UseVisualStyleBackColor = True

        Me.lkb_Forma_Pagamento.AutoSize = True
        Me.lkb_Forma_Pagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Forma_Pagamento.LinkColor = System.Drawing.Color.Black
        Me.lkb_Forma_Pagamento.Location = New System.Drawing.Point(20, 6)
        Me.lkb_Forma_Pagamento.Name = "lkb_Forma_Pagamento"
        Me.lkb_Forma_Pagamento.Size = New System.Drawing.Size(96, 13)
        Me.lkb_Forma_Pagamento.TabIndex = 295
        Me.lkb_Forma_Pagamento.TabStop = True
        Me.lkb_Forma_Pagamento.Text = "FR. PAGAMENTO"

        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(123, 2)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 292
        Me.txt_FrPagto.Tag = ""
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center

        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(234, 6)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(200, 13)
        Me.lbl_FrPagto.TabIndex = 294
        Me.lbl_FrPagto.Tag = ""
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"

        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(184, 1)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 293
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Tag = ""
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True

        Me.pnl_Vendedor.Controls.Add(Me.lkb_Vendedor)
        Me.pnl_Vendedor.Controls.Add(Me.btn_Vendedor)
        Me.pnl_Vendedor.Controls.Add(Me.lbl_Vendedor)
        Me.pnl_Vendedor.Controls.Add(Me.txt_Vendedor)
        Me.pnl_Vendedor.Controls.Add(Me.lbkSaldoVendedor)
        Me.pnl_Vendedor.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Vendedor.Location = New System.Drawing.Point(0, 96)
        Me.pnl_Vendedor.Name = "pnl_Vendedor"
        Me.pnl_Vendedor.Size = New System.Drawing.Size(435, 24)
        Me.pnl_Vendedor.TabIndex = 5

        Me.lkb_Vendedor.AutoSize = True
        Me.lkb_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Vendedor.LinkColor = System.Drawing.Color.Black
        Me.lkb_Vendedor.Location = New System.Drawing.Point(51, 5)
        Me.lkb_Vendedor.Name = "lkb_Vendedor"
        Me.lkb_Vendedor.Size = New System.Drawing.Size(65, 13)
        Me.lkb_Vendedor.TabIndex = 294
        Me.lkb_Vendedor.TabStop = True
        Me.lkb_Vendedor.Text = "VENDEDOR"

        Me.btn_Vendedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendedor.Location = New System.Drawing.Point(184, 1)
        Me.btn_Vendedor.Name = "btn_Vendedor"
        Me.btn_Vendedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendedor.TabIndex = 292
        Me.btn_Vendedor.Text = "..."
        Me.btn_Vendedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendedor.UseVisualStyleBackColor = True

        Me.lbl_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor.Location = New System.Drawing.Point(212, 6)
        Me.lbl_Vendedor.Name = "lbl_Vendedor"
        Me.lbl_Vendedor.Size = New System.Drawing.Size(200, 13)
        Me.lbl_Vendedor.TabIndex = 293
        Me.lbl_Vendedor.Text = "VENDEDOR"

        Me.txt_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor.Location = New System.Drawing.Point(123, 2)
        Me.txt_Vendedor.Name = "txt_Vendedor"
        Me.txt_Vendedor.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendedor.TabIndex = 291
        Me.txt_Vendedor.Tag = ""
        Me.txt_Vendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center

        Me.lbkSaldoVendedor.AutoSize = True
        Me.lbkSaldoVendedor.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lbkSaldoVendedor.ForeColor = System.Drawing.Color.Green
        Me.lbkSaldoVendedor.Location = New System.Drawing.Point(33, 2)
        Me.lbkSaldoVendedor.Name = "lbkSaldoVendedor"
        Me.lbkSaldoVendedor.Size = New System.Drawing.Size(27, 18)
        Me.lbkSaldoVendedor.TabIndex = 302
        Me.lbkSaldoVendedor.Text = "🔴"
        Me.lbkSaldoVendedor.Visible = False

        Me.pnl_Tipo_Orcamento.Controls.Add(Me.lkb_Tipo_Orcamento)
        Me.pnl_Tipo_Orcamento.Controls.Add(Me.txt_Tipo_Orcamento)
        Me.pnl_Tipo_Orcamento.Controls.Add(Me.lbl_Tipo_Orcamento)
        Me.pnl_Tipo_Orcamento.Controls.Add(Me.btn_Tipo_Orcamento)
        Me.pnl_Tipo_Orcamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tipo_Orcamento.Location = New System.Drawing.Point(0, 72)
        Me.pnl_Tipo_Orcamento.Name = "pnl_Tipo_Orcamento"
        Me.pnl_Tipo_Orcamento.Size = New System.Drawing.Size(435, 24)
        Me.pnl_Tipo_Orcamento.TabIndex = 4
        Me.pnl_Tipo_Orcamento.Tag = "tag_Tipo_Orcamento"

        Me.lkb_Tipo_Orcamento.AutoSize = True
        Me.lkb_Tipo_Orcamento.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Tipo_Orcamento.LinkColor = System.Drawing.Color.Black
        Me.lkb_Tipo_Orcamento.Location = New System.Drawing.Point(18, 6)
        Me.lkb_Tipo_Orcamento.Name = "lkb_Tipo_Orcamento"
        Me.lkb_Tipo_Orcamento.Size = New System.Drawing.Size(98, 13)
        Me.lkb_Tipo_Orcamento.TabIndex = 293
        Me.lkb_Tipo_Orcamento.TabStop = True
        Me.lkb_Tipo_Orcamento.Tag = "tag_Tipo_Orcamento"
        Me.lkb_Tipo_Orcamento.Text = "TIPO ORÇAMENTO"

        Me.txt_Tipo_Orcamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Orcamento.Location = New System.Drawing.Point(123, 2)
        Me.txt_Tipo_Orcamento.Name = "txt_Tipo_Orcamento"
        Me.txt_Tipo_Orcamento.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_Orcamento.TabIndex = 290
        Me.txt_Tipo_Orcamento.Tag = "tag_Tipo_Orcamento"
        Me.txt_Tipo_Orcamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center

        Me.lbl_Tipo_Orcamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo_Orcamento.Location = New System.Drawing.Point(212, 6)
        Me.lbl_Tipo_Orcamento.Name = "lbl_Tipo_Orcamento"
        Me.lbl_Tipo_Orcamento.Size = New System.Drawing.Size(198, 13)
        Me.lbl_Tipo_Orcamento.TabIndex = 292
        Me.lbl_Tipo_Orcamento.Text = "TIPO ORCAMENTO"

        Me.btn_Tipo_Orcamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_Orcamento.Location = New System.Drawing.Point(184, 1)
        Me.btn_Tipo_Orcamento.Name = "btn_Tipo_Orcamento"
        Me.btn_Tipo_Orcamento.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo_Orcamento.TabIndex = 291
        Me.btn_Tipo_Orcamento.TabStop = False
        Me.btn_Tipo_Orcamento.Tag = "tag_Tipo_Orcamento"
        Me.btn_Tipo_Orcamento.Text = "..."
        Me.btn_Tipo_Orcamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo_Orcamento.UseVisualStyleBackColor = True

        Me.pnl_Cliente.Controls.Add(Me.txtNomeClienteTemp)
        Me.pnl_Cliente.Controls.Add(Me.lkb_Cliente)
        Me.pnl_Cliente.Controls.Add(Me.txt_Cliente)
        Me.pnl_Cliente.Controls.Add(Me.btn_Cliente)
        Me.pnl_Cliente.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cliente.Location = New System.Drawing.Point(0, 48)
        Me.pnl_Cliente.Name = "pnl_Cliente"
        Me.pnl_Cliente.Size = New System.Drawing.Size(435, 24)
        Me.pnl_Cliente.TabIndex = 3

        Me.txtNomeClienteTemp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNomeClienteTemp.Location = New System.Drawing.Point(214, 2)
        Me.txtNomeClienteTemp.Name = "txtNomeClienteTemp"
        Me.txtNomeClienteTemp.Size = New System.Drawing.Size(215, 21)
        Me.txtNomeClienteTemp.TabIndex = 274
        Me.txtNomeClienteTemp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center

        Me.lkb_Cliente.AutoSize = True
        Me.lkb_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Cliente.LinkColor = System.Drawing.Color.Black
        Me.lkb_Cliente.Location = New System.Drawing.Point(65, 6)
        Me.lkb_Cliente.Name = "lkb_Cliente"
        Me.lkb_Cliente.Size = New System.Drawing.Size(51, 13)
        Me.lkb_Cliente.TabIndex = 273
        Me.lkb_Cliente.TabStop = True
        Me.lkb_Cliente.Text = "CLIENTE"

        Me.txt_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cliente.Location = New System.Drawing.Point(123, 2)
        Me.txt_Cliente.Name = "txt_Cliente"
        Me.txt_Cliente.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cliente.TabIndex = 270
        Me.txt_Cliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center

        Me.btn_Cliente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cliente.Location = New System.Drawing.Point(184, 1)
        Me.btn_Cliente.Name = "btn_Cliente"
        Me.btn_Cliente.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cliente.TabIndex = 271
        Me.btn_Cliente.TabStop = False
        Me.btn_Cliente.Text = "..."
        Me.btn_Cliente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cliente.UseVisualStyleBackColor = True

        Me.pnl_Status.Controls.Add(Me.lbl_Status)
        Me.pnl_Status.Controls.Add(Me.Label24)
        Me.pnl_Status.Controls.Add(Me.lbl_Cod)
        Me.pnl_Status.Controls.Add(Me.ed_Status)
        Me.pnl_Status.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Status.Location = New System.Drawing.Point(0, 24)
        Me.pnl_Status.Name = "pnl_Status"
        Me.pnl_Status.Size = New System.Drawing.Size(435, 24)
        Me.pnl_Status.TabIndex = 2

        Me.lbl_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Status.Location = New System.Drawing.Point(186, 6)
        Me.lbl_Status.Name = "lbl_Status"
        Me.lbl_Status.Size = New System.Drawing.Size(200, 13)
        Me.lbl_Status.TabIndex = 232
        Me.lbl_Status.Text = "STATUS"


        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(65, 6)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(51, 13)
        Me.Label24.TabIndex = 234
        Me.Label24.Text = "STATUS"


        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(387, 7)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 7
        Me.lbl_Cod.Text = "00000"
        Me.lbl_Cod.Visible = False

        Me.ed_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Status.Location = New System.Drawing.Point(123, 2)
        Me.ed_Status.Name = "ed_Status"
        Me.ed_Status.Size = New System.Drawing.Size(60, 21)
        Me.ed_Status.TabIndex = 233
        Me.ed_Status.TextAlign = System.Windows.Forms.HorizontalAlignment.Center

        Me.pnl_Lancamento_DtEmissao.Controls.Add(Me.pnl_DtEmissao)
        Me.pnl_Lancamento_DtEmissao.Controls.Add(Me.pnl_Lancamento)
        Me.pnl_Lancamento_DtEmissao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Lancamento_DtEmissao.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Lancamento_DtEmissao.Name = "pnl_Lancamento_DtEmissao"
        Me.pnl_Lancamento_DtEmissao.Size = New System.Drawing.Size(435, 24)
        Me.pnl_Lancamento_DtEmissao.TabIndex = 1

        Me.pnl_DtEmissao.Controls.Add(Me.Label15)
        Me.pnl_DtEmissao.Controls.Add(Me.txt_DtEmissao)
        Me.pnl_DtEmissao.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnl_DtEmissao.Location = New System.Drawing.Point(229, 0)
        Me.pnl_DtEmissao.Name = "pnl_DtEmissao"
        Me.pnl_DtEmissao.Size = New System.Drawing.Size(221, 24)
        Me.pnl_DtEmissao.TabIndex = 12

        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(19, 6)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(92, 13)
        Me.Label15.TabIndex = 5
        Me.Label15.Text = "DATA EMISSÃO"

        Me.txt_DtEmissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao.Location = New System.Drawing.Point(117, 2)
        Me.txt_DtEmissao.Name = "txt_DtEmissao"
        Me.txt_DtEmissao.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtEmissao.TabIndex = 6
        Me.txt_DtEmissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center

        Me.pnl_Lancamento.Controls.Add(Me.txt_Codigo)
        Me.pnl_Lancamento.Controls.Add(Me.Label1)
        Me.pnl_Lancamento.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnl_Lancamento.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Lancamento.Name = "pnl_Lancamento"
        Me.pnl_Lancamento.Size = New System.Drawing.Size(229, 24)
        Me.pnl_Lancamento.TabIndex = 11

        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(123, 2)
        Me.txt_Codigo.MaxLength = 9
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 5

        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(35, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "LANÇAMENTO"

        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt, Me.ToolStripStatusLabel1, Me.lbl_Usuarios_Autorizacoes, Me.lab_UsuarioAutorizou_Credito, Me.ed_UsuarioAutorizou_Credito, Me.lbl_UsuarioAutorizou_Credito})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 0)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1442, 22)
        Me.stb_Usuarios.TabIndex = 1
        Me.stb_Usuarios.Text = "StatusStrip1"

        Me.ed_DtCadastro.Name = "ed_DtCadastro"
        Me.ed_DtCadastro.Size = New System.Drawing.Size(93, 17)
        Me.ed_DtCadastro.Text = "Cadastrado em: "

        Me.lbl_DtCadastro.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lbl_DtCadastro.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.lbl_DtCadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtCadastro.Name = "lbl_DtCadastro"
        Me.lbl_DtCadastro.Size = New System.Drawing.Size(130, 17)
        Me.lbl_DtCadastro.Text = "99/99/9999 00:00:00"
        Me.lbl_DtCadastro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft

        Me.ed_Usuario_Cadastro.Name = "ed_Usuario_Cadastro"
        Me.ed_Usuario_Cadastro.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Cadastro.Text = " por "

        Me.lbl_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Usuario.Name = "lbl_Usuario"
        Me.lbl_Usuario.Size = New System.Drawing.Size(111, 17)
        Me.lbl_Usuario.Text = "Usuário Cadastrou"

        Me.ed_DtAtualizacao.Name = "ed_DtAtualizacao"
        Me.ed_DtAtualizacao.Size = New System.Drawing.Size(92, 17)
        Me.ed_DtAtualizacao.Text = " Atualizado em: "

        Me.lbl_DtAtualizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtAtualizacao.Name = "lbl_DtAtualizacao"
        Me.lbl_DtAtualizacao.Size = New System.Drawing.Size(140, 17)
        Me.lbl_DtAtualizacao.Text = "99/99/9999 00:00:0000"

        Me.ed_Usuario_Atualizou.Name = "ed_Usuario_Atualizou"
        Me.ed_Usuario_Atualizou.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Atualizou.Text = " por "

        Me.lbl_UsuarioAt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UsuarioAt.Name = "lbl_UsuarioAt"
        Me.lbl_UsuarioAt.Size = New System.Drawing.Size(106, 17)
        Me.lbl_UsuarioAt.Text = "Usuário Atualizou"

        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(16, 17)
        Me.ToolStripStatusLabel1.Text = " | "

        Me.lbl_Usuarios_Autorizacoes.AutoSize = False
        Me.lbl_Usuarios_Autorizacoes.Name = "lbl_Usuarios_Autorizacoes"
        Me.lbl_Usuarios_Autorizacoes.Size = New System.Drawing.Size(111, 17)
        Me.lbl_Usuarios_Autorizacoes.Visible = False

        Me.lab_UsuarioAutorizou_Credito.Name = "lab_UsuarioAutorizou_Credito"
        Me.lab_UsuarioAutorizou_Credito.Size = New System.Drawing.Size(68, 17)
        Me.lab_UsuarioAutorizou_Credito.Text = " Autorizado"

        Me.ed_UsuarioAutorizou_Credito.Name = "ed_UsuarioAutorizou_Credito"
        Me.ed_UsuarioAutorizou_Credito.Size = New System.Drawing.Size(31, 17)
        Me.ed_UsuarioAutorizou_Credito.Text = " por "

        Me.lbl_UsuarioAutorizou_Credito.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UsuarioAutorizou_Credito.Name = "lbl_UsuarioAutorizou_Credito"
        Me.lbl_UsuarioAutorizou_Credito.Size = New System.Drawing.Size(110, 17)
        Me.lbl_UsuarioAutorizou_Credito.Text = "Usuário Autorizou "

        Me.pnl_Dimensoes.Controls.Add(Me.lbl_NrAltura)
        Me.pnl_Dimensoes.Controls.Add(Me.lbl_NrLargura)
        Me.pnl_Dimensoes.Controls.Add(Me.lbl_NrMetro_Quadrado)
        Me.pnl_Dimensoes.Controls.Add(Me.lbl_NrMetro_Quadrado_Calculado)
        Me.pnl_Dimensoes.Location = New System.Drawing.Point(238, 51)
        Me.pnl_Dimensoes.Name = "pnl_Dimensoes"
        Me.pnl_Dimensoes.Size = New System.Drawing.Size(290, 24)
        Me.pnl_Dimensoes.TabIndex = 20

        Me.lbl_NrAltura.AutoSize = True
        Me.lbl_NrAltura.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NrAltura.Location = New System.Drawing.Point(7, 6)
        Me.lbl_NrAltura.Name = "lbl_NrAltura"
        Me.lbl_NrAltura.Size = New System.Drawing.Size(42, 13)
        Me.lbl_NrAltura.TabIndex = 271
        Me.lbl_NrAltura.Text = "00000"
        Me.lbl_NrAltura.Visible = False

        Me.lbl_NrLargura.AutoSize = True
        Me.lbl_NrLargura.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NrLargura.Location = New System.Drawing.Point(78, 6)
        Me.lbl_NrLargura.Name = "lbl_NrLargura"
        Me.lbl_NrLargura.Size = New System.Drawing.Size(42, 13)
        Me.lbl_NrLargura.TabIndex = 272
        Me.lbl_NrLargura.Text = "00000"
        Me.lbl_NrLargura.Visible = False

        Me.lbl_NrMetro_Quadrado.AutoSize = True
        Me.lbl_NrMetro_Quadrado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NrMetro_Quadrado.Location = New System.Drawing.Point(143, 6)
        Me.lbl_NrMetro_Quadrado.Name = "lbl_NrMetro_Quadrado"
        Me.lbl_NrMetro_Quadrado.Size = New System.Drawing.Size(42, 13)
        Me.lbl_NrMetro_Quadrado.TabIndex = 273
        Me.lbl_NrMetro_Quadrado.Text = "00000"
        Me.lbl_NrMetro_Quadrado.Visible = False

        Me.lbl_NrMetro_Quadrado_Calculado.AutoSize = True
        Me.lbl_NrMetro_Quadrado_Calculado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NrMetro_Quadrado_Calculado.Location = New System.Drawing.Point(206, 6)
        Me.lbl_NrMetro_Quadrado_Calculado.Name = "lbl_NrMetro_Quadrado_Calculado"
        Me.lbl_NrMetro_Quadrado_Calculado.Size = New System.Drawing.Size(42, 13)
        Me.lbl_NrMetro_Quadrado_Calculado.TabIndex = 274
        Me.lbl_NrMetro_Quadrado_Calculado.Text = "00000"
        Me.lbl_NrMetro_Quadrado_Calculado.Visible = False

        Me.pnl_Tabela_Preco_Item.Controls.Add(Me.txt_OBS_Item)
        Me.pnl_Tabela_Preco_Item.Controls.Add(Me.lbl_Tabela_Preco_Nome)
        Me.pnl_Tabela_Preco_Item.Controls.Add(Me.lbl_ID)
        Me.pnl_Tabela_Preco_Item.Location = New System.Drawing.Point(3, 51)
        Me.pnl_Tabela_Preco_Item.Name = "pnl_Tabela_Preco_Item"
        Me.pnl_Tabela_Preco_Item.Size = New System.Drawing.Size(229, 24)
        Me.pnl_Tabela_Preco_Item.TabIndex = 18

        Me.txt_OBS_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS_Item.Location = New System.Drawing.Point(142, 3)
        Me.txt_OBS_Item.Name = "txt_OBS_Item"
        Me.txt_OBS_Item.Size = New System.Drawing.Size(85, 21)
        Me.txt_OBS_Item.TabIndex = 216
        Me.txt_OBS_Item.Visible = False

        Me.lbl_Tabela_Preco_Nome.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tabela_Preco_Nome.Location = New System.Drawing.Point(3, 6)
        Me.lbl_Tabela_Preco_Nome.Name = "lbl_Tabela_Preco_Nome"
        Me.lbl_Tabela_Preco_Nome.Size = New System.Drawing.Size(91, 13)
        Me.lbl_Tabela_Preco_Nome.TabIndex = 215
        Me.lbl_Tabela_Preco_Nome.Text = "TABELA PRECO"
        Me.lbl_Tabela_Preco_Nome.Visible = False

        Me.lbl_ID.AutoSize = True
        Me.lbl_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ID.Location = New System.Drawing.Point(97, 6)
        Me.lbl_ID.Name = "lbl_ID"
        Me.lbl_ID.Size = New System.Drawing.Size(42, 13)
        Me.lbl_ID.TabIndex = 214
        Me.lbl_ID.Text = "00000"
        Me.lbl_ID.Visible = False


        Me.pnl_PrComissao_Item.Controls.Add(Me.lab_PrComissao)
        Me.pnl_PrComissao_Item.Controls.Add(Me.txt_PrComissao)
        Me.pnl_PrComissao_Item.Location = New System.Drawing.Point(184, 26)
        Me.pnl_PrComissao_Item.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_PrComissao_Item.Name = "pnl_PrComissao_Item"
        Me.pnl_PrComissao_Item.Size = New System.Drawing.Size(179, 24)
        Me.pnl_PrComissao_Item.TabIndex = 18
        Me.pnl_PrComissao_Item.Tag = "tag_PrComissao_Item"

        Me.lab_PrComissao.AutoSize = True
        Me.lab_PrComissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_PrComissao.Location = New System.Drawing.Point(5, 6)
        Me.lab_PrComissao.Name = "lab_PrComissao"
        Me.lab_PrComissao.Size = New System.Drawing.Size(102, 13)
        Me.lab_PrComissao.TabIndex = 219
        Me.lab_PrComissao.Tag = "tag_PrComissao_Item"
        Me.lab_PrComissao.Text = "% COMISSÃO ITEM"

        Me.txt_PrComissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrComissao.Location = New System.Drawing.Point(107, 2)
        Me.txt_PrComissao.Name = "txt_PrComissao"
        Me.txt_PrComissao.Size = New System.Drawing.Size(70, 21)
        Me.txt_PrComissao.TabIndex = 218
        Me.txt_PrComissao.Tag = "tag_PrComissao_Item"
        Me.txt_PrComissao.Text = "0,00"
        Me.txt_PrComissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right


        Me.pnl_VlCusto_Item.Controls.Add(Me.lab_VlCusto)
        Me.pnl_VlCusto_Item.Controls.Add(Me.txt_VlCusto)
        Me.pnl_VlCusto_Item.Location = New System.Drawing.Point(0, 26)
        Me.pnl_VlCusto_Item.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_VlCusto_Item.Name = "pnl_VlCusto_Item"
        Me.pnl_VlCusto_Item.Size = New System.Drawing.Size(183, 24)
        Me.pnl_VlCusto_Item.TabIndex = 17
        Me.pnl_VlCusto_Item.Tag = "tag_VlCusto_Item"

        Me.lab_VlCusto.AutoSize = True
        Me.lab_VlCusto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_VlCusto.Location = New System.Drawing.Point(23, 6)
        Me.lab_VlCusto.Name = "lab_VlCusto"
        Me.lab_VlCusto.Size = New System.Drawing.Size(86, 13)
        Me.lab_VlCusto.TabIndex = 217
        Me.lab_VlCusto.Tag = "tag_VlCusto_Item"
        Me.lab_VlCusto.Text = "VL. CUSTO ITEM"

        Me.txt_VlCusto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlCusto.Location = New System.Drawing.Point(111, 2)
        Me.txt_VlCusto.Name = "txt_VlCusto"
        Me.txt_VlCusto.Size = New System.Drawing.Size(70, 21)
        Me.txt_VlCusto.TabIndex = 216
        Me.txt_VlCusto.Tag = "tag_VlCusto_Item"
        Me.txt_VlCusto.Text = "0,00"
        Me.txt_VlCusto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right


        Me.pnl_VlDesconto_PrDesconto_Item.Controls.Add(Me.pnl_VlDesconto_Item)
        Me.pnl_VlDesconto_PrDesconto_Item.Controls.Add(Me.pnl_PrDesconto_Item)
        Me.pnl_VlDesconto_PrDesconto_Item.Controls.Add(Me.pnl_PrComissao_Item)
        Me.pnl_VlDesconto_PrDesconto_Item.Controls.Add(Me.pnl_VlCusto_Item)
        Me.pnl_VlDesconto_PrDesconto_Item.Location = New System.Drawing.Point(0, 24)
        Me.pnl_VlDesconto_PrDesconto_Item.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_VlDesconto_PrDesconto_Item.Name = "pnl_VlDesconto_PrDesconto_Item"
        Me.pnl_VlDesconto_PrDesconto_Item.Size = New System.Drawing.Size(365, 49)
        Me.pnl_VlDesconto_PrDesconto_Item.TabIndex = 16
        Me.pnl_VlDesconto_PrDesconto_Item.Tag = ""

        Me.pnl_VlDesconto_Item.Controls.Add(Me.lab_VlDesconto_Item)
        Me.pnl_VlDesconto_Item.Controls.Add(Me.txt_VlDesconto_Item)
        Me.pnl_VlDesconto_Item.Location = New System.Drawing.Point(0, 0)
        Me.pnl_VlDesconto_Item.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_VlDesconto_Item.Name = "pnl_VlDesconto_Item"
        Me.pnl_VlDesconto_Item.Size = New System.Drawing.Size(183, 24)
        Me.pnl_VlDesconto_Item.TabIndex = 15
        Me.pnl_VlDesconto_Item.Tag = "tag_VlDesconto_Item"

        Me.lab_VlDesconto_Item.AutoSize = True
        Me.lab_VlDesconto_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_VlDesconto_Item.Location = New System.Drawing.Point(2, 6)
        Me.lab_VlDesconto_Item.Name = "lab_VlDesconto_Item"
        Me.lab_VlDesconto_Item.Size = New System.Drawing.Size(107, 13)
        Me.lab_VlDesconto_Item.TabIndex = 9
        Me.lab_VlDesconto_Item.Tag = "tag_VlDesconto_Item"
        Me.lab_VlDesconto_Item.Text = "VL. DESCONTO ITEM"

        Me.txt_VlDesconto_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlDesconto_Item.Location = New System.Drawing.Point(111, 2)
        Me.txt_VlDesconto_Item.Name = "txt_VlDesconto_Item"
        Me.txt_VlDesconto_Item.Size = New System.Drawing.Size(70, 21)
        Me.txt_VlDesconto_Item.TabIndex = 8
        Me.txt_VlDesconto_Item.Tag = "tag_VlDesconto_Item"
        Me.txt_VlDesconto_Item.Text = "0,00"
        Me.txt_VlDesconto_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Right

        Me.pnl_PrDesconto_Item.Controls.Add(Me.lab_PrDesconto_Item)
        Me.pnl_PrDesconto_Item.Controls.Add(Me.txt_PrDesconto_Item)
        Me.pnl_PrDesconto_Item.Location = New System.Drawing.Point(184, 0)
        Me.pnl_PrDesconto_Item.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_PrDesconto_Item.Name = "pnl_PrDesconto_Item"
        Me.pnl_PrDesconto_Item.Size = New System.Drawing.Size(179, 24)
        Me.pnl_PrDesconto_Item.TabIndex = 16
        Me.pnl_PrDesconto_Item.Tag = "tag_PrDesconto_Item"

        Me.lab_PrDesconto_Item.AutoSize = True
        Me.lab_PrDesconto_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_PrDesconto_Item.Location = New System.Drawing.Point(4, 6)
        Me.lab_PrDesconto_Item.Name = "lab_PrDesconto_Item"
        Me.lab_PrDesconto_Item.Size = New System.Drawing.Size(103, 13)
        Me.lab_PrDesconto_Item.TabIndex = 11
        Me.lab_PrDesconto_Item.Tag = "tag_PrDesconto_Item"
        Me.lab_PrDesconto_Item.Text = "% DESCONTO ITEM"

        Me.txt_PrDesconto_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrDesconto_Item.Location = New System.Drawing.Point(107, 2)
        Me.txt_PrDesconto_Item.Name = "txt_PrDesconto_Item"
        Me.txt_PrDesconto_Item.Size = New System.Drawing.Size(70, 21)
        Me.txt_PrDesconto_Item.TabIndex = 10
        Me.txt_PrDesconto_Item.Tag = "tag_PrDesconto_Item"
        Me.txt_PrDesconto_Item.Text = "0,00"
        Me.txt_PrDesconto_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Right

        Me.pnlLocalRetirada.Controls.Add(Me.txt_PontoRetirada)
        Me.pnlLocalRetirada.Controls.Add(Me.Label23)
        Me.pnlLocalRetirada.Controls.Add(Me.lbl_PontoRetirada)
        Me.pnlLocalRetirada.Controls.Add(Me.btn_PontoRetirada)
        Me.pnlLocalRetirada.Location = New System.Drawing.Point(0, 24)
        Me.pnlLocalRetirada.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlLocalRetirada.Name = "pnlLocalRetirada"
        Me.pnlLocalRetirada.Size = New System.Drawing.Size(295, 24)
        Me.pnlLocalRetirada.TabIndex = 22
        Me.pnlLocalRetirada.Tag = "tag_LocalRetirada"

        Me.txt_PontoRetirada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PontoRetirada.Location = New System.Drawing.Point(105, 2)
        Me.txt_PontoRetirada.Name = "txt_PontoRetirada"
        Me.txt_PontoRetirada.Size = New System.Drawing.Size(57, 21)
        Me.txt_PontoRetirada.TabIndex = 233
        Me.txt_PontoRetirada.Tag = "tag_PontoRetirada"
        Me.txt_PontoRetirada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center

        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(6, 5)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(96, 13)
        Me.Label23.TabIndex = 235
        Me.Label23.Tag = "tag_PontoRetirada"
        Me.Label23.Text = "PONTO RETIRADA"

        Me.lbl_PontoRetirada.AutoSize = True
        Me.lbl_PontoRetirada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_PontoRetirada.Location = New System.Drawing.Point(190, 6)
        Me.lbl_PontoRetirada.Name = "lbl_PontoRetirada"
        Me.lbl_PontoRetirada.Size = New System.Drawing.Size(65, 13)
        Me.lbl_PontoRetirada.TabIndex = 232
        Me.lbl_PontoRetirada.Tag = "tag_PontoRetirada"
        Me.lbl_PontoRetirada.Text = "RETIRADA"

        Me.btn_PontoRetirada.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_PontoRetirada.Location = New System.Drawing.Point(163, 1)
        Me.btn_PontoRetirada.Name = "btn_PontoRetirada"
        Me.btn_PontoRetirada.Size = New System.Drawing.Size(25, 23)
        Me.btn_PontoRetirada.TabIndex = 234
        Me.btn_PontoRetirada.TabStop = False
        Me.btn_PontoRetirada.Tag = "tag_PontoRetirada"
        Me.btn_PontoRetirada.Text = "..."
        Me.btn_PontoRetirada.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_PontoRetirada.UseVisualStyleBackColor = True

        Me.pnlObra.Controls.Add(Me.txt_obra_item)
        Me.pnlObra.Controls.Add(Me.Label17)
        Me.pnlObra.Controls.Add(Me.lbl_obra_item)
        Me.pnlObra.Controls.Add(Me.btn_obra_item)
        Me.pnlObra.Location = New System.Drawing.Point(295, 24)
        Me.pnlObra.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlObra.Name = "pnlObra"
        Me.pnlObra.Size = New System.Drawing.Size(246, 24)
        Me.pnlObra.TabIndex = 22
        Me.pnlObra.Tag = "tag_obra"

        Me.txt_obra_item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_obra_item.Location = New System.Drawing.Point(69, 0)
        Me.txt_obra_item.Name = "txt_obra_item"
        Me.txt_obra_item.Size = New System.Drawing.Size(60, 21)
        Me.txt_obra_item.TabIndex = 229
        Me.txt_obra_item.Tag = "tag_obra"
        Me.txt_obra_item.TextAlign = System.Windows.Forms.HorizontalAlignment.Center

        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(6, 4)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(62, 13)
        Me.Label17.TabIndex = 231
        Me.Label17.Tag = "tag_obra"
        Me.Label17.Text = "OBRA ITEM"

        Me.lbl_obra_item.AutoSize = True
        Me.lbl_obra_item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_obra_item.Location = New System.Drawing.Point(160, 4)
        Me.lbl_obra_item.Name = "lbl_obra_item"
        Me.lbl_obra_item.Size = New System.Drawing.Size(38, 13)
        Me.lbl_obra_item.TabIndex = 228
        Me.lbl_obra_item.Tag = "tag_obra"
        Me.lbl_obra_item.Text = "OBRA"

        Me.btn_obra_item.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_obra_item.Location = New System.Drawing.Point(129, -1)
        Me.btn_obra_item.Name = "btn_obra_item"
        Me.btn_obra_item.Size = New System.Drawing.Size(25, 23)
        Me.btn_obra_item.TabIndex = 230
        Me.btn_obra_item.TabStop = False
        Me.btn_obra_item.Tag = "tag_obra"
        Me.btn_obra_item.Text = "..."
        Me.btn_obra_item.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_obra_item.UseVisualStyleBackColor = True

        Me.pnlLote.Controls.Add(Me.lblLote)
        Me.pnlLote.Controls.Add(Me.btnLote)
        Me.pnlLote.Controls.Add(Me.txtLote)
        Me.pnlLote.Controls.Add(Me.Label22)
        Me.pnlLote.Location = New System.Drawing.Point(320, 0)
        Me.pnlLote.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlLote.Name = "pnlLote"
        Me.pnlLote.Size = New System.Drawing.Size(221, 24)
        Me.pnlLote.TabIndex = 23
        Me.pnlLote.Tag = "tag_lote"

        Me.lblLote.AutoSize = True
        Me.lblLote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLote.Location = New System.Drawing.Point(134, 6)
        Me.lblLote.Name = "lblLote"
        Me.lblLote.Size = New System.Drawing.Size(34, 13)
        Me.lblLote.TabIndex = 233
        Me.lblLote.Tag = "tag_lote"
        Me.lblLote.Text = "LOTE"

        Me.btnLote.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLote.Location = New System.Drawing.Point(104, 1)
        Me.btnLote.Name = "btnLote"
        Me.btnLote.Size = New System.Drawing.Size(25, 23)
        Me.btnLote.TabIndex = 232
        Me.btnLote.TabStop = False
        Me.btnLote.Tag = "tag_lote"
        Me.btnLote.Text = "..."
        Me.btnLote.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnLote.UseVisualStyleBackColor = True

        Me.txtLote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLote.Location = New System.Drawing.Point(44, 2)
        Me.txtLote.Name = "txtLote"
        Me.txtLote.Size = New System.Drawing.Size(60, 21)
        Me.txtLote.TabIndex = 229
        Me.txtLote.Tag = "tag_lote"
        Me.txtLote.TextAlign = System.Windows.Forms.HorizontalAlignment.Center

        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(6, 5)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(32, 13)
        Me.Label22.TabIndex = 231
        Me.Label22.Tag = "tag_lote"
        Me.Label22.Text = "LOTE"

        Me.pnl_Item.Controls.Add(Me.ed_Item)
        Me.pnl_Item.Controls.Add(Me.Label3)
        Me.pnl_Item.Location = New System.Drawing.Point(188, 0)
        Me.pnl_Item.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_Item.Name = "pnl_Item"
        Me.pnl_Item.Size = New System.Drawing.Size(132, 24)
        Me.pnl_Item.TabIndex = 21

        Me.ed_Item.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Item.Location = New System.Drawing.Point(46, 2)
        Me.ed_Item.Name = "ed_Item"
        Me.ed_Item.Size = New System.Drawing.Size(85, 21)
        Me.ed_Item.TabIndex = 195
        Me.ed_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ed_Item.Visible = False

        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(8, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 196
        Me.Label3.Text = "ITEM"
        Me.Label3.Visible = False

        Me.pnl_VlTotal_Item.Controls.Add(Me.Label6)
        Me.pnl_VlTotal_Item.Controls.Add(Me.ed_VlTotal)
        Me.pnl_VlTotal_Item.Location = New System.Drawing.Point(0, 0)
        Me.pnl_VlTotal_Item.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_VlTotal_Item.Name = "pnl_VlTotal_Item"
        Me.pnl_VlTotal_Item.Size = New System.Drawing.Size(188, 24)
        Me.pnl_VlTotal_Item.TabIndex = 20
        Me.pnl_VlTotal_Item.Tag = ""

        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 7)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(93, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "VL. TOTAL ITEM"

        Me.ed_VlTotal.Enabled = False
        Me.ed_VlTotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotal.Location = New System.Drawing.Point(105, 2)
        Me.ed_VlTotal.Name = "ed_VlTotal"
        Me.ed_VlTotal.Size = New System.Drawing.Size(81, 21)
        Me.ed_VlTotal.TabIndex = 12
        Me.ed_VlTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right

        Me.pnl_Un_Estoque_Motivo_Preco.Controls.Add(Me.pnl_Motivo)
        Me.pnl_Un_Estoque_Motivo_Preco.Controls.Add(Me.pnl_Unidade_Estoque_DescontoCascata)
        Me.pnl_Un_Estoque_Motivo_Preco.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Un_Estoque_Motivo_Preco.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_Un_Estoque_Motivo_Preco.Name = "pnl_Un_Estoque_Motivo_Preco"
        Me.pnl_Un_Estoque_Motivo_Preco.Size = New System.Drawing.Size(1001, 24)
        Me.pnl_Un_Estoque_Motivo_Preco.TabIndex = 15

        Me.pnl_Motivo.Controls.Add(Me.lbl_Tabela_Preco)
        Me.pnl_Motivo.Controls.Add(Me.txt_Motivo_VlUnitario)
        Me.pnl_Motivo.Controls.Add(Me.lab_Motivo_VlUnitario)
        Me.pnl_Motivo.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnl_Motivo.Location = New System.Drawing.Point(581, 0)
        Me.pnl_Motivo.Name = "pnl_Motivo"
        Me.pnl_Motivo.Size = New System.Drawing.Size(420, 24)
        Me.pnl_Motivo.TabIndex = 15

        Me.lbl_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tabela_Preco.Location = New System.Drawing.Point(258, 6)
        Me.lbl_Tabela_Preco.Name = "lbl_Tabela_Preco"
        Me.lbl_Tabela_Preco.Size = New System.Drawing.Size(141, 13)
        Me.lbl_Tabela_Preco.TabIndex = 209
        Me.lbl_Tabela_Preco.Text = "CODIGO TABELA PRECO"
        Me.lbl_Tabela_Preco.Visible = False

        Me.txt_Motivo_VlUnitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Motivo_VlUnitario.Location = New System.Drawing.Point(77, 2)
        Me.txt_Motivo_VlUnitario.Name = "txt_Motivo_VlUnitario"
        Me.txt_Motivo_VlUnitario.Size = New System.Drawing.Size(177, 21)
        Me.txt_Motivo_VlUnitario.TabIndex = 207
        Me.txt_Motivo_VlUnitario.Visible = False

        Me.lab_Motivo_VlUnitario.AutoSize = True
        Me.lab_Motivo_VlUnitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Motivo_VlUnitario.Location = New System.Drawing.Point(10, 6)
        Me.lab_Motivo_VlUnitario.Name = "lab_Motivo_VlUnitario"
        Me.lab_Motivo_VlUnitario.Size = New System.Drawing.Size(52, 13)
        Me.lab_Motivo_VlUnitario.TabIndex = 208
        Me.lab_Motivo_VlUnitario.Text = "MOTIVO"
        Me.lab_Motivo_VlUnitario.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lab_Motivo_VlUnitario.Visible = False

        Me.pnl_Unidade_Estoque_DescontoCascata.Controls.Add(Me.lbl_Desconto_especial)
        Me.pnl_Unidade_Estoque_DescontoCascata.Controls.Add(Me.lbl_PrDesconto_Cascata_Item)
        Me.pnl_Unidade_Estoque_DescontoCascata.Controls.Add(Me.lbl_Estoque)
        Me.pnl_Unidade_Estoque_DescontoCascata.Controls.Add(Me.lbl_Unidade)
        Me.pnl_Unidade_Estoque_DescontoCascata.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnl_Unidade_Estoque_DescontoCascata.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Unidade_Estoque_DescontoCascata.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_Unidade_Estoque_DescontoCascata.Name = "pnl_Unidade_Estoque_DescontoCascata"
        Me.pnl_Unidade_Estoque_DescontoCascata.Size = New System.Drawing.Size(588, 24)
        Me.pnl_Unidade_Estoque_DescontoCascata.TabIndex = 14

        Me.lbl_Desconto_especial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Desconto_especial.Location = New System.Drawing.Point(434, 6)
        Me.lbl_Desconto_especial.Name = "lbl_Desconto_especial"
        Me.lbl_Desconto_especial.Size = New System.Drawing.Size(141, 13)
        Me.lbl_Desconto_especial.TabIndex = 273
        Me.lbl_Desconto_especial.Text = "DESCONTO ESPECIAL"
        Me.lbl_Desconto_especial.Visible = False

    End Sub

End Class
