Partial Class frm_Usuarios_Grupo_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        '
        'DataGridViewCheckBoxColumn50
        '
        DataGridViewCheckBoxColumn50.Name = "DataGridViewCheckBoxColumn50"
        DataGridViewCheckBoxColumn50.Width = 75
        '
        'DataGridViewCheckBoxColumn52
        '
        DataGridViewCheckBoxColumn52.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCheckBoxColumn52.DataPropertyName = "X_EXCLUIR"
        DataGridViewCheckBoxColumn52.HeaderText = "Excluir"
        DataGridViewCheckBoxColumn52.Name = "DataGridViewCheckBoxColumn52"
        DataGridViewCheckBoxColumn52.Width = 75
        '
        'X_METODO_AGRICOLA
        '
        X_METODO_AGRICOLA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        X_METODO_AGRICOLA.DataPropertyName = "X_METODO"
        X_METODO_AGRICOLA.HeaderText = "Método"
        X_METODO_AGRICOLA.Name = "X_METODO_AGRICOLA"
        X_METODO_AGRICOLA.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        X_METODO_AGRICOLA.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        X_METODO_AGRICOLA.Width = 60
        '
        'X_OCULTA_PESQUISA_AGRICOLA
        '
        X_OCULTA_PESQUISA_AGRICOLA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        X_OCULTA_PESQUISA_AGRICOLA.DataPropertyName = "X_OCULTA_PESQUISA"
        X_OCULTA_PESQUISA_AGRICOLA.HeaderText = "Oculta Pesq."
        X_OCULTA_PESQUISA_AGRICOLA.Name = "X_OCULTA_PESQUISA_AGRICOLA"
        '
        'CD_CAMPO
        '
        CD_CAMPO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        CD_CAMPO.DataPropertyName = "CD_CAMPO"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle19.Format = "N0"
        DataGridViewCellStyle19.NullValue = "0"
        CD_CAMPO.DefaultCellStyle = DataGridViewCellStyle19
        CD_CAMPO.HeaderText = "Pesq."
        CD_CAMPO.Name = "CD_CAMPO"
        CD_CAMPO.Width = 40
        '
        'X_HABILITA_CAMPOS_CEREAIS
        '
        X_HABILITA_CAMPOS_CEREAIS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        X_HABILITA_CAMPOS_CEREAIS.DataPropertyName = "X_HABILITA_CAMPOS"
        X_HABILITA_CAMPOS_CEREAIS.HeaderText = "Hab. Campos"
        X_HABILITA_CAMPOS_CEREAIS.Name = "X_HABILITA_CAMPOS_CEREAIS"
        X_HABILITA_CAMPOS_CEREAIS.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        X_HABILITA_CAMPOS_CEREAIS.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        X_HABILITA_CAMPOS_CEREAIS.Width = 95
        '
        'NR_DIAS_ALTERAR_DADOS_CEREAIS
        '
        NR_DIAS_ALTERAR_DADOS_CEREAIS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        NR_DIAS_ALTERAR_DADOS_CEREAIS.DataPropertyName = "NR_DIAS_ALTERAR_DADOS"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        NR_DIAS_ALTERAR_DADOS_CEREAIS.DefaultCellStyle = DataGridViewCellStyle20
        NR_DIAS_ALTERAR_DADOS_CEREAIS.HeaderText = "Dias Alt."
        NR_DIAS_ALTERAR_DADOS_CEREAIS.Name = "NR_DIAS_ALTERAR_DADOS_CEREAIS"
        NR_DIAS_ALTERAR_DADOS_CEREAIS.ToolTipText = "Número de Dias Permitido para Alteração de Dados"
        NR_DIAS_ALTERAR_DADOS_CEREAIS.Width = 70
        '
        'DS_CAMPO_ORDENAR_CEREAIS
        '
        DS_CAMPO_ORDENAR_CEREAIS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DS_CAMPO_ORDENAR_CEREAIS.DataPropertyName = "DS_CAMPO_ORDENAR"
        DS_CAMPO_ORDENAR_CEREAIS.HeaderText = "Campo Ordenar"
        DS_CAMPO_ORDENAR_CEREAIS.Name = "DS_CAMPO_ORDENAR_CEREAIS"
        DS_CAMPO_ORDENAR_CEREAIS.Width = 150
        '
        'DataGridViewTextBoxColumn21
        '
        DataGridViewTextBoxColumn21.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn21.DataPropertyName = "CD_FORMULARIO"
        DataGridViewTextBoxColumn21.HeaderText = "Cód."
        DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
        DataGridViewTextBoxColumn21.ReadOnly = True
        DataGridViewTextBoxColumn21.Width = 65
        '
        'DataGridViewTextBoxColumn22
        '
        DataGridViewTextBoxColumn22.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewTextBoxColumn22.DataPropertyName = "DS_FORMULARIO"
        DataGridViewTextBoxColumn22.HeaderText = "Formulário"
        DataGridViewTextBoxColumn22.Name = "DataGridViewTextBoxColumn22"
        DataGridViewTextBoxColumn22.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn46
        '
        DataGridViewCheckBoxColumn46.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCheckBoxColumn46.DataPropertyName = "X_ACESSO"
        DataGridViewCheckBoxColumn46.HeaderText = "Acesso"
        DataGridViewCheckBoxColumn46.Name = "DataGridViewCheckBoxColumn46"
        DataGridViewCheckBoxColumn46.Width = 75
        '
        'DataGridViewCheckBoxColumn51
        '
        DataGridViewCheckBoxColumn51.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCheckBoxColumn51.DataPropertyName = "X_VISUALIZAR"
        DataGridViewCheckBoxColumn51.HeaderText = "Visualizar"
        DataGridViewCheckBoxColumn51.Name = "DataGridViewCheckBoxColumn51"
        DataGridViewCheckBoxColumn51.Width = 75
        '
        'DataGridViewCheckBoxColumn53
        '
        DataGridViewCheckBoxColumn53.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCheckBoxColumn53.DataPropertyName = "X_INCLUIR"
        DataGridViewCheckBoxColumn53.HeaderText = "Incluir"
        DataGridViewCheckBoxColumn53.Name = "DataGridViewCheckBoxColumn53"
        DataGridViewCheckBoxColumn53.Width = 75
        '
        'DataGridViewCheckBoxColumn54
        '
        DataGridViewCheckBoxColumn54.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCheckBoxColumn54.DataPropertyName = "X_ALTERAR"
        DataGridViewCheckBoxColumn54.HeaderText = "Alterar"
        DataGridViewCheckBoxColumn54.Name = "DataGridViewCheckBoxColumn54"
        DataGridViewCheckBoxColumn54.Width = 75
        '
        'DataGridViewCheckBoxColumn55
        '
        DataGridViewCheckBoxColumn55.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCheckBoxColumn55.DataPropertyName = "X_EXCLUIR"
        DataGridViewCheckBoxColumn55.HeaderText = "Excluir"
        DataGridViewCheckBoxColumn55.Name = "DataGridViewCheckBoxColumn55"
        DataGridViewCheckBoxColumn55.Width = 75
        '
        'DataGridViewCheckBoxColumn56
        '
        DataGridViewCheckBoxColumn56.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCheckBoxColumn56.DataPropertyName = "X_METODO"
        DataGridViewCheckBoxColumn56.HeaderText = "Método"
        DataGridViewCheckBoxColumn56.Name = "DataGridViewCheckBoxColumn56"
        DataGridViewCheckBoxColumn56.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        DataGridViewCheckBoxColumn56.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        DataGridViewCheckBoxColumn56.Width = 60
        '
        'DataGridViewCheckBoxColumn57
        '
        DataGridViewCheckBoxColumn57.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCheckBoxColumn57.DataPropertyName = "X_OCULTA_PESQUISA"
        DataGridViewCheckBoxColumn57.HeaderText = "Oculta Pesq."
        DataGridViewCheckBoxColumn57.Name = "DataGridViewCheckBoxColumn57"
        DataGridViewCheckBoxColumn57.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        DataGridViewCheckBoxColumn57.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'DataGridViewTextBoxColumn23
        '
        DataGridViewTextBoxColumn23.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewTextBoxColumn23.DataPropertyName = "CD_CAMPO"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewTextBoxColumn23.DefaultCellStyle = DataGridViewCellStyle17
        DataGridViewTextBoxColumn23.HeaderText = "Pesq."
        DataGridViewTextBoxColumn23.Name = "DataGridViewTextBoxColumn23"
        DataGridViewTextBoxColumn23.Width = 40
        '
        'DataGridViewCheckBoxColumn58
        '
        DataGridViewCheckBoxColumn58.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCheckBoxColumn58.DataPropertyName = "X_HABILITA_CAMPOS"
        DataGridViewCheckBoxColumn58.HeaderText = "Hab. Campos"
        DataGridViewCheckBoxColumn58.Name = "DataGridViewCheckBoxColumn58"
        DataGridViewCheckBoxColumn58.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        DataGridViewCheckBoxColumn58.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        DataGridViewCheckBoxColumn58.Width = 95
        '
        'NR_DIAS_ALTERAR_DADOS_AJUDA
        '
        NR_DIAS_ALTERAR_DADOS_AJUDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        NR_DIAS_ALTERAR_DADOS_AJUDA.DataPropertyName = "NR_DIAS_ALTERAR_DADOS"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        NR_DIAS_ALTERAR_DADOS_AJUDA.DefaultCellStyle = DataGridViewCellStyle18
        NR_DIAS_ALTERAR_DADOS_AJUDA.HeaderText = "Dias Alt."
        NR_DIAS_ALTERAR_DADOS_AJUDA.Name = "NR_DIAS_ALTERAR_DADOS_AJUDA"
        NR_DIAS_ALTERAR_DADOS_AJUDA.ToolTipText = "Número de Dias Permitido para Alteração de Dados"
        NR_DIAS_ALTERAR_DADOS_AJUDA.Width = 70
        '
        'DS_CAMPO_ORDENAR_AJUDA
        '
        DS_CAMPO_ORDENAR_AJUDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DS_CAMPO_ORDENAR_AJUDA.DataPropertyName = "DS_CAMPO_ORDENAR"
        DS_CAMPO_ORDENAR_AJUDA.HeaderText = "Campo Ordenar"
        DS_CAMPO_ORDENAR_AJUDA.Name = "DS_CAMPO_ORDENAR_AJUDA"
        DS_CAMPO_ORDENAR_AJUDA.Width = 150
        '
        'frm_Usuarios_Grupo_Acessos_Filiais
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1229, 537)
        Me.Controls.Add(Me.tab_Acessos)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.bar_Menu)
        Me.Controls.Add(Me.sta_Info)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frm_Usuarios_Grupo_Acessos_Filiais"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Controle de Acesso de Grupo de Usuários"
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
