Partial Class frm_Financeiro_Configuracoes

    ' Last part of the designer: the rows of the billing group from the automatic CR history down, the PDF
    ' boleto option, and the form itself (panel, tool bar and status bar docked).
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim Negrito As New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        For Each Rotulo As Label In New Label() {Me.Label36, Me.Label37, Me.Label38, Me.Label39, Me.lb_GravarBancoPdfBoletoPendente}
            Rotulo.AutoSize = True
            Rotulo.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Next
        Me.Label36.Name = "Label36"
        Me.Label36.Text = "Histórico CR Automático"
        Me.Label36.Location = New System.Drawing.Point(355 - TextRenderer.MeasureText("Histórico CR Automático", Me.Label36.Font).Width, 114)
        Me.txt_Historico_CR_Automatico.Name = "txt_Historico_CR_Automatico"
        Me.txt_Historico_CR_Automatico.Location = New System.Drawing.Point(360, 110)
        Me.txt_Historico_CR_Automatico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico_CR_Automatico.Tag = "tag_Historico_CR_Automatico"
        Me.txt_Historico_CR_Automatico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label39.Name = "Label39"
        Me.Label39.Text = "Histórico CP Automático"
        Me.Label39.Location = New System.Drawing.Point(355 - TextRenderer.MeasureText("Histórico CP Automático", Me.Label39.Font).Width, 138)
        Me.txt_Historico_CP_Automatico.Name = "txt_Historico_CP_Automatico"
        Me.txt_Historico_CP_Automatico.Location = New System.Drawing.Point(360, 134)
        Me.txt_Historico_CP_Automatico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico_CP_Automatico.Tag = "tag_Historico_CP_Automatico"
        Me.txt_Historico_CP_Automatico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.btn_Historico_CP_Automatico.Name = "btn_Historico_CP_Automatico"
        Me.btn_Historico_CP_Automatico.Location = New System.Drawing.Point(420, 133)
        Me.btn_Historico_CP_Automatico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico_CP_Automatico.TabStop = False
        Me.btn_Historico_CP_Automatico.Tag = "tag_Historico_CP_Automatico"
        Me.btn_Historico_CP_Automatico.Text = "..."
        Me.lbl_Historico_CP_Automatico.Name = "lbl_Historico_CP_Automatico"
        Me.lbl_Historico_CP_Automatico.AutoSize = True
        Me.lbl_Historico_CP_Automatico.Font = Negrito
        Me.lbl_Historico_CP_Automatico.Location = New System.Drawing.Point(451, 137)
        Me.lbl_Historico_CP_Automatico.Text = "HISTÓRICO CP AUTOMATICO"
        Me.Label37.Name = "Label37"
        Me.Label37.Text = "Conta Contábil Adiantamento Clientes"
        Me.Label37.Location = New System.Drawing.Point(355 - TextRenderer.MeasureText("Conta Contábil Adiantamento Clientes", Me.Label37.Font).Width, 162)
        Me.txt_Conta_CTB_Adiantamento.Name = "txt_Conta_CTB_Adiantamento"
        Me.txt_Conta_CTB_Adiantamento.Location = New System.Drawing.Point(360, 158)
        Me.txt_Conta_CTB_Adiantamento.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_CTB_Adiantamento.Tag = "tag_Conta_CTB_Adiantamento"
        Me.txt_Conta_CTB_Adiantamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.btn_Conta_CTB_Adiantamento.Name = "btn_Conta_CTB_Adiantamento"
        Me.btn_Conta_CTB_Adiantamento.Location = New System.Drawing.Point(420, 157)
        Me.btn_Conta_CTB_Adiantamento.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_CTB_Adiantamento.TabStop = False
        Me.btn_Conta_CTB_Adiantamento.Tag = "tag_Conta_CTB_Adiantamento"
        Me.btn_Conta_CTB_Adiantamento.Text = "..."
        Me.lbl_Conta_CTB_Adiantamento.Name = "lbl_Conta_CTB_Adiantamento"
        Me.lbl_Conta_CTB_Adiantamento.AutoSize = True
        Me.lbl_Conta_CTB_Adiantamento.Font = Negrito
        Me.lbl_Conta_CTB_Adiantamento.Location = New System.Drawing.Point(451, 161)
        Me.lbl_Conta_CTB_Adiantamento.Text = "CONTA CONTÁBIL ADIANTAMENTO"
        Me.Label38.Name = "Label38"
        Me.Label38.Text = "Conta Contábil Adiantamento Fornecedores"
        Me.Label38.Location = New System.Drawing.Point(355 - TextRenderer.MeasureText("Conta Contábil Adiantamento Fornecedores", Me.Label38.Font).Width, 186)
        Me.txt_Conta_CTB_Adiantamento_Fornecedor.Name = "txt_Conta_CTB_Adiantamento_Fornecedor"
        Me.txt_Conta_CTB_Adiantamento_Fornecedor.Location = New System.Drawing.Point(360, 182)
        Me.txt_Conta_CTB_Adiantamento_Fornecedor.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_CTB_Adiantamento_Fornecedor.Tag = "tag_Conta_CTB_Adiantamento_Fornecedor"
        Me.txt_Conta_CTB_Adiantamento_Fornecedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.btn_Conta_CTB_Adiantamento_Fornecedor.Name = "btn_Conta_CTB_Adiantamento_Fornecedor"
        Me.btn_Conta_CTB_Adiantamento_Fornecedor.Location = New System.Drawing.Point(420, 181)
        Me.btn_Conta_CTB_Adiantamento_Fornecedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_CTB_Adiantamento_Fornecedor.TabStop = False
        Me.btn_Conta_CTB_Adiantamento_Fornecedor.Tag = "tag_Conta_CTB_Adiantamento_Fornecedor"
        Me.btn_Conta_CTB_Adiantamento_Fornecedor.Text = "..."
        Me.lbl_Conta_CTB_Adiantamento_Fornecedor.Name = "lbl_Conta_CTB_Adiantamento_Fornecedor"
        Me.lbl_Conta_CTB_Adiantamento_Fornecedor.AutoSize = True
        Me.lbl_Conta_CTB_Adiantamento_Fornecedor.Font = Negrito
        Me.lbl_Conta_CTB_Adiantamento_Fornecedor.Location = New System.Drawing.Point(451, 185)
        Me.lbl_Conta_CTB_Adiantamento_Fornecedor.Text = "CONTA CONTÁBIL ADIANTAMENTO FORNECEDOR"
        Me.lbl_Conta_CTB_Exterior.Name = "lbl_Conta_CTB_Exterior"
        Me.lbl_Conta_CTB_Exterior.AutoSize = True
        Me.lbl_Conta_CTB_Exterior.Font = Negrito
        Me.lbl_Conta_CTB_Exterior.Location = New System.Drawing.Point(451, 209)
        Me.lbl_Conta_CTB_Exterior.Text = "CONTA CONTÁBIL EXTERIOR"
        Me.lb_GravarBancoPdfBoletoPendente.Name = "lb_GravarBancoPdfBoletoPendente"
        Me.lb_GravarBancoPdfBoletoPendente.Text = "Gravar PDF do Boleto Pendente no Banco"
        Me.lb_GravarBancoPdfBoletoPendente.Location = New System.Drawing.Point(355 - TextRenderer.MeasureText(Me.lb_GravarBancoPdfBoletoPendente.Text, Me.lb_GravarBancoPdfBoletoPendente.Font).Width, 521)
        Me.cmbGravarBancoPdfBoletoPendente.Name = "cmbGravarBancoPdfBoletoPendente"
        Me.cmbGravarBancoPdfBoletoPendente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGravarBancoPdfBoletoPendente.Items.AddRange(New Object() {"0 - Não", "1 - Sim"})
        Me.cmbGravarBancoPdfBoletoPendente.Location = New System.Drawing.Point(360, 518)
        Me.cmbGravarBancoPdfBoletoPendente.Size = New System.Drawing.Size(85, 21)
        Me.lb_ObservacaoGravarBancoPdfBoletoPendente.Name = "lb_ObservacaoGravarBancoPdfBoletoPendente"
        Me.lb_ObservacaoGravarBancoPdfBoletoPendente.AutoSize = True
        Me.lb_ObservacaoGravarBancoPdfBoletoPendente.Location = New System.Drawing.Point(451, 521)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1429, 1061)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.bar_Menu)
        Me.KeyPreview = True
        Me.Name = "frm_Financeiro_Configuracoes"
        Me.Text = "Configurações do Financeiro"
        For Each Recipiente As Control In New Control() {Me.bar_Menu, Me.StatusStrip1, Me.gb_Risco, Me.gb_Dados_Padrao_Baixa_CR, Me.gb_Dados_Padrao_Baixa_CP, Me.pnl_Principal, Me.pnl_DadosConfiguracaoAcertoCooperados, Me.GroupBoxCooperados, Me.pnl_DadosCartaCobranca, Me.GroupBox3, Me.pnl_DadosGeraisAdicional, Me.GroupBox1, Me.pnl_DadosDesdobramentoCustos, Me.gb_Desdobramento_Custos, Me.pnl_DadosTef, Me.gb_PDV, Me.pnl_DadosCheques, Me.gb_Cheques, Me.pnl_DadosDiasMedioAtrasoCalculoRiscoVendas, Me.pnl_DadosBaixaTitulosPagar, Me.pnl_DadosBaixaTitulosReceber, Me.pnl_DadosGerais, Me.GroupBox2}
            Recipiente.ResumeLayout(False)
            Recipiente.PerformLayout()
        Next
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
