Partial Class frm_Filial
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Me.txt_Conta_CTB_RecebimentoAVista.TabIndex = 0
        Me.txt_Conta_CTB_RecebimentoAVista.Tag = "tag_Conta_CTB_RecebimentoAVista"
        Me.txt_Conta_CTB_RecebimentoAVista.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_CTB_Variacao_Rec
        '
        Me.lbl_Conta_CTB_Variacao_Rec.AutoSize = True
        Me.lbl_Conta_CTB_Variacao_Rec.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_CTB_Variacao_Rec.Location = New System.Drawing.Point(392, 7)
        Me.lbl_Conta_CTB_Variacao_Rec.Name = "lbl_Conta_CTB_Variacao_Rec"
        Me.lbl_Conta_CTB_Variacao_Rec.Size = New System.Drawing.Size(215, 13)
        Me.lbl_Conta_CTB_Variacao_Rec.TabIndex = 113
        Me.lbl_Conta_CTB_Variacao_Rec.Text = "CONTA CONTABIL VARIACAO RECEBER"
        '
        'btn_Conta_CTB_Variacao_Rec
        '
        Me.btn_Conta_CTB_Variacao_Rec.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_CTB_Variacao_Rec.Location = New System.Drawing.Point(365, 2)
        Me.btn_Conta_CTB_Variacao_Rec.Name = "btn_Conta_CTB_Variacao_Rec"
        Me.btn_Conta_CTB_Variacao_Rec.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_CTB_Variacao_Rec.TabIndex = 1
        Me.btn_Conta_CTB_Variacao_Rec.TabStop = False
        Me.btn_Conta_CTB_Variacao_Rec.Tag = "tag_Conta_CTB_Variacao_Rec"
        Me.btn_Conta_CTB_Variacao_Rec.Text = "..."
        Me.btn_Conta_CTB_Variacao_Rec.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_CTB_Variacao_Rec.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(156, 6)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(130, 13)
        Me.Label12.TabIndex = 112
        Me.Label12.Tag = "tag_Conta_CTB_Variacao_Rec"
        Me.Label12.Text = "Conta CTB Variação Ativa"
        '
        'txt_Conta_CTB_Variacao_Rec
        '
        Me.txt_Conta_CTB_Variacao_Rec.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_CTB_Variacao_Rec.Location = New System.Drawing.Point(304, 3)
        Me.txt_Conta_CTB_Variacao_Rec.Name = "txt_Conta_CTB_Variacao_Rec"
        Me.txt_Conta_CTB_Variacao_Rec.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_CTB_Variacao_Rec.TabIndex = 0
        Me.txt_Conta_CTB_Variacao_Rec.Tag = "tag_Conta_CTB_Variacao_Rec"
        Me.txt_Conta_CTB_Variacao_Rec.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_CTB_Descontos_Rec
        '
        Me.lbl_Conta_CTB_Descontos_Rec.AutoSize = True
        Me.lbl_Conta_CTB_Descontos_Rec.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_CTB_Descontos_Rec.Location = New System.Drawing.Point(392, 7)
        Me.lbl_Conta_CTB_Descontos_Rec.Name = "lbl_Conta_CTB_Descontos_Rec"
        Me.lbl_Conta_CTB_Descontos_Rec.Size = New System.Drawing.Size(221, 13)
        Me.lbl_Conta_CTB_Descontos_Rec.TabIndex = 109
        Me.lbl_Conta_CTB_Descontos_Rec.Text = "CONTA CONTABIL DESCONTOS RECEBER"
        '
        'btn_Conta_CTB_Descontos_Rec
        '
        Me.btn_Conta_CTB_Descontos_Rec.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_CTB_Descontos_Rec.Location = New System.Drawing.Point(365, 2)
        Me.btn_Conta_CTB_Descontos_Rec.Name = "btn_Conta_CTB_Descontos_Rec"
        Me.btn_Conta_CTB_Descontos_Rec.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_CTB_Descontos_Rec.TabIndex = 1
        Me.btn_Conta_CTB_Descontos_Rec.TabStop = False
        Me.btn_Conta_CTB_Descontos_Rec.Tag = "tag_Conta_CTB_Descontos_Rec"
        Me.btn_Conta_CTB_Descontos_Rec.Text = "..."
        Me.btn_Conta_CTB_Descontos_Rec.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_CTB_Descontos_Rec.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(176, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(111, 13)
        Me.Label10.TabIndex = 108
        Me.Label10.Tag = "tag_Conta_CTB_Descontos_Rec"
        Me.Label10.Text = "Conta CTB Descontos"
        '
        'txt_Conta_CTB_Descontos_Rec
        '
        Me.txt_Conta_CTB_Descontos_Rec.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_CTB_Descontos_Rec.Location = New System.Drawing.Point(304, 3)
        Me.txt_Conta_CTB_Descontos_Rec.Name = "txt_Conta_CTB_Descontos_Rec"
        Me.txt_Conta_CTB_Descontos_Rec.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_CTB_Descontos_Rec.TabIndex = 0
        Me.txt_Conta_CTB_Descontos_Rec.Tag = "tag_Conta_CTB_Descontos_Rec"
        Me.txt_Conta_CTB_Descontos_Rec.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_CTB_Juros_Rec
        '
        Me.lbl_Conta_CTB_Juros_Rec.AutoSize = True
        Me.lbl_Conta_CTB_Juros_Rec.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_CTB_Juros_Rec.Location = New System.Drawing.Point(392, 7)
        Me.lbl_Conta_CTB_Juros_Rec.Name = "lbl_Conta_CTB_Juros_Rec"
        Me.lbl_Conta_CTB_Juros_Rec.Size = New System.Drawing.Size(193, 13)
        Me.lbl_Conta_CTB_Juros_Rec.TabIndex = 105
        Me.lbl_Conta_CTB_Juros_Rec.Text = "CONTA CONTABIL JUROS RECEBER"
        '
        'btn_Conta_CTB_Juros_Rec
        '
        Me.btn_Conta_CTB_Juros_Rec.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_CTB_Juros_Rec.Location = New System.Drawing.Point(365, 2)
        Me.btn_Conta_CTB_Juros_Rec.Name = "btn_Conta_CTB_Juros_Rec"
        Me.btn_Conta_CTB_Juros_Rec.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_CTB_Juros_Rec.TabIndex = 1
        Me.btn_Conta_CTB_Juros_Rec.TabStop = False
        Me.btn_Conta_CTB_Juros_Rec.Tag = "tag_Conta_CTB_Juros_Rec"
        Me.btn_Conta_CTB_Juros_Rec.Text = "..."
        Me.btn_Conta_CTB_Juros_Rec.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_CTB_Juros_Rec.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(200, 7)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(87, 13)
        Me.Label30.TabIndex = 104
        Me.Label30.Tag = "tag_Conta_CTB_Juros_Rec"
        Me.Label30.Text = "Conta CTB Juros"
        '
        'txt_Conta_CTB_Juros_Rec
        '
        Me.txt_Conta_CTB_Juros_Rec.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_CTB_Juros_Rec.Location = New System.Drawing.Point(304, 3)
        Me.txt_Conta_CTB_Juros_Rec.Name = "txt_Conta_CTB_Juros_Rec"
        Me.txt_Conta_CTB_Juros_Rec.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_CTB_Juros_Rec.TabIndex = 0
        Me.txt_Conta_CTB_Juros_Rec.Tag = "tag_Conta_CTB_Juros_Rec"
        Me.txt_Conta_CTB_Juros_Rec.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Historico_Multa_Pag
        '
        Me.lbl_Historico_Multa_Pag.AutoSize = True
        Me.lbl_Historico_Multa_Pag.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico_Multa_Pag.Location = New System.Drawing.Point(392, 7)
        Me.lbl_Historico_Multa_Pag.Name = "lbl_Historico_Multa_Pag"
        Me.lbl_Historico_Multa_Pag.Size = New System.Drawing.Size(152, 13)
        Me.lbl_Historico_Multa_Pag.TabIndex = 161
        Me.lbl_Historico_Multa_Pag.Text = "HISTÓRICO JUROS PAGAR"
        '
        'btn_Historico_Multa_Pag
        '
        Me.btn_Historico_Multa_Pag.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico_Multa_Pag.Location = New System.Drawing.Point(365, 2)
        Me.btn_Historico_Multa_Pag.Name = "btn_Historico_Multa_Pag"
        Me.btn_Historico_Multa_Pag.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico_Multa_Pag.TabIndex = 1
        Me.btn_Historico_Multa_Pag.Tag = "tag_Historico_Multa_Pag"
        Me.btn_Historico_Multa_Pag.Text = "..."
        Me.btn_Historico_Multa_Pag.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico_Multa_Pag.UseVisualStyleBackColor = True
        '
        'lab_Historico_Multa_Pag
        '
        Me.lab_Historico_Multa_Pag.AutoSize = True
        Me.lab_Historico_Multa_Pag.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Historico_Multa_Pag.Location = New System.Drawing.Point(179, 7)
        Me.lab_Historico_Multa_Pag.Name = "lab_Historico_Multa_Pag"
        Me.lab_Historico_Multa_Pag.Size = New System.Drawing.Size(108, 13)
        Me.lab_Historico_Multa_Pag.TabIndex = 160
        Me.lab_Historico_Multa_Pag.Tag = "tag_Historico_Multa_Pag"
        Me.lab_Historico_Multa_Pag.Text = "Histórico Multa Pagar"
        '
        'txt_Historico_Multa_Pag
        '
        Me.txt_Historico_Multa_Pag.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico_Multa_Pag.Location = New System.Drawing.Point(304, 3)
        Me.txt_Historico_Multa_Pag.Name = "txt_Historico_Multa_Pag"
        Me.txt_Historico_Multa_Pag.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico_Multa_Pag.TabIndex = 0
        Me.txt_Historico_Multa_Pag.Tag = "tag_Historico_Multa_Pag"
        Me.txt_Historico_Multa_Pag.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Historico_Adiantamento_Pagar
        '
        Me.lbl_Historico_Adiantamento_Pagar.AutoSize = True
        Me.lbl_Historico_Adiantamento_Pagar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico_Adiantamento_Pagar.Location = New System.Drawing.Point(392, 7)
        Me.lbl_Historico_Adiantamento_Pagar.Name = "lbl_Historico_Adiantamento_Pagar"
        Me.lbl_Historico_Adiantamento_Pagar.Size = New System.Drawing.Size(211, 13)
        Me.lbl_Historico_Adiantamento_Pagar.TabIndex = 153
        Me.lbl_Historico_Adiantamento_Pagar.Text = "HISTÓRICO ADIANTAMENTOS PAGAR"
        '
        'btn_Historico_Adiantamento_Pagar
        '
        Me.btn_Historico_Adiantamento_Pagar.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico_Adiantamento_Pagar.Location = New System.Drawing.Point(365, 2)
        Me.btn_Historico_Adiantamento_Pagar.Name = "btn_Historico_Adiantamento_Pagar"
        Me.btn_Historico_Adiantamento_Pagar.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico_Adiantamento_Pagar.TabIndex = 1
        Me.btn_Historico_Adiantamento_Pagar.Tag = "tag_Historico_Adiantamento_Pagar"
        Me.btn_Historico_Adiantamento_Pagar.Text = "..."
        Me.btn_Historico_Adiantamento_Pagar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico_Adiantamento_Pagar.UseVisualStyleBackColor = True
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.Location = New System.Drawing.Point(133, 7)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(154, 13)
        Me.Label59.TabIndex = 152
        Me.Label59.Tag = "tag_Historico_Adiantamento_Pagar"
        Me.Label59.Text = "Histórico Adiantamentos Pagar"
        '
        'txt_Historico_Adiantamento_Pagar
        '
        Me.txt_Historico_Adiantamento_Pagar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico_Adiantamento_Pagar.Location = New System.Drawing.Point(304, 3)
        Me.txt_Historico_Adiantamento_Pagar.Name = "txt_Historico_Adiantamento_Pagar"
        Me.txt_Historico_Adiantamento_Pagar.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico_Adiantamento_Pagar.TabIndex = 0
        Me.txt_Historico_Adiantamento_Pagar.Tag = "tag_Historico_Adiantamento_Pagar"
        Me.txt_Historico_Adiantamento_Pagar.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_CTB_PagamentosAVista
        '
        Me.lbl_Conta_CTB_PagamentosAVista.AutoSize = True
        Me.lbl_Conta_CTB_PagamentosAVista.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_CTB_PagamentosAVista.Location = New System.Drawing.Point(392, 7)
        Me.lbl_Conta_CTB_PagamentosAVista.Name = "lbl_Conta_CTB_PagamentosAVista"
        Me.lbl_Conta_CTB_PagamentosAVista.Size = New System.Drawing.Size(229, 13)
        Me.lbl_Conta_CTB_PagamentosAVista.TabIndex = 149
        Me.lbl_Conta_CTB_PagamentosAVista.Text = "CONTA CONTABIL PAGAMENTOS A VISTA"
        '
        'btn_Conta_CTB_PagamentosAVista
        '
        Me.btn_Conta_CTB_PagamentosAVista.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_CTB_PagamentosAVista.Location = New System.Drawing.Point(365, 2)
        Me.btn_Conta_CTB_PagamentosAVista.Name = "btn_Conta_CTB_PagamentosAVista"
        Me.btn_Conta_CTB_PagamentosAVista.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_CTB_PagamentosAVista.TabIndex = 1
        Me.btn_Conta_CTB_PagamentosAVista.TabStop = False
        Me.btn_Conta_CTB_PagamentosAVista.Tag = "tag_Conta_CTB_PagamentosAVista"
        Me.btn_Conta_CTB_PagamentosAVista.Text = "..."
        Me.btn_Conta_CTB_PagamentosAVista.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_CTB_PagamentosAVista.UseVisualStyleBackColor = True
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(117, 7)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(170, 13)
        Me.Label39.TabIndex = 148
        Me.Label39.Tag = "tag_Conta_CTB_PagamentosAVista"
        Me.Label39.Text = "Conta CTB de Pagamentos à Vista"
        '
        'txt_Conta_CTB_PagamentosAVista
        '
        Me.txt_Conta_CTB_PagamentosAVista.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_CTB_PagamentosAVista.Location = New System.Drawing.Point(304, 3)
        Me.txt_Conta_CTB_PagamentosAVista.Name = "txt_Conta_CTB_PagamentosAVista"
        Me.txt_Conta_CTB_PagamentosAVista.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_CTB_PagamentosAVista.TabIndex = 0
        Me.txt_Conta_CTB_PagamentosAVista.Tag = "tag_Conta_CTB_PagamentosAVista"
        Me.txt_Conta_CTB_PagamentosAVista.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Historico_Pagamentos
        '
        Me.lbl_Historico_Pagamentos.AutoSize = True
        Me.lbl_Historico_Pagamentos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico_Pagamentos.Location = New System.Drawing.Point(392, 7)
        Me.lbl_Historico_Pagamentos.Name = "lbl_Historico_Pagamentos"
        Me.lbl_Historico_Pagamentos.Size = New System.Drawing.Size(197, 13)
        Me.lbl_Historico_Pagamentos.TabIndex = 145
        Me.lbl_Historico_Pagamentos.Text = "HISTÓRICO PAGAMENTOS A VISTA"
        '
        'btn_Historico_Pagamentos
        '
        Me.btn_Historico_Pagamentos.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico_Pagamentos.Location = New System.Drawing.Point(365, 2)
        Me.btn_Historico_Pagamentos.Name = "btn_Historico_Pagamentos"
        Me.btn_Historico_Pagamentos.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico_Pagamentos.TabIndex = 1
        Me.btn_Historico_Pagamentos.Tag = "tag_Historico_Pagamentos"
        Me.btn_Historico_Pagamentos.Text = "..."
        Me.btn_Historico_Pagamentos.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico_Pagamentos.UseVisualStyleBackColor = True
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(155, 7)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(132, 13)
        Me.Label50.TabIndex = 144
        Me.Label50.Tag = "tag_Historico_Pagamentos"
        Me.Label50.Text = "Histórico Despesas à Vista"
        '
        'txt_Historico_Pagamentos
        '
        Me.txt_Historico_Pagamentos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico_Pagamentos.Location = New System.Drawing.Point(304, 3)
        Me.txt_Historico_Pagamentos.Name = "txt_Historico_Pagamentos"
        Me.txt_Historico_Pagamentos.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico_Pagamentos.TabIndex = 0
        Me.txt_Historico_Pagamentos.Tag = "tag_Historico_Pagamentos"
        Me.txt_Historico_Pagamentos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Historico_Desconto_Pag
        '
        Me.lbl_Historico_Desconto_Pag.AutoSize = True
        Me.lbl_Historico_Desconto_Pag.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico_Desconto_Pag.Location = New System.Drawing.Point(392, 7)
        Me.lbl_Historico_Desconto_Pag.Name = "lbl_Historico_Desconto_Pag"
        Me.lbl_Historico_Desconto_Pag.Size = New System.Drawing.Size(180, 13)
        Me.lbl_Historico_Desconto_Pag.TabIndex = 141
        Me.lbl_Historico_Desconto_Pag.Text = "HISTÓRICO DESCONTOS PAGAR"
        '
        'btn_Historico_Desconto_Pag
        '
        Me.btn_Historico_Desconto_Pag.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico_Desconto_Pag.Location = New System.Drawing.Point(365, 2)
        Me.btn_Historico_Desconto_Pag.Name = "btn_Historico_Desconto_Pag"
        Me.btn_Historico_Desconto_Pag.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico_Desconto_Pag.TabIndex = 1
        Me.btn_Historico_Desconto_Pag.Tag = "tag_Historico_Desconto_Pag"
        Me.btn_Historico_Desconto_Pag.Text = "..."
        Me.btn_Historico_Desconto_Pag.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico_Desconto_Pag.UseVisualStyleBackColor = True
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(155, 7)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(132, 13)
        Me.Label33.TabIndex = 140
        Me.Label33.Tag = "tag_Historico_Desconto_Pag"
        Me.Label33.Text = "Histórico Descontos Pagar"
        '
        'txt_Historico_Desconto_Pag
        '
        Me.txt_Historico_Desconto_Pag.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico_Desconto_Pag.Location = New System.Drawing.Point(304, 3)
        Me.txt_Historico_Desconto_Pag.Name = "txt_Historico_Desconto_Pag"
        Me.txt_Historico_Desconto_Pag.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico_Desconto_Pag.TabIndex = 0
        Me.txt_Historico_Desconto_Pag.Tag = "tag_Historico_Desconto_Pag"
        Me.txt_Historico_Desconto_Pag.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Historico_Juros_Pag
        '
        Me.lbl_Historico_Juros_Pag.AutoSize = True
        Me.lbl_Historico_Juros_Pag.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico_Juros_Pag.Location = New System.Drawing.Point(392, 7)
        Me.lbl_Historico_Juros_Pag.Name = "lbl_Historico_Juros_Pag"
        Me.lbl_Historico_Juros_Pag.Size = New System.Drawing.Size(152, 13)
        Me.lbl_Historico_Juros_Pag.TabIndex = 137
        Me.lbl_Historico_Juros_Pag.Text = "HISTÓRICO JUROS PAGAR"
        '
        'btn_Historico_Juros_Pag
        '
        Me.btn_Historico_Juros_Pag.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico_Juros_Pag.Location = New System.Drawing.Point(365, 2)
        Me.btn_Historico_Juros_Pag.Name = "btn_Historico_Juros_Pag"
        Me.btn_Historico_Juros_Pag.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico_Juros_Pag.TabIndex = 1
        Me.btn_Historico_Juros_Pag.Tag = "tag_Historico_Juros_Pag"
        Me.btn_Historico_Juros_Pag.Text = "..."
        Me.btn_Historico_Juros_Pag.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico_Juros_Pag.UseVisualStyleBackColor = True
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(179, 7)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(108, 13)
        Me.Label35.TabIndex = 136
        Me.Label35.Tag = "tag_Historico_Juros_Pag"
        Me.Label35.Text = "Histórico Juros Pagar"
        '
        'txt_Historico_Juros_Pag
        '
        Me.txt_Historico_Juros_Pag.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico_Juros_Pag.Location = New System.Drawing.Point(304, 3)
        Me.txt_Historico_Juros_Pag.Name = "txt_Historico_Juros_Pag"
        Me.txt_Historico_Juros_Pag.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico_Juros_Pag.TabIndex = 0
        Me.txt_Historico_Juros_Pag.Tag = "tag_Historico_Juros_Pag"
        Me.txt_Historico_Juros_Pag.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_CTB_Variacao_Pag
        '
        Me.lbl_Conta_CTB_Variacao_Pag.AutoSize = True
        Me.lbl_Conta_CTB_Variacao_Pag.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_CTB_Variacao_Pag.Location = New System.Drawing.Point(392, 7)
        Me.lbl_Conta_CTB_Variacao_Pag.Name = "lbl_Conta_CTB_Variacao_Pag"
        Me.lbl_Conta_CTB_Variacao_Pag.Size = New System.Drawing.Size(206, 13)
        Me.lbl_Conta_CTB_Variacao_Pag.TabIndex = 125
        Me.lbl_Conta_CTB_Variacao_Pag.Text = "CONTA CONTABIL VARIACAO PAGAR"
        '
        'btn_Conta_CTB_Variacao_Pag
        '
        Me.btn_Conta_CTB_Variacao_Pag.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_CTB_Variacao_Pag.Location = New System.Drawing.Point(365, 2)
        Me.btn_Conta_CTB_Variacao_Pag.Name = "btn_Conta_CTB_Variacao_Pag"
        Me.btn_Conta_CTB_Variacao_Pag.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_CTB_Variacao_Pag.TabIndex = 1
        Me.btn_Conta_CTB_Variacao_Pag.TabStop = False
        Me.btn_Conta_CTB_Variacao_Pag.Tag = "tag_Conta_CTB_Variacao_Pag"
        Me.btn_Conta_CTB_Variacao_Pag.Text = "..."
        Me.btn_Conta_CTB_Variacao_Pag.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_CTB_Variacao_Pag.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(146, 7)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(141, 13)
        Me.Label14.TabIndex = 124
        Me.Label14.Tag = "tag_Conta_CTB_Variacao_Pag"
        Me.Label14.Text = "Conta CTB Variação Passiva"
        '
        'txt_Conta_CTB_Variacao_Pag
        '
        Me.txt_Conta_CTB_Variacao_Pag.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_CTB_Variacao_Pag.Location = New System.Drawing.Point(304, 3)
        Me.txt_Conta_CTB_Variacao_Pag.Name = "txt_Conta_CTB_Variacao_Pag"
        Me.txt_Conta_CTB_Variacao_Pag.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_CTB_Variacao_Pag.TabIndex = 0
        Me.txt_Conta_CTB_Variacao_Pag.Tag = "tag_Conta_CTB_Variacao_Pag"
        Me.txt_Conta_CTB_Variacao_Pag.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_CTB_Descontos_Pag
        '
        Me.lbl_Conta_CTB_Descontos_Pag.AutoSize = True
        Me.lbl_Conta_CTB_Descontos_Pag.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_CTB_Descontos_Pag.Location = New System.Drawing.Point(392, 7)
        Me.lbl_Conta_CTB_Descontos_Pag.Name = "lbl_Conta_CTB_Descontos_Pag"
        Me.lbl_Conta_CTB_Descontos_Pag.Size = New System.Drawing.Size(212, 13)
        Me.lbl_Conta_CTB_Descontos_Pag.TabIndex = 121
        Me.lbl_Conta_CTB_Descontos_Pag.Text = "CONTA CONTABIL DESCONTOS PAGAR"
        '
        'btn_Conta_CTB_Descontos_Pag
        '
        Me.btn_Conta_CTB_Descontos_Pag.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_CTB_Descontos_Pag.Location = New System.Drawing.Point(365, 2)
        Me.btn_Conta_CTB_Descontos_Pag.Name = "btn_Conta_CTB_Descontos_Pag"
        Me.btn_Conta_CTB_Descontos_Pag.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_CTB_Descontos_Pag.TabIndex = 1
        Me.btn_Conta_CTB_Descontos_Pag.TabStop = False
        Me.btn_Conta_CTB_Descontos_Pag.Tag = "tag_Conta_CTB_Descontos_Pag"
        Me.btn_Conta_CTB_Descontos_Pag.Text = "..."
        Me.btn_Conta_CTB_Descontos_Pag.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_CTB_Descontos_Pag.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(176, 7)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(111, 13)
        Me.Label16.TabIndex = 120
        Me.Label16.Tag = "tag_Conta_CTB_Descontos_Pag"
        Me.Label16.Text = "Conta CTB Descontos"
        '
        'txt_Conta_CTB_Descontos_Pag
        '
        Me.txt_Conta_CTB_Descontos_Pag.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_CTB_Descontos_Pag.Location = New System.Drawing.Point(304, 3)
        Me.txt_Conta_CTB_Descontos_Pag.Name = "txt_Conta_CTB_Descontos_Pag"
        Me.txt_Conta_CTB_Descontos_Pag.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_CTB_Descontos_Pag.TabIndex = 0
        Me.txt_Conta_CTB_Descontos_Pag.Tag = "tag_Conta_CTB_Descontos_Pag"
        Me.txt_Conta_CTB_Descontos_Pag.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_CTB_Juros_Pag
        '
        Me.lbl_Conta_CTB_Juros_Pag.AutoSize = True
        Me.lbl_Conta_CTB_Juros_Pag.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_CTB_Juros_Pag.Location = New System.Drawing.Point(392, 7)
        Me.lbl_Conta_CTB_Juros_Pag.Name = "lbl_Conta_CTB_Juros_Pag"
        Me.lbl_Conta_CTB_Juros_Pag.Size = New System.Drawing.Size(184, 13)
        Me.lbl_Conta_CTB_Juros_Pag.TabIndex = 117
        Me.lbl_Conta_CTB_Juros_Pag.Text = "CONTA CONTABIL JUROS PAGAR"
        '
        'btn_Conta_CTB_Juros_Pag
        '
        Me.btn_Conta_CTB_Juros_Pag.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_CTB_Juros_Pag.Location = New System.Drawing.Point(365, 2)
        Me.btn_Conta_CTB_Juros_Pag.Name = "btn_Conta_CTB_Juros_Pag"
        Me.btn_Conta_CTB_Juros_Pag.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_CTB_Juros_Pag.TabIndex = 1
        Me.btn_Conta_CTB_Juros_Pag.TabStop = False
        Me.btn_Conta_CTB_Juros_Pag.Tag = "tag_Conta_CTB_Juros_Pag"
        Me.btn_Conta_CTB_Juros_Pag.Text = "..."
        Me.btn_Conta_CTB_Juros_Pag.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_CTB_Juros_Pag.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(200, 7)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(87, 13)
        Me.Label18.TabIndex = 116
        Me.Label18.Tag = "tag_Conta_CTB_Juros_Pag"
        Me.Label18.Text = "Conta CTB Juros"
        '
        'txt_Conta_CTB_Juros_Pag
        '
        Me.txt_Conta_CTB_Juros_Pag.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_CTB_Juros_Pag.Location = New System.Drawing.Point(304, 3)
        Me.txt_Conta_CTB_Juros_Pag.Name = "txt_Conta_CTB_Juros_Pag"
        Me.txt_Conta_CTB_Juros_Pag.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_CTB_Juros_Pag.TabIndex = 0
        Me.txt_Conta_CTB_Juros_Pag.Tag = "tag_Conta_CTB_Juros_Pag"
        Me.txt_Conta_CTB_Juros_Pag.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(143, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(146, 13)
        Me.Label3.TabIndex = 119
        Me.Label3.Text = "Segue Número NF Formulário"
        '
        'cmb_Segue_NrNF
        '
        Me.cmb_Segue_NrNF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Segue_NrNF.FormattingEnabled = True
        Me.cmb_Segue_NrNF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Segue_NrNF.Location = New System.Drawing.Point(304, 3)
        Me.cmb_Segue_NrNF.Name = "cmb_Segue_NrNF"
        Me.cmb_Segue_NrNF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Segue_NrNF.TabIndex = 30
        '
        'lbl_CME_FUF
        '
        Me.lbl_CME_FUF.AutoSize = True
        Me.lbl_CME_FUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME_FUF.Location = New System.Drawing.Point(392, 7)
        Me.lbl_CME_FUF.Name = "lbl_CME_FUF"
        Me.lbl_CME_FUF.Size = New System.Drawing.Size(80, 13)
        Me.lbl_CME_FUF.TabIndex = 127
        Me.lbl_CME_FUF.Text = "CME FORA UF"
        '
        'btn_CME_DUF
        '
        Me.btn_CME_DUF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME_DUF.Location = New System.Drawing.Point(365, 2)
        Me.btn_CME_DUF.Name = "btn_CME_DUF"
        Me.btn_CME_DUF.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME_DUF.TabIndex = 3
        Me.btn_CME_DUF.Tag = "tag_cme_duf"
        Me.btn_CME_DUF.Text = "..."
        Me.btn_CME_DUF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME_DUF.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(183, 7)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(103, 13)
        Me.Label17.TabIndex = 126
        Me.Label17.Tag = "tag_cme_duf"
        Me.Label17.Text = "Natureza Dentro UF"
        '
        'txt_CME_FUF
        '
        Me.txt_CME_FUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME_FUF.Location = New System.Drawing.Point(304, 3)
        Me.txt_CME_FUF.Name = "txt_CME_FUF"
        Me.txt_CME_FUF.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME_FUF.TabIndex = 0
        Me.txt_CME_FUF.Tag = "tag_cme_fuf"
        Me.txt_CME_FUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_CME_DUF
        '
        Me.lbl_CME_DUF.AutoSize = True
        Me.lbl_CME_DUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME_DUF.Location = New System.Drawing.Point(392, 7)
        Me.lbl_CME_DUF.Name = "lbl_CME_DUF"
        Me.lbl_CME_DUF.Size = New System.Drawing.Size(94, 13)
        Me.lbl_CME_DUF.TabIndex = 125
        Me.lbl_CME_DUF.Text = "CME DENTRO UF"
        '
        'btn_CME_FUF
        '
        Me.btn_CME_FUF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME_FUF.Location = New System.Drawing.Point(365, 3)
        Me.btn_CME_FUF.Name = "btn_CME_FUF"
        Me.btn_CME_FUF.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME_FUF.TabIndex = 1
        Me.btn_CME_FUF.Tag = "tag_cme_fuf"
        Me.btn_CME_FUF.Text = "..."
        Me.btn_CME_FUF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME_FUF.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(194, 7)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(92, 13)
        Me.Label15.TabIndex = 124
        Me.Label15.Tag = "tag_cme_fuf"
        Me.Label15.Text = "Natureza Fora UF"
        '
        'txt_CME_DUF
        '
        Me.txt_CME_DUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME_DUF.Location = New System.Drawing.Point(304, 3)
        Me.txt_CME_DUF.Name = "txt_CME_DUF"
        Me.txt_CME_DUF.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME_DUF.TabIndex = 2
        Me.txt_CME_DUF.Tag = "tag_cme_duf"
        Me.txt_CME_DUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Cme_Ord_Compra
        '
        Me.btn_Cme_Ord_Compra.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cme_Ord_Compra.Location = New System.Drawing.Point(365, 2)
        Me.btn_Cme_Ord_Compra.Name = "btn_Cme_Ord_Compra"
        Me.btn_Cme_Ord_Compra.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cme_Ord_Compra.TabIndex = 5
        Me.btn_Cme_Ord_Compra.Tag = "tag_cme_ord_compra"
        Me.btn_Cme_Ord_Compra.Text = "..."
        Me.btn_Cme_Ord_Compra.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cme_Ord_Compra.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(131, 7)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(155, 13)
        Me.Label11.TabIndex = 131
        Me.Label11.Tag = "tag_cme_ord_compra"
        Me.Label11.Text = "Nat. Padrão Imp. Ord. Compra"
        '
        'lbl_Cme_Imp_Ord_Compra
        '
        Me.lbl_Cme_Imp_Ord_Compra.AutoSize = True
        Me.lbl_Cme_Imp_Ord_Compra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cme_Imp_Ord_Compra.Location = New System.Drawing.Point(392, 7)
        Me.lbl_Cme_Imp_Ord_Compra.Name = "lbl_Cme_Imp_Ord_Compra"
        Me.lbl_Cme_Imp_Ord_Compra.Size = New System.Drawing.Size(414, 13)
        Me.lbl_Cme_Imp_Ord_Compra.TabIndex = 130
        Me.lbl_Cme_Imp_Ord_Compra.Text = "CME PADRAO PARA IMPORTACAO DAS ORDENS DE COMPRAS NA ENTRADA"
        '
        'txt_Cme_Imp_Ord_Compra
        '
        Me.txt_Cme_Imp_Ord_Compra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cme_Imp_Ord_Compra.Location = New System.Drawing.Point(304, 3)
        Me.txt_Cme_Imp_Ord_Compra.Name = "txt_Cme_Imp_Ord_Compra"
        Me.txt_Cme_Imp_Ord_Compra.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cme_Imp_Ord_Compra.TabIndex = 4
        Me.txt_Cme_Imp_Ord_Compra.Tag = "tag_cme_ord_compra"
        Me.txt_Cme_Imp_Ord_Compra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(163, 7)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(126, 13)
        Me.Label22.TabIndex = 138
        Me.Label22.Text = "Modelo Impressão Danfe"
        '
        'cmb_Layout_Danfe
        '
        Me.cmb_Layout_Danfe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Layout_Danfe.FormattingEnabled = True
        Me.cmb_Layout_Danfe.Items.AddRange(New Object() {"Retrato", "Paisagem"})
        Me.cmb_Layout_Danfe.Location = New System.Drawing.Point(304, 3)
        Me.cmb_Layout_Danfe.Name = "cmb_Layout_Danfe"
        Me.cmb_Layout_Danfe.Size = New System.Drawing.Size(154, 21)
        Me.cmb_Layout_Danfe.TabIndex = 31
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(127, 7)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(162, 13)
        Me.Label24.TabIndex = 140
        Me.Label24.Text = "Nr. Casas Decimais Quantidades"
        '
        'cmb_Nr_Casas_Decimais_Quantidades
        '
        Me.cmb_Nr_Casas_Decimais_Quantidades.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Nr_Casas_Decimais_Quantidades.FormattingEnabled = True
        Me.cmb_Nr_Casas_Decimais_Quantidades.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7"})
        Me.cmb_Nr_Casas_Decimais_Quantidades.Location = New System.Drawing.Point(304, 3)
        Me.cmb_Nr_Casas_Decimais_Quantidades.Name = "cmb_Nr_Casas_Decimais_Quantidades"
        Me.cmb_Nr_Casas_Decimais_Quantidades.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Nr_Casas_Decimais_Quantidades.TabIndex = 32
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(124, 7)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(165, 13)
        Me.Label25.TabIndex = 142
        Me.Label25.Text = "Nr. Casas Decimais Valor Unitário"
        '
        'cmb_Nr_Casas_Decimais_Valor_Unitario
        '
        Me.cmb_Nr_Casas_Decimais_Valor_Unitario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Nr_Casas_Decimais_Valor_Unitario.FormattingEnabled = True
        Me.cmb_Nr_Casas_Decimais_Valor_Unitario.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7"})
        Me.cmb_Nr_Casas_Decimais_Valor_Unitario.Location = New System.Drawing.Point(304, 3)
        Me.cmb_Nr_Casas_Decimais_Valor_Unitario.Name = "cmb_Nr_Casas_Decimais_Valor_Unitario"
        Me.cmb_Nr_Casas_Decimais_Valor_Unitario.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Nr_Casas_Decimais_Valor_Unitario.TabIndex = 33
        '
        'lbl_Historico_Devolucao
        '
        Me.lbl_Historico_Devolucao.AutoSize = True
        Me.lbl_Historico_Devolucao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico_Devolucao.Location = New System.Drawing.Point(392, 7)
        Me.lbl_Historico_Devolucao.Name = "lbl_Historico_Devolucao"
        Me.lbl_Historico_Devolucao.Size = New System.Drawing.Size(139, 13)
        Me.lbl_Historico_Devolucao.TabIndex = 258
        Me.lbl_Historico_Devolucao.Text = "HISTORICO DEVOLUCAO"
        '
        'btn_Historico_Devolucao
        '
        Me.btn_Historico_Devolucao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico_Devolucao.Location = New System.Drawing.Point(365, 2)
        Me.btn_Historico_Devolucao.Name = "btn_Historico_Devolucao"
        Me.btn_Historico_Devolucao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico_Devolucao.TabIndex = 69
        Me.btn_Historico_Devolucao.TabStop = False
        Me.btn_Historico_Devolucao.Tag = "tag_Historico_Devolucao"
        Me.btn_Historico_Devolucao.Text = "..."
        Me.btn_Historico_Devolucao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico_Devolucao.UseVisualStyleBackColor = True
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(188, 7)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(101, 13)
        Me.Label47.TabIndex = 257
        Me.Label47.Tag = "tag_Historico_Devolucao"
        Me.Label47.Text = "Histórico Devolução"
        '
        'txt_Historico_Devolucao
        '
        Me.txt_Historico_Devolucao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico_Devolucao.Location = New System.Drawing.Point(304, 3)
        Me.txt_Historico_Devolucao.Name = "txt_Historico_Devolucao"
        Me.txt_Historico_Devolucao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico_Devolucao.TabIndex = 68
        Me.txt_Historico_Devolucao.Tag = "tag_Historico_Devolucao"
        Me.txt_Historico_Devolucao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Corrente_Devolucao
        '
        Me.lbl_Conta_Corrente_Devolucao.AutoSize = True
        Me.lbl_Conta_Corrente_Devolucao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente_Devolucao.Location = New System.Drawing.Point(392, 7)
        Me.lbl_Conta_Corrente_Devolucao.Name = "lbl_Conta_Corrente_Devolucao"
        Me.lbl_Conta_Corrente_Devolucao.Size = New System.Drawing.Size(173, 13)
        Me.lbl_Conta_Corrente_Devolucao.TabIndex = 254
        Me.lbl_Conta_Corrente_Devolucao.Text = "CONTA CORRENTE DEVOLUCAO"
        '
        'btn_Testar_URL_WS
        '
        Me.btn_Testar_URL_WS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Testar_URL_WS.Location = New System.Drawing.Point(895, 2)
        Me.btn_Testar_URL_WS.Name = "btn_Testar_URL_WS"
        Me.btn_Testar_URL_WS.Size = New System.Drawing.Size(95, 23)
        Me.btn_Testar_URL_WS.TabIndex = 52
        Me.btn_Testar_URL_WS.Tag = "tag_urlwebservice"
        Me.btn_Testar_URL_WS.Text = "Testar"
        Me.btn_Testar_URL_WS.UseVisualStyleBackColor = True
        '
        'txt_Empresa_Mivorio
        '
        Me.txt_Empresa_Mivorio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Empresa_Mivorio.Location = New System.Drawing.Point(302, 144)
        Me.txt_Empresa_Mivorio.Name = "txt_Empresa_Mivorio"
        Me.txt_Empresa_Mivorio.Size = New System.Drawing.Size(60, 21)
        Me.txt_Empresa_Mivorio.TabIndex = 8
        Me.txt_Empresa_Mivorio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Conta_Corrente_Devolucao
        '
        Me.btn_Conta_Corrente_Devolucao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente_Devolucao.Location = New System.Drawing.Point(365, 2)
        Me.btn_Conta_Corrente_Devolucao.Name = "btn_Conta_Corrente_Devolucao"
        Me.btn_Conta_Corrente_Devolucao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente_Devolucao.TabIndex = 67
        Me.btn_Conta_Corrente_Devolucao.TabStop = False
        Me.btn_Conta_Corrente_Devolucao.Tag = "tag_Conta_Corrente_Devolucao"
        Me.btn_Conta_Corrente_Devolucao.Text = "..."
        Me.btn_Conta_Corrente_Devolucao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente_Devolucao.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(94, 148)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(190, 13)
        Me.Label41.TabIndex = 250
        Me.Label41.Text = "Cód. Empresa Mivorio Tributário"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(154, 7)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(135, 13)
        Me.Label45.TabIndex = 253
        Me.Label45.Tag = "tag_Conta_Corrente_Devolucao"
        Me.Label45.Text = "Conta Corrente Devolução"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(247, 172)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(37, 13)
        Me.Label29.TabIndex = 246
        Me.Label29.Text = "Ativa"
        '
        'txt_Conta_Corrente_Devolucao
        '
        Me.txt_Conta_Corrente_Devolucao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente_Devolucao.Location = New System.Drawing.Point(304, 3)
        Me.txt_Conta_Corrente_Devolucao.Name = "txt_Conta_Corrente_Devolucao"
        Me.txt_Conta_Corrente_Devolucao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente_Devolucao.TabIndex = 66
        Me.txt_Conta_Corrente_Devolucao.Tag = "tag_Conta_Corrente_Devolucao"
        Me.txt_Conta_Corrente_Devolucao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmb_Ativa
        '
        Me.cmb_Ativa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ativa.FormattingEnabled = True
        Me.cmb_Ativa.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Ativa.Location = New System.Drawing.Point(302, 168)
        Me.cmb_Ativa.Name = "cmb_Ativa"
        Me.cmb_Ativa.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Ativa.TabIndex = 9
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(100, 7)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(189, 13)
        Me.Label23.TabIndex = 244
        Me.Label23.Text = "Usa Plano Padrão Integração Contábil"
        '
        'cmb_Usar_Plano_Padrao_Integracao_Contabil
        '
        Me.cmb_Usar_Plano_Padrao_Integracao_Contabil.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Usar_Plano_Padrao_Integracao_Contabil.FormattingEnabled = True
        Me.cmb_Usar_Plano_Padrao_Integracao_Contabil.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Usar_Plano_Padrao_Integracao_Contabil.Location = New System.Drawing.Point(304, 3)
        Me.cmb_Usar_Plano_Padrao_Integracao_Contabil.Name = "cmb_Usar_Plano_Padrao_Integracao_Contabil"
        Me.cmb_Usar_Plano_Padrao_Integracao_Contabil.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Usar_Plano_Padrao_Integracao_Contabil.TabIndex = 64
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(147, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(142, 13)
        Me.Label5.TabIndex = 242
        Me.Label5.Text = "Regime Apuração de Custos"
        '
        'cmb_Regima_Apuracao_Custos
        '
        Me.cmb_Regima_Apuracao_Custos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Regima_Apuracao_Custos.FormattingEnabled = True
        Me.cmb_Regima_Apuracao_Custos.Items.AddRange(New Object() {"Não Usa Desdobramento", "Competência", "Caixa", "Competência/Caixa"})
        Me.cmb_Regima_Apuracao_Custos.Location = New System.Drawing.Point(304, 3)
        Me.cmb_Regima_Apuracao_Custos.Name = "cmb_Regima_Apuracao_Custos"
        Me.cmb_Regima_Apuracao_Custos.Size = New System.Drawing.Size(216, 21)
        Me.cmb_Regima_Apuracao_Custos.TabIndex = 63
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(99, 7)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(190, 13)
        Me.Label53.TabIndex = 240
        Me.Label53.Text = "Forma Faturamento Ordem de Serviço"
        '
        'cmb_Forma_Faturamento_OS
        '
        Me.cmb_Forma_Faturamento_OS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Forma_Faturamento_OS.FormattingEnabled = True
        Me.cmb_Forma_Faturamento_OS.Items.AddRange(New Object() {"Agrupado", "Individual"})
        Me.cmb_Forma_Faturamento_OS.Location = New System.Drawing.Point(304, 3)
        Me.cmb_Forma_Faturamento_OS.Name = "cmb_Forma_Faturamento_OS"
        Me.cmb_Forma_Faturamento_OS.Size = New System.Drawing.Size(135, 21)
        Me.cmb_Forma_Faturamento_OS.TabIndex = 60
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(148, 7)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(141, 13)
        Me.Label52.TabIndex = 238
        Me.Label52.Text = "Gerar Data Hora Nota Fiscal"
        '
        'cmb_Data_Hora_NF
        '
        Me.cmb_Data_Hora_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Data_Hora_NF.FormattingEnabled = True
        Me.cmb_Data_Hora_NF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Data_Hora_NF.Location = New System.Drawing.Point(304, 3)
        Me.cmb_Data_Hora_NF.Name = "cmb_Data_Hora_NF"
        Me.cmb_Data_Hora_NF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Data_Hora_NF.TabIndex = 62
        '
        'txt_NrRenasem
        '
        Me.txt_NrRenasem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrRenasem.Location = New System.Drawing.Point(304, 3)
        Me.txt_NrRenasem.MaxLength = 50
        Me.txt_NrRenasem.Name = "txt_NrRenasem"
        Me.txt_NrRenasem.Size = New System.Drawing.Size(216, 21)
        Me.txt_NrRenasem.TabIndex = 59
        Me.txt_NrRenasem.Tag = "tag_Renasem"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(198, 7)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(91, 13)
        Me.Label51.TabIndex = 236
        Me.Label51.Tag = "tag_Renasem"
        Me.Label51.Text = "Número Renasem"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(136, 7)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(153, 13)
        Me.Label49.TabIndex = 234
        Me.Label49.Text = "Módulo de Recepção de NFS-e"
        '
        'cmb_Recepcao_NFSe
        '
        Me.cmb_Recepcao_NFSe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Recepcao_NFSe.FormattingEnabled = True
        Me.cmb_Recepcao_NFSe.Items.AddRange(New Object() {"NÃO CONFIGURADO", "ABACO", "ABASE", "AGILI", "AGILI BLUE", "AGILI BLUE - CORE", "BHSISS", "BOA-NOTA", "CENTI", "CONAM", "CONSIST e.ISS", "COPLAN", "DBSELLER", "DEISS", "DSFNET", "DUETO", "E-TRANSPARENCIA", "ELOTECH", "EQUIPLANO", "FINTELISS", "FLY-NOTA", "GEFISCO", "GIAP", "GINFES", "GINFES-FORTALEZA", "GOV-DIGITAL", "GOVBR", "GOVERNA", "INFISC", "IPM", "IPM WS", "ISISS", "ISS ONLINE", "ISSINTEL", "ISSNET", "ISSWEB", "MGM", "MODERNA", "NOTA LEGAL", "NOTABLU", "NOTACONTROL", "NOTA NACIONAL", "PRODATA", "PRÓPRIO DO MUNICÍPIO", "PUBLICA", "SAFEWEB", "SEMFAZONLINE", "SIAP", "SIAPPA", "SIGISS", "SIMPLISS", "SINSOFT", "SISNFE", "SMARAPD", "SOFTPLAN", "THEMA", "WEBISS"})
        Me.cmb_Recepcao_NFSe.Location = New System.Drawing.Point(304, 3)
        Me.cmb_Recepcao_NFSe.Name = "cmb_Recepcao_NFSe"
        Me.cmb_Recepcao_NFSe.Size = New System.Drawing.Size(216, 21)
        Me.cmb_Recepcao_NFSe.TabIndex = 58
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(94, 7)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(195, 13)
        Me.Label21.TabIndex = 232
        Me.Label21.Text = "Nome Venda Produto na Emissão de NF"
        '
        'cmb_Nome_Venda_Produto_EmissaoNF
        '
        Me.cmb_Nome_Venda_Produto_EmissaoNF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Nome_Venda_Produto_EmissaoNF.FormattingEnabled = True
        Me.cmb_Nome_Venda_Produto_EmissaoNF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Nome_Venda_Produto_EmissaoNF.Location = New System.Drawing.Point(304, 3)
        Me.cmb_Nome_Venda_Produto_EmissaoNF.Name = "cmb_Nome_Venda_Produto_EmissaoNF"
        Me.cmb_Nome_Venda_Produto_EmissaoNF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Nome_Venda_Produto_EmissaoNF.TabIndex = 57
        '
        'lbl_Tabela_Preco
        '
        Me.lbl_Tabela_Preco.AutoSize = True
        Me.lbl_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tabela_Preco.Location = New System.Drawing.Point(392, 7)
        Me.lbl_Tabela_Preco.Name = "lbl_Tabela_Preco"
        Me.lbl_Tabela_Preco.Size = New System.Drawing.Size(88, 13)
        Me.lbl_Tabela_Preco.TabIndex = 230
        Me.lbl_Tabela_Preco.Text = "TABELA PRECO"
        '
        'btn_Tabela_Preco
        '
        Me.btn_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tabela_Preco.Location = New System.Drawing.Point(365, 2)
        Me.btn_Tabela_Preco.Name = "btn_Tabela_Preco"
        Me.btn_Tabela_Preco.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tabela_Preco.TabIndex = 56
        Me.btn_Tabela_Preco.TabStop = False
        Me.btn_Tabela_Preco.Tag = "tag_Tabela_Preco"
        Me.btn_Tabela_Preco.Text = "..."
        Me.btn_Tabela_Preco.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tabela_Preco.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(220, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(69, 13)
        Me.Label9.TabIndex = 229
        Me.Label9.Tag = "tag_Tabela_Preco"
        Me.Label9.Text = "Tabela Preço"
        '
        'txt_Tabela_Preco
        '
        Me.txt_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tabela_Preco.Location = New System.Drawing.Point(304, 3)
        Me.txt_Tabela_Preco.Name = "txt_Tabela_Preco"
        Me.txt_Tabela_Preco.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tabela_Preco.TabIndex = 55
        Me.txt_Tabela_Preco.Tag = "tag_Tabela_Preco"
        Me.txt_Tabela_Preco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_URLWebService
        '
        Me.lab_URLWebService.AutoSize = True
        Me.lab_URLWebService.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_URLWebService.Location = New System.Drawing.Point(155, 7)
        Me.lab_URLWebService.Name = "lab_URLWebService"
        Me.lab_URLWebService.Size = New System.Drawing.Size(134, 13)
        Me.lab_URLWebService.TabIndex = 226
        Me.lab_URLWebService.Tag = "tag_urlwebservice"
        Me.lab_URLWebService.Text = "Endereço URL WebService"
        '
        'txt_URLWebService
        '
        Me.txt_URLWebService.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_URLWebService.Location = New System.Drawing.Point(304, 3)
        Me.txt_URLWebService.Name = "txt_URLWebService"
        Me.txt_URLWebService.Size = New System.Drawing.Size(589, 21)
        Me.txt_URLWebService.TabIndex = 51
        Me.txt_URLWebService.Tag = "tag_urlwebservice"
        '
        'lab_Integra_WebService
        '
        Me.lab_Integra_WebService.AutoSize = True
        Me.lab_Integra_WebService.Location = New System.Drawing.Point(148, 7)
        Me.lab_Integra_WebService.Name = "lab_Integra_WebService"
        Me.lab_Integra_WebService.Size = New System.Drawing.Size(141, 13)
    End Sub


End Class
