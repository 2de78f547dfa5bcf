Partial Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim DataGridViewCellStyle1 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As DataGridViewCellStyle = New DataGridViewCellStyle()
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CLIENTE.DefaultCellStyle = DataGridViewCellStyle1
        Me.CD_CLIENTE.HeaderText = "Cód. Cliente"
        Me.CD_CLIENTE.MinimumWidth = 110
        Me.CD_CLIENTE.Name = "CD_CLIENTE"
        Me.CD_CLIENTE.ReadOnly = True
        Me.CD_CLIENTE.Width = 110
        '
        'DS_CLIENTE
        '
        Me.DS_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CLIENTE.DataPropertyName = "DS_CLIENTE"
        Me.DS_CLIENTE.HeaderText = "Cliente"
        Me.DS_CLIENTE.MinimumWidth = 110
        Me.DS_CLIENTE.Name = "DS_CLIENTE"
        Me.DS_CLIENTE.ReadOnly = True
        Me.DS_CLIENTE.Width = 200
        '
        'DS_FANTASIA
        '
        Me.DS_FANTASIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FANTASIA.DataPropertyName = "DS_FANTASIA"
        Me.DS_FANTASIA.HeaderText = "Fantasia"
        Me.DS_FANTASIA.MinimumWidth = 110
        Me.DS_FANTASIA.Name = "DS_FANTASIA"
        Me.DS_FANTASIA.ReadOnly = True
        Me.DS_FANTASIA.Width = 110
        '
        '_CD_PORTADOR
        '
        Me._CD_PORTADOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._CD_PORTADOR.DataPropertyName = "CD_PORTADOR"
        Me._CD_PORTADOR.HeaderText = "Cod."
        Me._CD_PORTADOR.Name = "_CD_PORTADOR"
        Me._CD_PORTADOR.ReadOnly = True
        Me._CD_PORTADOR.Visible = False
        '
        'DS_PORTADOR
        '
        Me.DS_PORTADOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_PORTADOR.DataPropertyName = "DS_PORTADOR"
        Me.DS_PORTADOR.HeaderText = "Portador"
        Me.DS_PORTADOR.MinimumWidth = 110
        Me.DS_PORTADOR.Name = "DS_PORTADOR"
        Me.DS_PORTADOR.ReadOnly = True
        Me.DS_PORTADOR.Width = 110
        '
        'DS_OBS
        '
        Me.DS_OBS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_OBS.DataPropertyName = "DS_OBS"
        Me.DS_OBS.HeaderText = "Observações"
        Me.DS_OBS.MinimumWidth = 110
        Me.DS_OBS.Name = "DS_OBS"
        Me.DS_OBS.Width = 110
        '
        'DS_OBS_BAIXA_CR
        '
        Me.DS_OBS_BAIXA_CR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_OBS_BAIXA_CR.DataPropertyName = "DS_OBS_BAIXA"
        Me.DS_OBS_BAIXA_CR.HeaderText = "Obs. Baixa"
        Me.DS_OBS_BAIXA_CR.MinimumWidth = 110
        Me.DS_OBS_BAIXA_CR.Name = "DS_OBS_BAIXA_CR"
        Me.DS_OBS_BAIXA_CR.Width = 110
        '
        'DS_REFERENTE
        '
        Me.DS_REFERENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_REFERENTE.DataPropertyName = "DS_REFERENTE"
        Me.DS_REFERENTE.HeaderText = "Referente"
        Me.DS_REFERENTE.MinimumWidth = 110
        Me.DS_REFERENTE.Name = "DS_REFERENTE"
        Me.DS_REFERENTE.Width = 110
        '
        'DS_SITUACAO
        '
        Me.DS_SITUACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_SITUACAO.DataPropertyName = "DS_SITUACAO"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_SITUACAO.DefaultCellStyle = DataGridViewCellStyle2
        Me.DS_SITUACAO.HeaderText = "Situação"
        Me.DS_SITUACAO.MinimumWidth = 110
        Me.DS_SITUACAO.Name = "DS_SITUACAO"
        Me.DS_SITUACAO.ReadOnly = True
        Me.DS_SITUACAO.Width = 110
        '
        '_X_AUTORIZADO_EXTENSO
        '
        Me._X_AUTORIZADO_EXTENSO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._X_AUTORIZADO_EXTENSO.DataPropertyName = "X_AUTORIZADO_EXTENSO"
        Me._X_AUTORIZADO_EXTENSO.HeaderText = "Aut."
        Me._X_AUTORIZADO_EXTENSO.Name = "_X_AUTORIZADO_EXTENSO"
        Me._X_AUTORIZADO_EXTENSO.ReadOnly = True
        Me._X_AUTORIZADO_EXTENSO.ToolTipText = "Título Autorizado para Pagamento"
        Me._X_AUTORIZADO_EXTENSO.Visible = False
        Me._X_AUTORIZADO_EXTENSO.Width = 110
        '
        '_VL_JUROS_CALCULADO_BAIXA_TITULOS
        '
        Me._VL_JUROS_CALCULADO_BAIXA_TITULOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._VL_JUROS_CALCULADO_BAIXA_TITULOS.DataPropertyName = "VL_JUROS_CALCULADO_BAIXA_TITULOS"
        Me._VL_JUROS_CALCULADO_BAIXA_TITULOS.HeaderText = "VL_JUROS_CALCULADO_BAIXA_TITULOS"
        Me._VL_JUROS_CALCULADO_BAIXA_TITULOS.MinimumWidth = 110
        Me._VL_JUROS_CALCULADO_BAIXA_TITULOS.Name = "_VL_JUROS_CALCULADO_BAIXA_TITULOS"
        Me._VL_JUROS_CALCULADO_BAIXA_TITULOS.Visible = False
        Me._VL_JUROS_CALCULADO_BAIXA_TITULOS.Width = 110
        '
        'VL_RECEBIDO
        '
        Me.VL_RECEBIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_RECEBIDO.DataPropertyName = "VL_RECEBIDO"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "N2"
        DataGridViewCellStyle3.NullValue = "0"
        Me.VL_RECEBIDO.DefaultCellStyle = DataGridViewCellStyle3
        Me.VL_RECEBIDO.HeaderText = "Vl. Recebido"
        Me.VL_RECEBIDO.MinimumWidth = 110
        Me.VL_RECEBIDO.Name = "VL_RECEBIDO"
        Me.VL_RECEBIDO.ReadOnly = True
        Me.VL_RECEBIDO.Width = 110
        '
        'VL_DESCONTO
        '
        Me.VL_DESCONTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO.DataPropertyName = "VL_DESCONTO"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = "0"
        Me.VL_DESCONTO.DefaultCellStyle = DataGridViewCellStyle4
        Me.VL_DESCONTO.HeaderText = "Vl. Desc."
        Me.VL_DESCONTO.MinimumWidth = 110
        Me.VL_DESCONTO.Name = "VL_DESCONTO"
        Me.VL_DESCONTO.ReadOnly = True
        Me.VL_DESCONTO.Width = 110
        '
        'VL_JURO
        '
        Me.VL_JURO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_JURO.DataPropertyName = "VL_JURO"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N2"
        DataGridViewCellStyle5.NullValue = "0"
        Me.VL_JURO.DefaultCellStyle = DataGridViewCellStyle5
        Me.VL_JURO.HeaderText = "Vl. Juros Rec"
        Me.VL_JURO.MinimumWidth = 110
        Me.VL_JURO.Name = "VL_JURO"
        Me.VL_JURO.ReadOnly = True
        Me.VL_JURO.Width = 110
        '
        'VL_MULTA_REC
        '
        Me.VL_MULTA_REC.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_MULTA_REC.DataPropertyName = "VL_MULTA"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N2"
        DataGridViewCellStyle6.NullValue = "0,00"
        Me.VL_MULTA_REC.DefaultCellStyle = DataGridViewCellStyle6
        Me.VL_MULTA_REC.HeaderText = "Vl. Multa Rec"
        Me.VL_MULTA_REC.MinimumWidth = 110
        Me.VL_MULTA_REC.Name = "VL_MULTA_REC"
        Me.VL_MULTA_REC.ReadOnly = True
        Me.VL_MULTA_REC.Width = 110
        '
        'DT_PAGAMENTO_CR
        '
        Me.DT_PAGAMENTO_CR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_PAGAMENTO_CR.DataPropertyName = "DT_PAGAMENTO"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_PAGAMENTO_CR.DefaultCellStyle = DataGridViewCellStyle7
        Me.DT_PAGAMENTO_CR.HeaderText = "Dt. Recebimento"
        Me.DT_PAGAMENTO_CR.MinimumWidth = 110
        Me.DT_PAGAMENTO_CR.Name = "DT_PAGAMENTO_CR"
        Me.DT_PAGAMENTO_CR.ReadOnly = True
        Me.DT_PAGAMENTO_CR.Width = 110
        '
        'VL_SALDO
        '
        Me.VL_SALDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_SALDO.DataPropertyName = "VL_SALDO"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N2"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.VL_SALDO.DefaultCellStyle = DataGridViewCellStyle8
        Me.VL_SALDO.HeaderText = "Vl. Saldo"
        Me.VL_SALDO.MinimumWidth = 110
        Me.VL_SALDO.Name = "VL_SALDO"
        Me.VL_SALDO.ReadOnly = True
        Me.VL_SALDO.Width = 110
        '
        'CD_NOTA_FATURAMENTO
        '
        Me.CD_NOTA_FATURAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_NOTA_FATURAMENTO.DataPropertyName = "CD_NOTA_FATURAMENTO"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_NOTA_FATURAMENTO.DefaultCellStyle = DataGridViewCellStyle9
        Me.CD_NOTA_FATURAMENTO.HeaderText = "Cód. Lcto. Venda"
        Me.CD_NOTA_FATURAMENTO.MinimumWidth = 110
        Me.CD_NOTA_FATURAMENTO.Name = "CD_NOTA_FATURAMENTO"
        Me.CD_NOTA_FATURAMENTO.ReadOnly = True
        Me.CD_NOTA_FATURAMENTO.Width = 110
        '
        '_X_MOVIMENTA_LIMITE_CREDITO
        '
        Me._X_MOVIMENTA_LIMITE_CREDITO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._X_MOVIMENTA_LIMITE_CREDITO.DataPropertyName = "X_MOVIMENTA_LIMITE_CREDITO"
        Me._X_MOVIMENTA_LIMITE_CREDITO.HeaderText = "X_MOVIMENTA_LIMITE_CREDITO"
        Me._X_MOVIMENTA_LIMITE_CREDITO.MinimumWidth = 110
        Me._X_MOVIMENTA_LIMITE_CREDITO.Name = "_X_MOVIMENTA_LIMITE_CREDITO"
        Me._X_MOVIMENTA_LIMITE_CREDITO.ReadOnly = True
        Me._X_MOVIMENTA_LIMITE_CREDITO.Visible = False
        Me._X_MOVIMENTA_LIMITE_CREDITO.Width = 110
        '
        '_CD_MOEDA
        '
        Me._CD_MOEDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._CD_MOEDA.DataPropertyName = "CD_MOEDA"
        Me._CD_MOEDA.HeaderText = "CD_MOEDA"
        Me._CD_MOEDA.MinimumWidth = 110
        Me._CD_MOEDA.Name = "_CD_MOEDA"
        Me._CD_MOEDA.ReadOnly = True
        Me._CD_MOEDA.Visible = False
        Me._CD_MOEDA.Width = 110
        '
        '_VL_COTACAO
        '
        Me._VL_COTACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._VL_COTACAO.DataPropertyName = "VL_COTACAO"
        Me._VL_COTACAO.HeaderText = "VL_COTACAO"
        Me._VL_COTACAO.MinimumWidth = 110
        Me._VL_COTACAO.Name = "_VL_COTACAO"
        Me._VL_COTACAO.ReadOnly = True
        Me._VL_COTACAO.Visible = False
        Me._VL_COTACAO.Width = 110
        '
        '_VL_JUROS_MENSAL
        '
        Me._VL_JUROS_MENSAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._VL_JUROS_MENSAL.DataPropertyName = "VL_JUROS_MENSAL"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "N2"
        DataGridViewCellStyle10.NullValue = "0"
        Me._VL_JUROS_MENSAL.DefaultCellStyle = DataGridViewCellStyle10
        Me._VL_JUROS_MENSAL.HeaderText = "Juros"
        Me._VL_JUROS_MENSAL.Name = "_VL_JUROS_MENSAL"
        Me._VL_JUROS_MENSAL.ReadOnly = True
        Me._VL_JUROS_MENSAL.Visible = False
        '
        'VL_MULTA_MENSAL
        '
        Me.VL_MULTA_MENSAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_MULTA_MENSAL.DataPropertyName = "VL_MULTA_MENSAL"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "N2"
        DataGridViewCellStyle11.NullValue = "0"
        Me.VL_MULTA_MENSAL.DefaultCellStyle = DataGridViewCellStyle11
        Me.VL_MULTA_MENSAL.HeaderText = "Multa"
        Me.VL_MULTA_MENSAL.MinimumWidth = 110
        Me.VL_MULTA_MENSAL.Name = "VL_MULTA_MENSAL"
        Me.VL_MULTA_MENSAL.ReadOnly = True
        Me.VL_MULTA_MENSAL.Width = 110
        '
        '_VL_SALDO_JUROS
        '
        Me._VL_SALDO_JUROS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._VL_SALDO_JUROS.DataPropertyName = "VL_SALDO_JUROS"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "N2"
        DataGridViewCellStyle12.NullValue = "0"
        Me._VL_SALDO_JUROS.DefaultCellStyle = DataGridViewCellStyle12
        Me._VL_SALDO_JUROS.HeaderText = "Saldo Total"
        Me._VL_SALDO_JUROS.Name = "_VL_SALDO_JUROS"
        Me._VL_SALDO_JUROS.ReadOnly = True
        Me._VL_SALDO_JUROS.Visible = False
        '
        '_X_CHEQUE
        '
        Me._X_CHEQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._X_CHEQUE.DataPropertyName = "X_CHEQUE"
        Me._X_CHEQUE.HeaderText = "X_CHEQUE"
        Me._X_CHEQUE.MinimumWidth = 110
        Me._X_CHEQUE.Name = "_X_CHEQUE"
        Me._X_CHEQUE.ReadOnly = True
        Me._X_CHEQUE.Visible = False
        Me._X_CHEQUE.Width = 110
        '
        '_CD_CONVENIO_LANCAMENTO
        '
        Me._CD_CONVENIO_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._CD_CONVENIO_LANCAMENTO.DataPropertyName = "CD_CONVENIO_LANCAMENTO"
        Me._CD_CONVENIO_LANCAMENTO.HeaderText = "CD_CONVENIO_LANCAMENTO"
        Me._CD_CONVENIO_LANCAMENTO.MinimumWidth = 110
        Me._CD_CONVENIO_LANCAMENTO.Name = "_CD_CONVENIO_LANCAMENTO"
        Me._CD_CONVENIO_LANCAMENTO.Visible = False
        Me._CD_CONVENIO_LANCAMENTO.Width = 110
        '
        '_PR_DESCONTO_CONVENIO_ENTIDADE
        '
        Me._PR_DESCONTO_CONVENIO_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._PR_DESCONTO_CONVENIO_ENTIDADE.DataPropertyName = "PR_DESCONTO_CONVENIO_ENTIDADE"
        Me._PR_DESCONTO_CONVENIO_ENTIDADE.HeaderText = "PR_DESCONTO_CONVENIO_ENTIDADE"
        Me._PR_DESCONTO_CONVENIO_ENTIDADE.MinimumWidth = 110
        Me._PR_DESCONTO_CONVENIO_ENTIDADE.Name = "_PR_DESCONTO_CONVENIO_ENTIDADE"
        Me._PR_DESCONTO_CONVENIO_ENTIDADE.Visible = False
        Me._PR_DESCONTO_CONVENIO_ENTIDADE.Width = 110
        '
        '_CD_ITEM
        '
        Me._CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._CD_ITEM.DataPropertyName = "CD_ITEM"
        Me._CD_ITEM.HeaderText = "CD_ITEM"
        Me._CD_ITEM.MinimumWidth = 110
        Me._CD_ITEM.Name = "_CD_ITEM"
        Me._CD_ITEM.Visible = False
        Me._CD_ITEM.Width = 110
        '
        '_CD_ID_BAIXA
        '
        Me._CD_ID_BAIXA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._CD_ID_BAIXA.DataPropertyName = "CD_ID_BAIXA"
        Me._CD_ID_BAIXA.HeaderText = "CD_ID_BAIXA"
        Me._CD_ID_BAIXA.MinimumWidth = 110
        Me._CD_ID_BAIXA.Name = "_CD_ID_BAIXA"
        Me._CD_ID_BAIXA.ReadOnly = True
        Me._CD_ID_BAIXA.Visible = False
        Me._CD_ID_BAIXA.Width = 110
        '
        'CD_NOTA_EMITIDA_CR
        '
        Me.CD_NOTA_EMITIDA_CR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_NOTA_EMITIDA_CR.DataPropertyName = "CD_NOTA_EMITIDA"
        Me.CD_NOTA_EMITIDA_CR.HeaderText = "Cód. Lcto. Outras Notas"
        Me.CD_NOTA_EMITIDA_CR.MinimumWidth = 200
        Me.CD_NOTA_EMITIDA_CR.Name = "CD_NOTA_EMITIDA_CR"
        Me.CD_NOTA_EMITIDA_CR.Width = 200
        '
        'DS_CODIGO_BARRA_LINHA_DIGITAVEL_ARECEBER
        '
        Me.DS_CODIGO_BARRA_LINHA_DIGITAVEL_ARECEBER.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CODIGO_BARRA_LINHA_DIGITAVEL_ARECEBER.DataPropertyName = "DS_CODIGO_BARRA_LINHA_DIGITAVEL"
        Me.DS_CODIGO_BARRA_LINHA_DIGITAVEL_ARECEBER.HeaderText = "Cód. Barras / Linha Digitável"
        Me.DS_CODIGO_BARRA_LINHA_DIGITAVEL_ARECEBER.MinimumWidth = 220
        Me.DS_CODIGO_BARRA_LINHA_DIGITAVEL_ARECEBER.Name = "DS_CODIGO_BARRA_LINHA_DIGITAVEL_ARECEBER"
        Me.DS_CODIGO_BARRA_LINHA_DIGITAVEL_ARECEBER.Width = 220
        '
        'VL_OUTROS_ACRESCIMOS_CR
        '
        Me.VL_OUTROS_ACRESCIMOS_CR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_OUTROS_ACRESCIMOS_CR.DataPropertyName = "VL_OUTROS_ACRESCIMOS_CR"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "N2"
        Me.VL_OUTROS_ACRESCIMOS_CR.DefaultCellStyle = DataGridViewCellStyle13
        Me.VL_OUTROS_ACRESCIMOS_CR.HeaderText = "Vl. Outros Acrésc."
        Me.VL_OUTROS_ACRESCIMOS_CR.MinimumWidth = 110
        Me.VL_OUTROS_ACRESCIMOS_CR.Name = "VL_OUTROS_ACRESCIMOS_CR"
        Me.VL_OUTROS_ACRESCIMOS_CR.ReadOnly = True
        Me.VL_OUTROS_ACRESCIMOS_CR.Width = 110
        '
        'VL_OUTRAS_DEDUCOES_CR
        '
        Me.VL_OUTRAS_DEDUCOES_CR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_OUTRAS_DEDUCOES_CR.DataPropertyName = "VL_OUTRAS_DEDUCOES_CR"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "N2"
        Me.VL_OUTRAS_DEDUCOES_CR.DefaultCellStyle = DataGridViewCellStyle14
        Me.VL_OUTRAS_DEDUCOES_CR.HeaderText = "Vl. Outras Deduções"
        Me.VL_OUTRAS_DEDUCOES_CR.MinimumWidth = 110
        Me.VL_OUTRAS_DEDUCOES_CR.Name = "VL_OUTRAS_DEDUCOES_CR"
        Me.VL_OUTRAS_DEDUCOES_CR.ReadOnly = True
        Me.VL_OUTRAS_DEDUCOES_CR.Width = 110
        '
        'X_BAIXAR_CP
        '
        Me.X_BAIXAR_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_BAIXAR_CP.DataPropertyName = "X_BAIXAR"
        Me.X_BAIXAR_CP.HeaderText = "Selecionar"
        Me.X_BAIXAR_CP.MinimumWidth = 10
        Me.X_BAIXAR_CP.Name = "X_BAIXAR_CP"
        Me.X_BAIXAR_CP.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.X_BAIXAR_CP.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.X_BAIXAR_CP.Width = 91
        '
        '_CD_LANCAMENTO_CP
        '
        Me._CD_LANCAMENTO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._CD_LANCAMENTO_CP.DataPropertyName = "CD_LANCAMENTO"
        Me._CD_LANCAMENTO_CP.HeaderText = "Cód."
        Me._CD_LANCAMENTO_CP.Name = "_CD_LANCAMENTO_CP"
        Me._CD_LANCAMENTO_CP.ReadOnly = True
        Me._CD_LANCAMENTO_CP.Visible = False
        Me._CD_LANCAMENTO_CP.Width = 110
        '
        'CD_DOCUMENTO_CP
        '
        Me.CD_DOCUMENTO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_DOCUMENTO_CP.DataPropertyName = "CD_LANCAMENTO"
        Me.CD_DOCUMENTO_CP.HeaderText = "Cód. Lançamento"
        Me.CD_DOCUMENTO_CP.MinimumWidth = 10
        Me.CD_DOCUMENTO_CP.Name = "CD_DOCUMENTO_CP"
        Me.CD_DOCUMENTO_CP.ReadOnly = True
        Me.CD_DOCUMENTO_CP.Width = 110
        '
        'CD_FILIAL_CP
        '
        Me.CD_FILIAL_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL_CP.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL_CP.DefaultCellStyle = DataGridViewCellStyle15
        Me.CD_FILIAL_CP.HeaderText = "Filial"
        Me.CD_FILIAL_CP.Name = "CD_FILIAL_CP"
        Me.CD_FILIAL_CP.ReadOnly = True
        Me.CD_FILIAL_CP.Width = 110
        '
        '_CD_EMPRESA_CP
        '
        Me._CD_EMPRESA_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._CD_EMPRESA_CP.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me._CD_EMPRESA_CP.DefaultCellStyle = DataGridViewCellStyle16
        Me._CD_EMPRESA_CP.HeaderText = "Emp."
        Me._CD_EMPRESA_CP.Name = "_CD_EMPRESA_CP"
        Me._CD_EMPRESA_CP.ReadOnly = True
        Me._CD_EMPRESA_CP.Visible = False
        Me._CD_EMPRESA_CP.Width = 110
        '
        '_CD_CARTEIRA_CP
        '
        Me._CD_CARTEIRA_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._CD_CARTEIRA_CP.DataPropertyName = "CD_CARTEIRA"
        Me._CD_CARTEIRA_CP.HeaderText = "Cod. Carteira"
        Me._CD_CARTEIRA_CP.Name = "_CD_CARTEIRA_CP"
        Me._CD_CARTEIRA_CP.ReadOnly = True
        Me._CD_CARTEIRA_CP.Visible = False
        Me._CD_CARTEIRA_CP.Width = 110
        '
        'DS_ABREVIACAO_CARTEIRA_CP
        '
        Me.DS_ABREVIACAO_CARTEIRA_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ABREVIACAO_CARTEIRA_CP.DataPropertyName = "DS_ABREVIACAO_CARTEIRA"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_ABREVIACAO_CARTEIRA_CP.DefaultCellStyle = DataGridViewCellStyle17
        Me.DS_ABREVIACAO_CARTEIRA_CP.HeaderText = "Abrev. Carteira"
        Me.DS_ABREVIACAO_CARTEIRA_CP.MinimumWidth = 10
        Me.DS_ABREVIACAO_CARTEIRA_CP.Name = "DS_ABREVIACAO_CARTEIRA_CP"
        Me.DS_ABREVIACAO_CARTEIRA_CP.ReadOnly = True
        Me.DS_ABREVIACAO_CARTEIRA_CP.Width = 110
        '
        'DS_CARTEIRA_CP
        '
        Me.DS_CARTEIRA_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CARTEIRA_CP.DataPropertyName = "DS_CARTEIRA"
        Me.DS_CARTEIRA_CP.HeaderText = "Carteira"
        Me.DS_CARTEIRA_CP.MinimumWidth = 10
        Me.DS_CARTEIRA_CP.Name = "DS_CARTEIRA_CP"
        Me.DS_CARTEIRA_CP.Width = 120
        '
        '_CD_FORMA_PAGAMENTO_CP
        '
        Me._CD_FORMA_PAGAMENTO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._CD_FORMA_PAGAMENTO_CP.DataPropertyName = "CD_FORMA_PAGAMENTO"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me._CD_FORMA_PAGAMENTO_CP.DefaultCellStyle = DataGridViewCellStyle18
        Me._CD_FORMA_PAGAMENTO_CP.HeaderText = "FR"
        Me._CD_FORMA_PAGAMENTO_CP.Name = "_CD_FORMA_PAGAMENTO_CP"
        Me._CD_FORMA_PAGAMENTO_CP.ReadOnly = True
        Me._CD_FORMA_PAGAMENTO_CP.Visible = False
        Me._CD_FORMA_PAGAMENTO_CP.Width = 110
        '
        'DS_FORMA_PAGAMENTO_CP
        '
        Me.DS_FORMA_PAGAMENTO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FORMA_PAGAMENTO_CP.DataPropertyName = "DS_FORMA_PAGAMENTO"
        Me.DS_FORMA_PAGAMENTO_CP.HeaderText = "Forma pgto."
        Me.DS_FORMA_PAGAMENTO_CP.MinimumWidth = 10
        Me.DS_FORMA_PAGAMENTO_CP.Name = "DS_FORMA_PAGAMENTO_CP"
        Me.DS_FORMA_PAGAMENTO_CP.Width = 110
        '
        '_CD_PORTADOR_CP
        '
        Me._CD_PORTADOR_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._CD_PORTADOR_CP.DataPropertyName = "CD_PORTADOR"
        Me._CD_PORTADOR_CP.HeaderText = "Port."
        Me._CD_PORTADOR_CP.Name = "_CD_PORTADOR_CP"
        Me._CD_PORTADOR_CP.ReadOnly = True
        Me._CD_PORTADOR_CP.Visible = False
        Me._CD_PORTADOR_CP.Width = 110
        '
        'DS_ESPECIE_CP
        '
        Me.DS_ESPECIE_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ESPECIE_CP.DataPropertyName = "DS_ESPECIE"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_ESPECIE_CP.DefaultCellStyle = DataGridViewCellStyle19
        Me.DS_ESPECIE_CP.HeaderText = "Espécie"
        Me.DS_ESPECIE_CP.MinimumWidth = 10
        Me.DS_ESPECIE_CP.Name = "DS_ESPECIE_CP"
        Me.DS_ESPECIE_CP.ReadOnly = True
        Me.DS_ESPECIE_CP.Width = 110
        '
        'DT_EMISSAO_CP
        '
        Me.DT_EMISSAO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO_CP.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_EMISSAO_CP.DefaultCellStyle = DataGridViewCellStyle20
        Me.DT_EMISSAO_CP.HeaderText = "Dt. Emissão"
        Me.DT_EMISSAO_CP.MinimumWidth = 10
        Me.DT_EMISSAO_CP.Name = "DT_EMISSAO_CP"
        Me.DT_EMISSAO_CP.ReadOnly = True
        Me.DT_EMISSAO_CP.Width = 110
        '
        'DT_VENCIMENTO_CP
        '
        Me.DT_VENCIMENTO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_VENCIMENTO_CP.DataPropertyName = "DT_VENCIMENTO"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_VENCIMENTO_CP.DefaultCellStyle = DataGridViewCellStyle21
        Me.DT_VENCIMENTO_CP.HeaderText = "Dt. Vencimento"
        Me.DT_VENCIMENTO_CP.MinimumWidth = 10
        Me.DT_VENCIMENTO_CP.Name = "DT_VENCIMENTO_CP"
        Me.DT_VENCIMENTO_CP.ReadOnly = True
        Me.DT_VENCIMENTO_CP.Width = 110
        '
        'DT_LANCAMENTO_CP
        '
        Me.DT_LANCAMENTO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_LANCAMENTO_CP.DataPropertyName = "DT_LANCAMENTO"
        Me.DT_LANCAMENTO_CP.HeaderText = "Dt. Lançamento"
        Me.DT_LANCAMENTO_CP.MinimumWidth = 10
        Me.DT_LANCAMENTO_CP.Name = "DT_LANCAMENTO_CP"
        Me.DT_LANCAMENTO_CP.ReadOnly = True
        Me.DT_LANCAMENTO_CP.Width = 125
        '
        'NR_ATRASO_CP
        '
        Me.NR_ATRASO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ATRASO_CP.DataPropertyName = "NR_ATRASO"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_ATRASO_CP.DefaultCellStyle = DataGridViewCellStyle22
        Me.NR_ATRASO_CP.HeaderText = vbTab & "Dias Atraso"
        Me.NR_ATRASO_CP.MinimumWidth = 10
        Me.NR_ATRASO_CP.Name = "NR_ATRASO_CP"
        Me.NR_ATRASO_CP.ReadOnly = True
        Me.NR_ATRASO_CP.Width = 110
        '
        'VL_PARCELA_CP
        '
        Me.VL_PARCELA_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PARCELA_CP.DataPropertyName = "VL_PARCELA"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle23.Format = "N2"
        Me.VL_PARCELA_CP.DefaultCellStyle = DataGridViewCellStyle23
        Me.VL_PARCELA_CP.HeaderText = "Vl. Parcela"
        Me.VL_PARCELA_CP.MinimumWidth = 10
        Me.VL_PARCELA_CP.Name = "VL_PARCELA_CP"
        Me.VL_PARCELA_CP.ReadOnly = True
        Me.VL_PARCELA_CP.Width = 110
        '
        'NR_PARCELA_CP
        '
        Me.NR_PARCELA_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELA_CP.DataPropertyName = "NR_PARCELA"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELA_CP.DefaultCellStyle = DataGridViewCellStyle24
        Me.NR_PARCELA_CP.HeaderText = "Núm. Parcela"
        Me.NR_PARCELA_CP.MinimumWidth = 10
        Me.NR_PARCELA_CP.Name = "NR_PARCELA_CP"
        Me.NR_PARCELA_CP.ReadOnly = True
        Me.NR_PARCELA_CP.Width = 110
        '
        'NR_PARCELAS_CP
        '
        Me.NR_PARCELAS_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELAS_CP.DataPropertyName = "NR_PARCELAS"
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELAS_CP.DefaultCellStyle = DataGridViewCellStyle25
        Me.NR_PARCELAS_CP.HeaderText = "Qntd. Parcelas"
        Me.NR_PARCELAS_CP.MinimumWidth = 10
        Me.NR_PARCELAS_CP.Name = "NR_PARCELAS_CP"
        Me.NR_PARCELAS_CP.ReadOnly = True
        Me.NR_PARCELAS_CP.Width = 110
        '
        'NR_DOCUMENTO_CP
        '
        Me.NR_DOCUMENTO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO_CP.DataPropertyName = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO_CP.HeaderText = "Doc. Fiscal"
        Me.NR_DOCUMENTO_CP.Name = "NR_DOCUMENTO_CP"
        Me.NR_DOCUMENTO_CP.ReadOnly = True
        Me.NR_DOCUMENTO_CP.Width = 110
        '
        'CD_FORNECEDOR_CP
        '
        Me.CD_FORNECEDOR_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FORNECEDOR_CP.DataPropertyName = "CD_FORNECEDOR"
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FORNECEDOR_CP.DefaultCellStyle = DataGridViewCellStyle26
        Me.CD_FORNECEDOR_CP.HeaderText = "Cód. Fornecedor"
        Me.CD_FORNECEDOR_CP.MinimumWidth = 10
        Me.CD_FORNECEDOR_CP.Name = "CD_FORNECEDOR_CP"
        Me.CD_FORNECEDOR_CP.ReadOnly = True
        '
        'DS_FORNECEDOR_CP
        '
        Me.DS_FORNECEDOR_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FORNECEDOR_CP.DataPropertyName = "DS_FORNECEDOR"
        Me.DS_FORNECEDOR_CP.HeaderText = "Fornecedor"
        Me.DS_FORNECEDOR_CP.MinimumWidth = 10
        Me.DS_FORNECEDOR_CP.Name = "DS_FORNECEDOR_CP"
        Me.DS_FORNECEDOR_CP.ReadOnly = True
        Me.DS_FORNECEDOR_CP.Width = 110
        '
        'DT_ACEITE_BOLETO_CP
        '
        Me.DT_ACEITE_BOLETO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_ACEITE_BOLETO_CP.DataPropertyName = "DT_ACEITE_BOLETO"
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_ACEITE_BOLETO_CP.DefaultCellStyle = DataGridViewCellStyle27
        Me.DT_ACEITE_BOLETO_CP.HeaderText = "Dt. Aceite Boleto"
        Me.DT_ACEITE_BOLETO_CP.MinimumWidth = 10
        Me.DT_ACEITE_BOLETO_CP.Name = "DT_ACEITE_BOLETO_CP"
        Me.DT_ACEITE_BOLETO_CP.Width = 110
        '
        'DS_FANTASIA_CP
        '
        Me.DS_FANTASIA_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FANTASIA_CP.DataPropertyName = "DS_FANTASIA"
        Me.DS_FANTASIA_CP.HeaderText = "Fantasia"
        Me.DS_FANTASIA_CP.MinimumWidth = 10
        Me.DS_FANTASIA_CP.Name = "DS_FANTASIA_CP"
        Me.DS_FANTASIA_CP.ReadOnly = True
        Me.DS_FANTASIA_CP.Width = 110
        '
        'DS_PORTADOR_CP
        '
        Me.DS_PORTADOR_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_PORTADOR_CP.DataPropertyName = "DS_PORTADOR"
        Me.DS_PORTADOR_CP.HeaderText = "Portador"
        Me.DS_PORTADOR_CP.MinimumWidth = 10
        Me.DS_PORTADOR_CP.Name = "DS_PORTADOR_CP"
        Me.DS_PORTADOR_CP.ReadOnly = True
        Me.DS_PORTADOR_CP.Width = 110
        '
        'DS_OBS_CP
        '
        Me.DS_OBS_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_OBS_CP.DataPropertyName = "DS_OBS"
        Me.DS_OBS_CP.HeaderText = "Observações"
        Me.DS_OBS_CP.Name = "DS_OBS_CP"
        Me.DS_OBS_CP.Width = 110
        '
        'DS_OBS_BAIXA_CP
        '
        Me.DS_OBS_BAIXA_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_OBS_BAIXA_CP.DataPropertyName = "DS_OBS_BAIXA"
        Me.DS_OBS_BAIXA_CP.HeaderText = "Obs. Baixa"
        Me.DS_OBS_BAIXA_CP.Name = "DS_OBS_BAIXA_CP"
        Me.DS_OBS_BAIXA_CP.Width = 110
        '
        'DS_REFERENTE_CP
        '
        Me.DS_REFERENTE_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_REFERENTE_CP.DataPropertyName = "DS_REFERENTE"
        Me.DS_REFERENTE_CP.HeaderText = "Referente"
        Me.DS_REFERENTE_CP.Name = "DS_REFERENTE_CP"
        Me.DS_REFERENTE_CP.Width = 110
        '
        '_X_AUTORIZADO_EXTENSO_CP
        '
        Me._X_AUTORIZADO_EXTENSO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._X_AUTORIZADO_EXTENSO_CP.DataPropertyName = "X_AUTORIZADO_EXTENSO"
        Me._X_AUTORIZADO_EXTENSO_CP.HeaderText = "Aut."
        Me._X_AUTORIZADO_EXTENSO_CP.Name = "_X_AUTORIZADO_EXTENSO_CP"
        Me._X_AUTORIZADO_EXTENSO_CP.ReadOnly = True
        Me._X_AUTORIZADO_EXTENSO_CP.ToolTipText = "Título Autorizado para Pagamento"
        Me._X_AUTORIZADO_EXTENSO_CP.Visible = False
        Me._X_AUTORIZADO_EXTENSO_CP.Width = 110
        '
        'VL_PAGAMENTO_CP
        '
        Me.VL_PAGAMENTO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PAGAMENTO_CP.DataPropertyName = "VL_PAGAMENTO"
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle28.Format = "N2"
        Me.VL_PAGAMENTO_CP.DefaultCellStyle = DataGridViewCellStyle28
        Me.VL_PAGAMENTO_CP.HeaderText = "Vl. Pago"
        Me.VL_PAGAMENTO_CP.MinimumWidth = 10
        Me.VL_PAGAMENTO_CP.Name = "VL_PAGAMENTO_CP"
        Me.VL_PAGAMENTO_CP.ReadOnly = True
        Me.VL_PAGAMENTO_CP.Width = 110
        '
        'VL_DESCONTO_CP
        '
        Me.VL_DESCONTO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO_CP.DataPropertyName = "VL_DESCONTO"
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle29.Format = "N2"
        Me.VL_DESCONTO_CP.DefaultCellStyle = DataGridViewCellStyle29
        Me.VL_DESCONTO_CP.HeaderText = "Vl. Desc."
        Me.VL_DESCONTO_CP.MinimumWidth = 10
        Me.VL_DESCONTO_CP.Name = "VL_DESCONTO_CP"
        Me.VL_DESCONTO_CP.ReadOnly = True
        Me.VL_DESCONTO_CP.Width = 78
        '
        'VL_JURO_CP
        '
        Me.VL_JURO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_JURO_CP.DataPropertyName = "VL_JURO"
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle30.Format = "N2"
        Me.VL_JURO_CP.DefaultCellStyle = DataGridViewCellStyle30
        Me.VL_JURO_CP.HeaderText = "Vl. Juros Pag"
        Me.VL_JURO_CP.Name = "VL_JURO_CP"
        Me.VL_JURO_CP.ReadOnly = True
        Me.VL_JURO_CP.Width = 120
        '
        'VL_MULTA_PAGA
        '
        Me.VL_MULTA_PAGA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_MULTA_PAGA.DataPropertyName = "VL_MULTA"
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle31.Format = "N2"
        DataGridViewCellStyle31.NullValue = Nothing
        Me.VL_MULTA_PAGA.DefaultCellStyle = DataGridViewCellStyle31
        Me.VL_MULTA_PAGA.HeaderText = "Vl. Multa Paga"
        Me.VL_MULTA_PAGA.Name = "VL_MULTA_PAGA"
        Me.VL_MULTA_PAGA.Width = 120
        '
        'DT_PAGAMENTO_CP
        '
        Me.DT_PAGAMENTO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_PAGAMENTO_CP.DataPropertyName = "DT_PAGAMENTO"
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_PAGAMENTO_CP.DefaultCellStyle = DataGridViewCellStyle32
        Me.DT_PAGAMENTO_CP.HeaderText = "Dt. Pagto."
        Me.DT_PAGAMENTO_CP.Name = "DT_PAGAMENTO_CP"
        Me.DT_PAGAMENTO_CP.ReadOnly = True
        '
        'VL_SALDO_CP
        '
        Me.VL_SALDO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_SALDO_CP.DataPropertyName = "VL_SALDO"
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle33.NullValue = "0,00"
        Me.VL_SALDO_CP.DefaultCellStyle = DataGridViewCellStyle33
        Me.VL_SALDO_CP.HeaderText = "Vl. Saldo"
        Me.VL_SALDO_CP.Name = "VL_SALDO_CP"
        Me.VL_SALDO_CP.ReadOnly = True
        Me.VL_SALDO_CP.Width = 79
        '
        '_CD_MOEDA_CP
        '
        Me._CD_MOEDA_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._CD_MOEDA_CP.DataPropertyName = "CD_MOEDA"
        Me._CD_MOEDA_CP.HeaderText = "CD_MOEDA_CP"
        Me._CD_MOEDA_CP.MinimumWidth = 10
        Me._CD_MOEDA_CP.Name = "_CD_MOEDA_CP"
        Me._CD_MOEDA_CP.ReadOnly = True
        Me._CD_MOEDA_CP.Visible = False
        Me._CD_MOEDA_CP.Width = 110
        '
        '_VL_COTACAO_CP
        '
        Me._VL_COTACAO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._VL_COTACAO_CP.DataPropertyName = "VL_COTACAO"
        Me._VL_COTACAO_CP.HeaderText = "VL_COTACAO"
        Me._VL_COTACAO_CP.MinimumWidth = 10
        Me._VL_COTACAO_CP.Name = "_VL_COTACAO_CP"
        Me._VL_COTACAO_CP.ReadOnly = True
        Me._VL_COTACAO_CP.Visible = False
        Me._VL_COTACAO_CP.Width = 110
        '
        '_CD_ENTRADA_COMPRA
        '
        Me._CD_ENTRADA_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._CD_ENTRADA_COMPRA.DataPropertyName = "CD_ENTRADA_COMPRA"
        Me._CD_ENTRADA_COMPRA.HeaderText = "CD_ENTRADA_COMPRA"
        Me._CD_ENTRADA_COMPRA.MinimumWidth = 10
        Me._CD_ENTRADA_COMPRA.Name = "_CD_ENTRADA_COMPRA"
        Me._CD_ENTRADA_COMPRA.ReadOnly = True
        Me._CD_ENTRADA_COMPRA.Visible = False
        Me._CD_ENTRADA_COMPRA.Width = 110
        '
        '_CD_ORIGEM_DADOS
        '
        Me._CD_ORIGEM_DADOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._CD_ORIGEM_DADOS.DataPropertyName = "CD_ORIGEM_DADOS"
        Me._CD_ORIGEM_DADOS.HeaderText = "CD_ORIGEM_DADOS_ENTRADA_COMPRA"
        Me._CD_ORIGEM_DADOS.MinimumWidth = 10
        Me._CD_ORIGEM_DADOS.Name = "_CD_ORIGEM_DADOS"
        Me._CD_ORIGEM_DADOS.Visible = False
        Me._CD_ORIGEM_DADOS.Width = 110
        '
        '_CD_ITEM_CP
        '
        Me._CD_ITEM_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._CD_ITEM_CP.DataPropertyName = "CD_ITEM"
        Me._CD_ITEM_CP.HeaderText = "CD_ITEM_CP"
        Me._CD_ITEM_CP.MinimumWidth = 10
        Me._CD_ITEM_CP.Name = "_CD_ITEM_CP"
        Me._CD_ITEM_CP.Visible = False
        Me._CD_ITEM_CP.Width = 110
        '
        '_CD_ID_BAIXA_CP
        '
        Me._CD_ID_BAIXA_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._CD_ID_BAIXA_CP.DataPropertyName = "CD_ID_BAIXA"
        Me._CD_ID_BAIXA_CP.HeaderText = "CD_ID_BAIXA"
        Me._CD_ID_BAIXA_CP.MinimumWidth = 10
        Me._CD_ID_BAIXA_CP.Name = "_CD_ID_BAIXA_CP"
        Me._CD_ID_BAIXA_CP.ReadOnly = True
        Me._CD_ID_BAIXA_CP.Visible = False
        '
        'CD_NOTA_EMITIDA_CP
        '
        Me.CD_NOTA_EMITIDA_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_NOTA_EMITIDA_CP.DataPropertyName = "CD_NOTA_EMITIDA"
        Me.CD_NOTA_EMITIDA_CP.HeaderText = "Cód. Lcto. Outras Notas"
        Me.CD_NOTA_EMITIDA_CP.MinimumWidth = 10
        Me.CD_NOTA_EMITIDA_CP.Name = "CD_NOTA_EMITIDA_CP"
        Me.CD_NOTA_EMITIDA_CP.Width = 120
        '
        'DS_CODIGO_BARRA_LINHA_DIGITAVEL_APAGAR
        '
        Me.DS_CODIGO_BARRA_LINHA_DIGITAVEL_APAGAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CODIGO_BARRA_LINHA_DIGITAVEL_APAGAR.DataPropertyName = "DS_CODIGO_BARRA_LINHA_DIGITAVEL"
        Me.DS_CODIGO_BARRA_LINHA_DIGITAVEL_APAGAR.HeaderText = "Cód. Barras / Linha Digitável"
        Me.DS_CODIGO_BARRA_LINHA_DIGITAVEL_APAGAR.MinimumWidth = 10
        Me.DS_CODIGO_BARRA_LINHA_DIGITAVEL_APAGAR.Name = "DS_CODIGO_BARRA_LINHA_DIGITAVEL_APAGAR"
        Me.DS_CODIGO_BARRA_LINHA_DIGITAVEL_APAGAR.Width = 200
        '
        'VL_OUTROS_ACRESCIMOS_CP
        '
        Me.VL_OUTROS_ACRESCIMOS_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_OUTROS_ACRESCIMOS_CP.DataPropertyName = "VL_OUTROS_ACRESCIMOS_CP"
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle34.Format = "N2"
        Me.VL_OUTROS_ACRESCIMOS_CP.DefaultCellStyle = DataGridViewCellStyle34
        Me.VL_OUTROS_ACRESCIMOS_CP.HeaderText = "Vl. Outros Acrésc."
        Me.VL_OUTROS_ACRESCIMOS_CP.Name = "VL_OUTROS_ACRESCIMOS_CP"
        '
        'VL_OUTRAS_DEDUCOES_CP
        '
        Me.VL_OUTRAS_DEDUCOES_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_OUTRAS_DEDUCOES_CP.DataPropertyName = "VL_OUTRAS_DEDUCOES_CP"
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle35.Format = "N2"
        Me.VL_OUTRAS_DEDUCOES_CP.DefaultCellStyle = DataGridViewCellStyle35
        Me.VL_OUTRAS_DEDUCOES_CP.HeaderText = "Vl. Outras Deduções"
        Me.VL_OUTRAS_DEDUCOES_CP.Name = "VL_OUTRAS_DEDUCOES_CP"
        '
        'frm_Financeiro_Baixa_Titulos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1284, 760)
        Me.Controls.Add(Me.PanelPrincipal)
        Me.Controls.Add(Me.nav_Bar)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Financeiro_Baixa_Titulos"
        Me.Tag = "2"
        Me.Text = "Baixa de Títulos"
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar.ResumeLayout(False)
        Me.nav_Bar.PerformLayout()
        Me.gb_Filtrar_Titulos.ResumeLayout(False)
        Me.gb_Filtrar_Titulos.PerformLayout()
        Me.grbAtualizarSituacaoTitulos.ResumeLayout(False)
        Me.grbAtualizarSituacaoTitulos.PerformLayout()
        Me.gb_BaixaColetiva.ResumeLayout(False)
        Me.gb_BaixaColetiva.PerformLayout()
        Me.grb_Visualizar.ResumeLayout(False)
        Me.grb_Visualizar.PerformLayout()
        Me.Menu_Grid.ResumeLayout(False)
        Me.pnl_Filtro.ResumeLayout(False)
        Me.pnl_Filtro.PerformLayout()
        Me.Panel_Filtros_Busca.ResumeLayout(False)
        Me.PanelConvenioEmpresa.ResumeLayout(False)
        Me.PanelConvenioEmpresa.PerformLayout()
        Me.PanelConvenio.ResumeLayout(False)
        Me.PanelConvenio.PerformLayout()
        Me.PanelMulta.ResumeLayout(False)
        Me.PanelMulta.PerformLayout()
        Me.PanelJuros.ResumeLayout(False)
        Me.PanelJuros.PerformLayout()
        Me.PanelDataBaseJuros.ResumeLayout(False)
        Me.PanelDataBaseJuros.PerformLayout()
        Me.PanelSituacao.ResumeLayout(False)
        Me.PanelSituacao.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanelCarteira.ResumeLayout(False)
        Me.PanelCarteira.PerformLayout()
        Me.PanelFormaPagamento.ResumeLayout(False)
        Me.PanelFormaPagamento.PerformLayout()
        Me.PanelGrupoEntidade.ResumeLayout(False)
        Me.PanelGrupoEntidade.PerformLayout()
        Me.PanelContaCorrente.ResumeLayout(False)
        Me.PanelContaCorrente.PerformLayout()
        Me.PanelEntidade.ResumeLayout(False)
        Me.PanelEntidade.PerformLayout()
        Me.PanelNumeroNSU.ResumeLayout(False)
        Me.PanelNumeroNSU.PerformLayout()
        Me.PanelNossoNumero.ResumeLayout(False)
        Me.PanelNossoNumero.PerformLayout()
        Me.PanelNumeroNfse.ResumeLayout(False)
        Me.PanelNumeroNfse.PerformLayout()
        Me.PanelNumeroDocumento.ResumeLayout(False)
        Me.PanelNumeroDocumento.PerformLayout()
        Me.PanelValorSaldo.ResumeLayout(False)
        Me.PanelValorSaldo.PerformLayout()
        Me.PanelDataBaixa.ResumeLayout(False)
        Me.PanelDataBaixa.PerformLayout()
        Me.PanelDataEmissao.ResumeLayout(False)
        Me.PanelDataEmissao.PerformLayout()
        Me.PanelLancamento.ResumeLayout(False)
        Me.PanelLancamento.PerformLayout()
        Me.PanelVencimento.ResumeLayout(False)
        Me.PanelVencimento.PerformLayout()
        Me.pnl_Valores.ResumeLayout(False)
        Me.pnl_Valores.PerformLayout()
        Me.pnl_Titulos.ResumeLayout(False)
        Me.tab_Titulos.ResumeLayout(False)
        Me.tab_Contas_AReceber.ResumeLayout(False)
        CType(Me.dgv_Contas_AReceber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Contas_APagar.ResumeLayout(False)
        CType(Me.dgv_Contas_APagar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelPrincipal.Panel1.ResumeLayout(False)
        Me.PanelPrincipal.Panel2.ResumeLayout(False)
        CType(Me.PanelPrincipal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelPrincipal.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
