Partial Class frm_Compras_Sugestao
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgv_Lotes.AllowUserToDeleteRows = False
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Lotes.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.dgv_Lotes.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Lotes.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Lotes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Lotes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_LOTE, Me.DS_LOTE, Me.DT_FABRICACAO, Me.DT_VENCIMENTO, Me.VL_MINIMO_VENDA_LOTE, Me.NR_LOTE_ORIGINAL, Me.DataGridViewTextBoxColumn20, Me.VL_VENDA_LOTE, Me.NR_ESTOQUE_LOTE, Me.NR_QUANTIDADE_REQUISICAO_LOTE, Me.NR_QUANTIDADE_PEDIDOS_LOTE, Me.NR_QUANTIDADE_ORCAMENTOS_LOTE, Me.NR_ESTOQUE_TOTAL_LOTE, Me.CD_SAFRA, Me.DS_SAFRA, Me.DS_ESPECIE, Me.DS_PENEIRA, Me.DS_CERTIFICADO})
        Me.dgv_Lotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Lotes.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Lotes.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Lotes.MultiSelect = False
        Me.dgv_Lotes.Name = "dgv_Lotes"
        Me.dgv_Lotes.RowHeadersWidth = 10
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Lotes.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.dgv_Lotes.RowTemplate.Height = 16
        Me.dgv_Lotes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Lotes.Size = New System.Drawing.Size(588, 290)
        Me.dgv_Lotes.TabIndex = 2
        '
        'CD_LOTE
        '
        Me.CD_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LOTE.DataPropertyName = "CodigoLote"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_LOTE.DefaultCellStyle = DataGridViewCellStyle9
        Me.CD_LOTE.HeaderText = "Cód."
        Me.CD_LOTE.MinimumWidth = 60
        Me.CD_LOTE.Name = "CD_LOTE"
        Me.CD_LOTE.Width = 60
        '
        'DS_LOTE
        '
        Me.DS_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_LOTE.DataPropertyName = "DescricaoLote"
        Me.DS_LOTE.HeaderText = "Lote"
        Me.DS_LOTE.MinimumWidth = 150
        Me.DS_LOTE.Name = "DS_LOTE"
        '
        'DT_FABRICACAO
        '
        Me.DT_FABRICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_FABRICACAO.DataPropertyName = "DataFabricacao"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_FABRICACAO.DefaultCellStyle = DataGridViewCellStyle11
        Me.DT_FABRICACAO.HeaderText = "Fabricação"
        Me.DT_FABRICACAO.Name = "DT_FABRICACAO"
        '
        'DT_VENCIMENTO
        '
        Me.DT_VENCIMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_VENCIMENTO.DataPropertyName = "DataVencimento"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_VENCIMENTO.DefaultCellStyle = DataGridViewCellStyle10
        Me.DT_VENCIMENTO.HeaderText = "Vencimento"
        Me.DT_VENCIMENTO.Name = "DT_VENCIMENTO"
        '
        'VL_MINIMO_VENDA_LOTE
        '
        Me.VL_MINIMO_VENDA_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_MINIMO_VENDA_LOTE.DataPropertyName = "ValorMinimoVenda"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "N2"
        Me.VL_MINIMO_VENDA_LOTE.DefaultCellStyle = DataGridViewCellStyle12
        Me.VL_MINIMO_VENDA_LOTE.HeaderText = "Vl. Mínimo"
        Me.VL_MINIMO_VENDA_LOTE.Name = "VL_MINIMO_VENDA_LOTE"
        Me.VL_MINIMO_VENDA_LOTE.Width = 115
        '
        'NR_LOTE_ORIGINAL
        '
        Me.NR_LOTE_ORIGINAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_LOTE_ORIGINAL.DataPropertyName = "NumeroLoteOriginal"
        Me.NR_LOTE_ORIGINAL.HeaderText = "Lote Original"
        Me.NR_LOTE_ORIGINAL.Name = "NR_LOTE_ORIGINAL"
        Me.NR_LOTE_ORIGINAL.Width = 110
        '
        'DataGridViewTextBoxColumn20
        '
        Me.DataGridViewTextBoxColumn20.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn20.DataPropertyName = "Fornecedor"
        Me.DataGridViewTextBoxColumn20.HeaderText = "Fornecedor"
        Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
        '
        'VL_VENDA_LOTE
        '
        Me.VL_VENDA_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_VENDA_LOTE.DataPropertyName = "ValorVenda"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "N2"
        Me.VL_VENDA_LOTE.DefaultCellStyle = DataGridViewCellStyle2
        Me.VL_VENDA_LOTE.HeaderText = "Vl. Venda"
        Me.VL_VENDA_LOTE.Name = "VL_VENDA_LOTE"
        Me.VL_VENDA_LOTE.Width = 115
        '
        'NR_ESTOQUE_LOTE
        '
        Me.NR_ESTOQUE_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_LOTE.DataPropertyName = "QuantidadeDisponivel"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "N2"
        Me.NR_ESTOQUE_LOTE.DefaultCellStyle = DataGridViewCellStyle3
        Me.NR_ESTOQUE_LOTE.HeaderText = "Disponível"
        Me.NR_ESTOQUE_LOTE.Name = "NR_ESTOQUE_LOTE"
        Me.NR_ESTOQUE_LOTE.Width = 115
        '
        'NR_QUANTIDADE_REQUISICAO_LOTE
        '
        Me.NR_QUANTIDADE_REQUISICAO_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_REQUISICAO_LOTE.DataPropertyName = "QuantidadeRequisicao"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = "0"
        Me.NR_QUANTIDADE_REQUISICAO_LOTE.DefaultCellStyle = DataGridViewCellStyle4
        Me.NR_QUANTIDADE_REQUISICAO_LOTE.HeaderText = "Requisição"
        Me.NR_QUANTIDADE_REQUISICAO_LOTE.Name = "NR_QUANTIDADE_REQUISICAO_LOTE"
        Me.NR_QUANTIDADE_REQUISICAO_LOTE.Width = 85
        '
        'NR_QUANTIDADE_PEDIDOS_LOTE
        '
        Me.NR_QUANTIDADE_PEDIDOS_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_PEDIDOS_LOTE.DataPropertyName = "QuantidadePedidos"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N2"
        DataGridViewCellStyle5.NullValue = "0"
        Me.NR_QUANTIDADE_PEDIDOS_LOTE.DefaultCellStyle = DataGridViewCellStyle5
        Me.NR_QUANTIDADE_PEDIDOS_LOTE.HeaderText = "Pedidos"
        Me.NR_QUANTIDADE_PEDIDOS_LOTE.Name = "NR_QUANTIDADE_PEDIDOS_LOTE"
        Me.NR_QUANTIDADE_PEDIDOS_LOTE.Width = 75
        '
        'NR_QUANTIDADE_ORCAMENTOS_LOTE
        '
        Me.NR_QUANTIDADE_ORCAMENTOS_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORCAMENTOS_LOTE.DataPropertyName = "QuantidadeOrcamentos"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N2"
        DataGridViewCellStyle6.NullValue = "0"
        Me.NR_QUANTIDADE_ORCAMENTOS_LOTE.DefaultCellStyle = DataGridViewCellStyle6
        Me.NR_QUANTIDADE_ORCAMENTOS_LOTE.HeaderText = "Orçamentos"
        Me.NR_QUANTIDADE_ORCAMENTOS_LOTE.Name = "NR_QUANTIDADE_ORCAMENTOS_LOTE"
        Me.NR_QUANTIDADE_ORCAMENTOS_LOTE.Width = 85
        '
        'NR_ESTOQUE_TOTAL_LOTE
        '
        Me.NR_ESTOQUE_TOTAL_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_TOTAL_LOTE.DataPropertyName = "QuantidadeTotal"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "N2"
        DataGridViewCellStyle13.NullValue = "0"
        Me.NR_ESTOQUE_TOTAL_LOTE.DefaultCellStyle = DataGridViewCellStyle13
        Me.NR_ESTOQUE_TOTAL_LOTE.HeaderText = "Total"
        Me.NR_ESTOQUE_TOTAL_LOTE.Name = "NR_ESTOQUE_TOTAL_LOTE"
        Me.NR_ESTOQUE_TOTAL_LOTE.Width = 125
        '
        'CD_SAFRA
        '
        Me.CD_SAFRA.DataPropertyName = "CD_SAFRA"
        Me.CD_SAFRA.HeaderText = "CD_SAFRA"
        Me.CD_SAFRA.Name = "CD_SAFRA"
        Me.CD_SAFRA.Visible = False
        '
        'DS_SAFRA
        '
        Me.DS_SAFRA.DataPropertyName = "DS_SAFRA"
        Me.DS_SAFRA.HeaderText = "DS_SAFRA"
        Me.DS_SAFRA.Name = "DS_SAFRA"
        Me.DS_SAFRA.Visible = False
        '
        'DS_ESPECIE
        '
        Me.DS_ESPECIE.DataPropertyName = "DS_ESPECIE"
        Me.DS_ESPECIE.HeaderText = "DS_ESPECIE"
        Me.DS_ESPECIE.Name = "DS_ESPECIE"
        Me.DS_ESPECIE.Visible = False
        '
        'DS_PENEIRA
        '
        Me.DS_PENEIRA.DataPropertyName = "DS_PENEIRA"
        Me.DS_PENEIRA.HeaderText = "DS_PENEIRA"
        Me.DS_PENEIRA.Name = "DS_PENEIRA"
        Me.DS_PENEIRA.Visible = False
        '
        'DS_CERTIFICADO
        '
        Me.DS_CERTIFICADO.DataPropertyName = "DS_CERTIFICADO"
        Me.DS_CERTIFICADO.HeaderText = "DS_CERTIFICADO"
        Me.DS_CERTIFICADO.Name = "DS_CERTIFICADO"
        Me.DS_CERTIFICADO.Visible = False
        '
        'frm_Compras_Sugestao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1109, 713)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Compras_Sugestao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "4"
        Me.Text = "Sugestão de Compra"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.tab_Historico.ResumeLayout(False)
        Me.tab_Faturamento.ResumeLayout(False)
        CType(Me.dgv_Vendas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_OutrasNF.ResumeLayout(False)
        CType(Me.dgv_OutrasNF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Compras.ResumeLayout(False)
        CType(Me.dgv_Compras, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Cotacao.ResumeLayout(False)
        CType(Me.dgv_Cotacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Solicitacao.ResumeLayout(False)
        CType(Me.dgv_Solicitacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Ordem_Compra.ResumeLayout(False)
        CType(Me.dgv_OrdemCompra, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Orcamentos.ResumeLayout(False)
        CType(Me.dgv_Orcamentos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Requisicao.ResumeLayout(False)
        CType(Me.dgv_Requisicoes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Pedidos.ResumeLayout(False)
        CType(Me.dgv_Pedidos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tag_PreVenda.ResumeLayout(False)
        CType(Me.dgv_Pre_Venda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_PDV.ResumeLayout(False)
        CType(Me.dgv_PDV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Ordem_Producao_Produzidos.ResumeLayout(False)
        CType(Me.dgv_Ordem_Producao_Produzido, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Ordem_Producao_Consumo.ResumeLayout(False)
        CType(Me.dgv_Ordem_Producao_Consumo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Ordem_Servico.ResumeLayout(False)
        CType(Me.dgv_Ordem_Servico, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Historico_Vl_Venda.ResumeLayout(False)
        CType(Me.dgv_Historico_Vl_Venda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Contagem_Estoque.ResumeLayout(False)
        CType(Me.dgvContagemEstoque, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLote.ResumeLayout(False)
        CType(Me.dgv_Lotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
