Partial Class frm_Usuarios_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Usuarios_Acessos_Filiais))
        Me.txt_Conta_Corrente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nav_Bar_Conta_Corrente.AddNewItem = Nothing
        Me.nav_Bar_Conta_Corrente.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar_Conta_Corrente.CountItem = Me.ToolStripLabel15
        Me.nav_Bar_Conta_Corrente.DeleteItem = Nothing
        Me.nav_Bar_Conta_Corrente.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton57, Me.ToolStripButton58, Me.ToolStripSeparator30, Me.ToolStripTextBox15, Me.ToolStripLabel15, Me.ToolStripSeparator31, Me.ToolStripButton59, Me.ToolStripButton60})
        Me.nav_Bar_Conta_Corrente.Location = New System.Drawing.Point(0, 0)
        Me.nav_Bar_Conta_Corrente.MoveFirstItem = Me.ToolStripButton57
        Me.nav_Bar_Conta_Corrente.MoveLastItem = Me.ToolStripButton60
        Me.nav_Bar_Conta_Corrente.MoveNextItem = Me.ToolStripButton59
        Me.nav_Bar_Conta_Corrente.MovePreviousItem = Me.ToolStripButton58
        Me.nav_Bar_Conta_Corrente.Name = "nav_Bar_Conta_Corrente"
        Me.nav_Bar_Conta_Corrente.PositionItem = Me.ToolStripTextBox15
        Me.nav_Bar_Conta_Corrente.Size = New System.Drawing.Size(1215, 25)
        Me.nav_Bar_Conta_Corrente.TabIndex = 116
        Me.nav_Bar_Conta_Corrente.Text = "BindingNavigator1"
        'ToolStripLabel15
        Me.ToolStripLabel15.Name = "ToolStripLabel15"
        Me.ToolStripLabel15.Size = New System.Drawing.Size(35, 22)
        Me.ToolStripLabel15.Text = "of {0}"
        Me.ToolStripLabel15.ToolTipText = "Número Total de Registros"
        'ToolStripButton57
        Me.ToolStripButton57.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton57.Image = CType(resources.GetObject("ToolStripButton57.Image"), System.Drawing.Image)
        Me.ToolStripButton57.Name = "ToolStripButton57"
        Me.ToolStripButton57.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton57.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton57.Text = "Mover para o início"
        'ToolStripButton58
        Me.ToolStripButton58.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton58.Image = CType(resources.GetObject("ToolStripButton58.Image"), System.Drawing.Image)
        Me.ToolStripButton58.Name = "ToolStripButton58"
        Me.ToolStripButton58.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton58.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton58.Text = "Mover para o anterior"
        'ToolStripSeparator30
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(6, 25)
        'ToolStripTextBox15
        Me.ToolStripTextBox15.AccessibleName = "Position"
        Me.ToolStripTextBox15.AutoSize = False
        Me.ToolStripTextBox15.Name = "ToolStripTextBox15"
        Me.ToolStripTextBox15.Size = New System.Drawing.Size(58, 21)
        Me.ToolStripTextBox15.Text = "0"
        Me.ToolStripTextBox15.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolStripTextBox15.ToolTipText = "Posição Atual"
        'ToolStripSeparator31
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(6, 25)
        'ToolStripButton59
        Me.ToolStripButton59.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton59.Image = CType(resources.GetObject("ToolStripButton59.Image"), System.Drawing.Image)
        Me.ToolStripButton59.Name = "ToolStripButton59"
        Me.ToolStripButton59.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton59.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton59.Text = "Mover para o próximo"
        'ToolStripButton60
        Me.ToolStripButton60.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton60.Image = CType(resources.GetObject("ToolStripButton60.Image"), System.Drawing.Image)
        Me.ToolStripButton60.Name = "ToolStripButton60"
        Me.ToolStripButton60.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton60.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton60.Text = "Mover para o último"
        'btn_Adiciona_Conta_Corrente
        Me.btn_Adiciona_Conta_Corrente.Location = New System.Drawing.Point(121, 72)
        Me.btn_Adiciona_Conta_Corrente.Name = "btn_Adiciona_Conta_Corrente"
        Me.btn_Adiciona_Conta_Corrente.Size = New System.Drawing.Size(75, 23)
        Me.btn_Adiciona_Conta_Corrente.TabIndex = 4
        Me.btn_Adiciona_Conta_Corrente.Text = "Adicionar"
        Me.btn_Adiciona_Conta_Corrente.UseVisualStyleBackColor = True
        'Panel6
        Me.Panel6.Controls.Add(Me.txt_Empresa_Permissao)
        Me.Panel6.Controls.Add(Me.btn_Empresa_Permissao)
        Me.Panel6.Controls.Add(Me.lbl_Empresa_Permissao)
        Me.Panel6.Controls.Add(Me.Label11)
        Me.Panel6.Controls.Add(Me.txt_Filial_Permissao)
        Me.Panel6.Controls.Add(Me.lbl_Filial_Permissao)
        Me.Panel6.Controls.Add(Me.Label8)
        Me.Panel6.Controls.Add(Me.btn_Filial_Permissao)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 25)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1229, 64)
        Me.Panel6.TabIndex = 89
        'txt_Empresa_Permissao
        Me.txt_Empresa_Permissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Empresa_Permissao.Location = New System.Drawing.Point(74, 10)
        Me.txt_Empresa_Permissao.Name = "txt_Empresa_Permissao"
        Me.txt_Empresa_Permissao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Empresa_Permissao.TabIndex = 129
        Me.txt_Empresa_Permissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'btn_Empresa_Permissao
        Me.btn_Empresa_Permissao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa_Permissao.Location = New System.Drawing.Point(134, 9)
        Me.btn_Empresa_Permissao.Name = "btn_Empresa_Permissao"
        Me.btn_Empresa_Permissao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Empresa_Permissao.TabIndex = 130
        Me.btn_Empresa_Permissao.TabStop = False
        Me.btn_Empresa_Permissao.Text = "..."
        Me.btn_Empresa_Permissao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Empresa_Permissao.UseVisualStyleBackColor = True
        'lbl_Empresa_Permissao
        Me.lbl_Empresa_Permissao.AutoSize = True
        Me.lbl_Empresa_Permissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa_Permissao.Location = New System.Drawing.Point(161, 14)
        Me.lbl_Empresa_Permissao.Name = "lbl_Empresa_Permissao"
        Me.lbl_Empresa_Permissao.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa_Permissao.TabIndex = 136
        Me.lbl_Empresa_Permissao.Text = "EMPRESA"
        'Label11
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(12, 13)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(56, 13)
        Me.Label11.TabIndex = 135
        Me.Label11.Text = "Empresa"
        'txt_Filial_Permissao
        Me.txt_Filial_Permissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial_Permissao.Location = New System.Drawing.Point(74, 34)
        Me.txt_Filial_Permissao.Name = "txt_Filial_Permissao"
        Me.txt_Filial_Permissao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial_Permissao.TabIndex = 131
        Me.txt_Filial_Permissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'lbl_Filial_Permissao
        Me.lbl_Filial_Permissao.AutoSize = True
        Me.lbl_Filial_Permissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial_Permissao.Location = New System.Drawing.Point(161, 38)
        Me.lbl_Filial_Permissao.Name = "lbl_Filial_Permissao"
        Me.lbl_Filial_Permissao.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial_Permissao.TabIndex = 134
        Me.lbl_Filial_Permissao.Text = "FILIAL"
        'Label8
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(36, 37)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(32, 13)
        Me.Label8.TabIndex = 133
        Me.Label8.Text = "Filial"
        'btn_Filial_Permissao
        Me.btn_Filial_Permissao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial_Permissao.Location = New System.Drawing.Point(134, 33)
        Me.btn_Filial_Permissao.Name = "btn_Filial_Permissao"
        Me.btn_Filial_Permissao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial_Permissao.TabIndex = 132
        Me.btn_Filial_Permissao.TabStop = False
        Me.btn_Filial_Permissao.Text = "..."
        Me.btn_Filial_Permissao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial_Permissao.UseVisualStyleBackColor = True
        'frm_Usuarios_Acessos_Filiais
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1229, 537)
        Me.Controls.Add(Me.tab_Acessos)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.bar_Menu)
        Me.Controls.Add(Me.sta_Info)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frm_Usuarios_Acessos_Filiais"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Controle de Acesso de Usuários"
        Me.sta_Info.ResumeLayout(False)
        Me.sta_Info.PerformLayout()
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.tab_Acessos.ResumeLayout(False)
        Me.tab_Faturamento.ResumeLayout(False)
        Me.tab_Faturamento.PerformLayout()
        CType(Me.dgv_Acessos_Faturamento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nav_Bar_Faturamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Faturamento.ResumeLayout(False)
        Me.nav_Bar_Faturamento.PerformLayout()
        Me.tab_Financeiro.ResumeLayout(False)
        Me.tab_Financeiro.PerformLayout()
        CType(Me.dgv_Acessos_Financeiro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb_Permissoes_Baixa_Financeiro.ResumeLayout(False)
        Me.gb_Permissoes_Baixa_Financeiro.PerformLayout()
        CType(Me.nav_Bar_Financeiro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Financeiro.ResumeLayout(False)
        Me.nav_Bar_Financeiro.PerformLayout()
        Me.tab_Estoque.ResumeLayout(False)
        Me.tab_Estoque.PerformLayout()
        CType(Me.dgv_Acessos_Estoque, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nav_Bar_Estoque, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Estoque.ResumeLayout(False)
        Me.nav_Bar_Estoque.PerformLayout()
        Me.tab_Compras.ResumeLayout(False)
        Me.tab_Compras.PerformLayout()
        CType(Me.dgv_Acessos_Compras, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nav_Bar_Compras, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Compras.ResumeLayout(False)
        Me.nav_Bar_Compras.PerformLayout()
        Me.tab_Gerenciador.ResumeLayout(False)
        Me.tab_Gerenciador.PerformLayout()
        CType(Me.dgv_Acessos_Gerenciador, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nav_Bar_Gerenciador, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Gerenciador.ResumeLayout(False)
        Me.nav_Bar_Gerenciador.PerformLayout()
        Me.tab_Contabilidade.ResumeLayout(False)
        Me.tab_Contabilidade.PerformLayout()
        CType(Me.dgv_Acessos_Contabilidade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nav_Bar_Contabilidade, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Contabilidade.ResumeLayout(False)
        Me.nav_Bar_Contabilidade.PerformLayout()
        Me.tab_NFE.ResumeLayout(False)
        Me.tab_NFE.PerformLayout()
        CType(Me.dgv_Acessos_NFE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nav_Bar_NFE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_NFE.ResumeLayout(False)
        Me.nav_Bar_NFE.PerformLayout()
        Me.tab_Administracao.ResumeLayout(False)
        Me.tab_Administracao.PerformLayout()
        CType(Me.dgv_Acessos_Administracao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nav_Bar_Administracao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Administracao.ResumeLayout(False)
        Me.nav_Bar_Administracao.PerformLayout()
        Me.tab_Arquivos.ResumeLayout(False)
        Me.tab_Arquivos.PerformLayout()
        CType(Me.dgv_Acessos_Exportacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nav_Bar_Exportacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Exportacao.ResumeLayout(False)
        Me.nav_Bar_Exportacao.PerformLayout()
        Me.tab_CTE.ResumeLayout(False)
        Me.tab_CTE.PerformLayout()
        CType(Me.dgv_Acessos_CTE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nav_Bar_CTE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_CTE.ResumeLayout(False)
        Me.nav_Bar_CTE.PerformLayout()
        Me.tab_Agricola.ResumeLayout(False)
        Me.tab_Agricola.PerformLayout()
        CType(Me.dgv_Acessos_Agricola, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nav_Bar_Agricola, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Agricola.ResumeLayout(False)
        Me.nav_Bar_Agricola.PerformLayout()
        Me.tab_Ajuda.ResumeLayout(False)
        Me.tab_Ajuda.PerformLayout()
        CType(Me.dgv_Acessos_Ajuda, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nav_Bar_Ajuda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Ajuda.ResumeLayout(False)
        Me.nav_Bar_Ajuda.PerformLayout()
        Me.tab_Empresas.ResumeLayout(False)
        Me.tab_Empresas.PerformLayout()
        CType(Me.dgv_Empresas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.nav_Bar_Empresas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Empresas.ResumeLayout(False)
        Me.nav_Bar_Empresas.PerformLayout()
        Me.tab_Filial.ResumeLayout(False)
        Me.tab_Filial.PerformLayout()
        CType(Me.dgv_Filial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.nav_Bar_Filial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Filial.ResumeLayout(False)
        Me.nav_Bar_Filial.PerformLayout()
        Me.tab_Natureza_Estoque.ResumeLayout(False)
        CType(Me.dgv_Natureza_Estoque, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.nav_Bar_Natureza_Estoque, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Natureza_Estoque.ResumeLayout(False)
        Me.nav_Bar_Natureza_Estoque.PerformLayout()
        Me.tab_Contas_Corrente.ResumeLayout(False)
        CType(Me.dgv_Conta_Corrente, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.nav_Bar_Conta_Corrente, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Conta_Corrente.ResumeLayout(False)
        Me.nav_Bar_Conta_Corrente.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
