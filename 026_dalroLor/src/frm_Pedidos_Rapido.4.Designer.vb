Partial Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer. 
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Me.lkb_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Transportador.LinkColor = System.Drawing.Color.Black
        Me.lkb_Transportador.Location = New System.Drawing.Point(46, 225)
        Me.lkb_Transportador.Name = "lkb_Transportador"
        Me.lkb_Transportador.Size = New System.Drawing.Size(76, 13)
        Me.lkb_Transportador.TabIndex = 293
        Me.lkb_Transportador.TabStop = True
        Me.lkb_Transportador.Tag = "tag_Transportador"
        Me.lkb_Transportador.Text = "Transportador"
        '
        'lkb_Obra
        '
        Me.lkb_Obra.AutoSize = True
        Me.lkb_Obra.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Obra.LinkColor = System.Drawing.Color.Black
        Me.lkb_Obra.Location = New System.Drawing.Point(91, 274)
        Me.lkb_Obra.Name = "lkb_Obra"
        Me.lkb_Obra.Size = New System.Drawing.Size(31, 13)
        Me.lkb_Obra.TabIndex = 294
        Me.lkb_Obra.TabStop = True
        Me.lkb_Obra.Tag = "tag_Obra"
        Me.lkb_Obra.Text = "Obra"
        '
        'lkb_Tipo_Pedido
        '
        Me.lkb_Tipo_Pedido.AutoSize = True
        Me.lkb_Tipo_Pedido.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Tipo_Pedido.LinkColor = System.Drawing.Color.Black
        Me.lkb_Tipo_Pedido.Location = New System.Drawing.Point(45, 298)
        Me.lkb_Tipo_Pedido.Name = "lkb_Tipo_Pedido"
        Me.lkb_Tipo_Pedido.Size = New System.Drawing.Size(77, 13)
        Me.lkb_Tipo_Pedido.TabIndex = 295
        Me.lkb_Tipo_Pedido.TabStop = True
        Me.lkb_Tipo_Pedido.Tag = "tag_Tipo_Pedido"
        Me.lkb_Tipo_Pedido.Text = "Tipo de Pedido"
        '
        'lkb_Tabela_Preco
        '
        Me.lkb_Tabela_Preco.AutoSize = True
        Me.lkb_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Tabela_Preco.LinkColor = System.Drawing.Color.Black
        Me.lkb_Tabela_Preco.Location = New System.Drawing.Point(53, 322)
        Me.lkb_Tabela_Preco.Name = "lkb_Tabela_Preco"
        Me.lkb_Tabela_Preco.Size = New System.Drawing.Size(69, 13)
        Me.lkb_Tabela_Preco.TabIndex = 296
        Me.lkb_Tabela_Preco.TabStop = True
        Me.lkb_Tabela_Preco.Tag = "tag_Tabela_Preco"
        Me.lkb_Tabela_Preco.Text = "Tabela Preço"
        '
        'lkb_Moeda
        '
        Me.lkb_Moeda.AutoSize = True
        Me.lkb_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Moeda.LinkColor = System.Drawing.Color.Black
        Me.lkb_Moeda.Location = New System.Drawing.Point(83, 82)
        Me.lkb_Moeda.Name = "lkb_Moeda"
        Me.lkb_Moeda.Size = New System.Drawing.Size(39, 13)
        Me.lkb_Moeda.TabIndex = 292
        Me.lkb_Moeda.TabStop = True
        Me.lkb_Moeda.Tag = "tag_Moeda"
        Me.lkb_Moeda.Text = "Moeda"
        '
        'lkb_Vendedor
        '
        Me.lkb_Vendedor.AutoSize = True
        Me.lkb_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lkb_Vendedor.LinkColor = System.Drawing.Color.Black
        Me.lkb_Vendedor.Location = New System.Drawing.Point(61, 10)
        Me.lkb_Vendedor.Name = "lkb_Vendedor"
        Me.lkb_Vendedor.Size = New System.Drawing.Size(61, 13)
        Me.lkb_Vendedor.TabIndex = 291
        Me.lkb_Vendedor.TabStop = True
        Me.lkb_Vendedor.Tag = ""
        Me.lkb_Vendedor.Text = "Vendedor"
        '
        'lkb_Forma_Pagamento
        '
        Me.lkb_Forma_Pagamento.AutoSize = True
        Me.lkb_Forma_Pagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lkb_Forma_Pagamento.LinkColor = System.Drawing.Color.Black
        Me.lkb_Forma_Pagamento.Location = New System.Drawing.Point(11, 58)
        Me.lkb_Forma_Pagamento.Name = "lkb_Forma_Pagamento"
        Me.lkb_Forma_Pagamento.Size = New System.Drawing.Size(111, 13)
        Me.lkb_Forma_Pagamento.TabIndex = 290
        Me.lkb_Forma_Pagamento.TabStop = True
        Me.lkb_Forma_Pagamento.Text = "Forma Pagamento"
        '
        'lkb_Carteira
        '
        Me.lkb_Carteira.AutoSize = True
        Me.lkb_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lkb_Carteira.LinkColor = System.Drawing.Color.Black
        Me.lkb_Carteira.Location = New System.Drawing.Point(69, 34)
        Me.lkb_Carteira.Name = "lkb_Carteira"
        Me.lkb_Carteira.Size = New System.Drawing.Size(53, 13)
        Me.lkb_Carteira.TabIndex = 289
        Me.lkb_Carteira.TabStop = True
        Me.lkb_Carteira.Text = "Carteira"
        '
        'txt_Tabela_Preco
        '
        Me.txt_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tabela_Preco.Location = New System.Drawing.Point(140, 318)
        Me.txt_Tabela_Preco.Name = "txt_Tabela_Preco"
        Me.txt_Tabela_Preco.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tabela_Preco.TabIndex = 31
        Me.txt_Tabela_Preco.Tag = "tag_Tabela_Preco"
        Me.txt_Tabela_Preco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Tabela_Preco
        '
        Me.btn_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tabela_Preco.Location = New System.Drawing.Point(200, 317)
        Me.btn_Tabela_Preco.Name = "btn_Tabela_Preco"
        Me.btn_Tabela_Preco.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tabela_Preco.TabIndex = 32
        Me.btn_Tabela_Preco.TabStop = False
        Me.btn_Tabela_Preco.Tag = "tag_Tabela_Preco"
        Me.btn_Tabela_Preco.Text = "..."
        Me.btn_Tabela_Preco.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tabela_Preco.UseVisualStyleBackColor = True
        '
        'lbl_Tabela_Preco_Cabecalho
        '
        Me.lbl_Tabela_Preco_Cabecalho.AutoSize = True
        Me.lbl_Tabela_Preco_Cabecalho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tabela_Preco_Cabecalho.Location = New System.Drawing.Point(227, 322)
        Me.lbl_Tabela_Preco_Cabecalho.Name = "lbl_Tabela_Preco_Cabecalho"
        Me.lbl_Tabela_Preco_Cabecalho.Size = New System.Drawing.Size(88, 13)
        Me.lbl_Tabela_Preco_Cabecalho.TabIndex = 284
        Me.lbl_Tabela_Preco_Cabecalho.Text = "TABELA PRECO"
        '
        'txt_Tipo_Pedido
        '
        Me.txt_Tipo_Pedido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Pedido.Location = New System.Drawing.Point(140, 294)
        Me.txt_Tipo_Pedido.Name = "txt_Tipo_Pedido"
        Me.txt_Tipo_Pedido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_Pedido.TabIndex = 29
        Me.txt_Tipo_Pedido.Tag = "tag_Tipo_Pedido"
        Me.txt_Tipo_Pedido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Tipo_Pedido
        '
        Me.btn_Tipo_Pedido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_Pedido.Location = New System.Drawing.Point(200, 293)
        Me.btn_Tipo_Pedido.Name = "btn_Tipo_Pedido"
        Me.btn_Tipo_Pedido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo_Pedido.TabIndex = 30
        Me.btn_Tipo_Pedido.TabStop = False
        Me.btn_Tipo_Pedido.Tag = "tag_Tipo_Pedido"
        Me.btn_Tipo_Pedido.Text = "..."
        Me.btn_Tipo_Pedido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo_Pedido.UseVisualStyleBackColor = True
        '
        'lbl_Tipo_Pedido
        '
        Me.lbl_Tipo_Pedido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo_Pedido.Location = New System.Drawing.Point(227, 298)
        Me.lbl_Tipo_Pedido.Name = "lbl_Tipo_Pedido"
        Me.lbl_Tipo_Pedido.Size = New System.Drawing.Size(200, 13)
        Me.lbl_Tipo_Pedido.TabIndex = 279
        Me.lbl_Tipo_Pedido.Text = "TIPO DE PEDIDO"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(582, 346)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(100, 13)
        Me.Label54.TabIndex = 270
        Me.Label54.Tag = "tag_VlFrete_Unitario"
        Me.Label54.Text = "Valor Frete Unitário"
        '
        'txt_VlFrete_Unitario
        '
        Me.txt_VlFrete_Unitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlFrete_Unitario.Location = New System.Drawing.Point(687, 342)
        Me.txt_VlFrete_Unitario.Name = "txt_VlFrete_Unitario"
        Me.txt_VlFrete_Unitario.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlFrete_Unitario.TabIndex = 36
        Me.txt_VlFrete_Unitario.Tag = "tag_VlFrete_Unitario"
        Me.txt_VlFrete_Unitario.Text = "0,00"
        Me.txt_VlFrete_Unitario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_Obra
        '
        Me.txt_Obra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Obra.Location = New System.Drawing.Point(140, 270)
        Me.txt_Obra.Name = "txt_Obra"
        Me.txt_Obra.Size = New System.Drawing.Size(60, 21)
        Me.txt_Obra.TabIndex = 27
        Me.txt_Obra.Tag = "tag_Obra"
        Me.txt_Obra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Obra
        '
        Me.btn_Obra.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Obra.Location = New System.Drawing.Point(200, 269)
        Me.btn_Obra.Name = "btn_Obra"
        Me.btn_Obra.Size = New System.Drawing.Size(25, 23)
        Me.btn_Obra.TabIndex = 28
        Me.btn_Obra.TabStop = False
        Me.btn_Obra.Tag = "tag_Obra"
        Me.btn_Obra.Text = "..."
        Me.btn_Obra.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Obra.UseVisualStyleBackColor = True
        '
        'lbl_Obra
        '
        Me.lbl_Obra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Obra.Location = New System.Drawing.Point(227, 274)
        Me.lbl_Obra.Name = "lbl_Obra"
        Me.lbl_Obra.Size = New System.Drawing.Size(200, 13)
        Me.lbl_Obra.TabIndex = 267
        Me.lbl_Obra.Text = "OBRA"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(239, 370)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(66, 13)
        Me.Label5.TabIndex = 246
        Me.Label5.Tag = "tag_PrDesconto"
        Me.Label5.Text = "% Desconto"
        '
        'txt_PrDesconto
        '
        Me.txt_PrDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrDesconto.Location = New System.Drawing.Point(311, 366)
        Me.txt_PrDesconto.Name = "txt_PrDesconto"
        Me.txt_PrDesconto.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrDesconto.TabIndex = 38
        Me.txt_PrDesconto.Tag = "tag_PrDesconto"
        Me.txt_PrDesconto.Text = "0,00"
        Me.txt_PrDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'InformacoesAgropecuariaToolStripMenuItem
        '
        Me.InformacoesAgropecuariaToolStripMenuItem.Name = "InformacoesAgropecuariaToolStripMenuItem"
        Me.InformacoesAgropecuariaToolStripMenuItem.Size = New System.Drawing.Size(305, 22)
        Me.InformacoesAgropecuariaToolStripMenuItem.Text = "Informações Agropecuária"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(302, 6)
        '
        'frm_Pedidos_Rapido
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1444, 835)
        Me.Controls.Add(Me.tab_Principal)
        Me.Controls.Add(Me.dgv_Detalhamento)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Pedidos_Rapido"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "1"
        Me.Text = "Emissão de Pedidos - Rápido"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Principal.ResumeLayout(False)
        Me.tab_Produtos.ResumeLayout(False)
        Me.tab_Produtos.PerformLayout()
        Me.tab_Detalhes.ResumeLayout(False)
        Me.tab_UltimosPedidos.ResumeLayout(False)
        CType(Me.dgv_UltimaVenda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tb_ContasReceber.ResumeLayout(False)
        CType(Me.dgv_Contas_AReceber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Credito.ResumeLayout(False)
        Me.tab_Credito.PerformLayout()
        CType(Me.dgv_Historico_Alteracoes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Observacoes.ResumeLayout(False)
        Me.tab_Observacoes.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        CType(Me.dgv_Pedidos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Pedidos_Itens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Fechamento.ResumeLayout(False)
        Me.tab_Fechamento.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
