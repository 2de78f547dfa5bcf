<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Rel_Entregas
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
    'Pode ser modificado no Windows Form Designer.  Não o modifique.
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Rel_Entregas))
        Me.lab_DtFinal = New System.Windows.Forms.Label
        Me.lab_DtInicial = New System.Windows.Forms.Label
        Me.cmb_Modelo = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.bar_Menu = New System.Windows.Forms.ToolStrip
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.txt_DataInicial = New System.Windows.Forms.TextBox
        Me.txt_DataFinal = New System.Windows.Forms.TextBox
        Me.lbl_Motorista = New System.Windows.Forms.Label
        Me.btn_Motorista = New System.Windows.Forms.Button
        Me.lab_Transportador = New System.Windows.Forms.Label
        Me.txt_Motorista = New System.Windows.Forms.TextBox
        Me.lbl_Entidade = New System.Windows.Forms.Label
        Me.btn_Entidade = New System.Windows.Forms.Button
        Me.lab_Entidade = New System.Windows.Forms.Label
        Me.txt_Entidade = New System.Windows.Forms.TextBox
        Me.lbl_Filial = New System.Windows.Forms.Label
        Me.btn_Filial = New System.Windows.Forms.Button
        Me.lab_Filial = New System.Windows.Forms.Label
        Me.ed_Filial = New System.Windows.Forms.TextBox
        Me.lbl_Empresa = New System.Windows.Forms.Label
        Me.btn_Empresa = New System.Windows.Forms.Button
        Me.lab_Empresa = New System.Windows.Forms.Label
        Me.ed_Empresa = New System.Windows.Forms.TextBox
        Me.lab_Data_Filtrar = New System.Windows.Forms.Label
        Me.cmb_FiltroData = New System.Windows.Forms.ComboBox
        Me.pnl_Principal = New System.Windows.Forms.Panel
        Me.pnl_StatusEntrega = New System.Windows.Forms.Panel
        Me.cmb_FiltroStatusEntrega = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.pnl_PontoRetirada = New System.Windows.Forms.Panel
        Me.txt_PontoRetirada = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.btn_PontoRetirada = New System.Windows.Forms.Button
        Me.lbl_PontoRetirada = New System.Windows.Forms.Label
        Me.pnl_Motorista = New System.Windows.Forms.Panel
        Me.pnl_Entidade = New System.Windows.Forms.Panel
        Me.pnl_Filial = New System.Windows.Forms.Panel
        Me.pnl_Empresa = New System.Windows.Forms.Panel
        Me.Label10 = New System.Windows.Forms.Label
        Me.pnl_Cabecalho = New System.Windows.Forms.Panel
        Me.pnl_Data_Filtrar = New System.Windows.Forms.Panel
        Me.bar_Menu.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.pnl_StatusEntrega.SuspendLayout()
        Me.pnl_PontoRetirada.SuspendLayout()
        Me.pnl_Motorista.SuspendLayout()
        Me.pnl_Entidade.SuspendLayout()
        Me.pnl_Filial.SuspendLayout()
        Me.pnl_Empresa.SuspendLayout()
        Me.pnl_Cabecalho.SuspendLayout()
        Me.pnl_Data_Filtrar.SuspendLayout()
        Me.SuspendLayout()
        '
        'lab_DtFinal
        '
        Me.lab_DtFinal.AutoSize = True
        Me.lab_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtFinal.Location = New System.Drawing.Point(162, 31)
        Me.lab_DtFinal.Name = "lab_DtFinal"
        Me.lab_DtFinal.Size = New System.Drawing.Size(55, 13)
        Me.lab_DtFinal.TabIndex = 50
        Me.lab_DtFinal.Text = "Data Final"
        '
        'lab_DtInicial
        '
        Me.lab_DtInicial.AutoSize = True
        Me.lab_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtInicial.Location = New System.Drawing.Point(157, 7)
        Me.lab_DtInicial.Name = "lab_DtInicial"
        Me.lab_DtInicial.Size = New System.Drawing.Size(60, 13)
        Me.lab_DtInicial.TabIndex = 49
        Me.lab_DtInicial.Text = "Data Inicial"
        '
        'cmb_Modelo
        '
        Me.cmb_Modelo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Modelo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Modelo.FormattingEnabled = True
        Me.cmb_Modelo.Items.AddRange(New Object() {"Modelo 1", "Modelo 2", "Modelo 3"})
        Me.cmb_Modelo.Location = New System.Drawing.Point(229, 51)
        Me.cmb_Modelo.Name = "cmb_Modelo"
        Me.cmb_Modelo.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Modelo.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(176, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 52
        Me.Label1.Text = "Modelo"
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Executar, Me.ToolStripSeparator1, Me.btn_Informacao, Me.btn_Sair, Me.ToolStripSeparator2})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(615, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Executar
        '
        Me.btn_Executar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Executar.Image = CType(resources.GetObject("btn_Executar.Image"), System.Drawing.Image)
        Me.btn_Executar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Executar.Name = "btn_Executar"
        Me.btn_Executar.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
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
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'txt_DataInicial
        '
        Me.txt_DataInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DataInicial.Location = New System.Drawing.Point(229, 3)
        Me.txt_DataInicial.MaxLength = 10
        Me.txt_DataInicial.Name = "txt_DataInicial"
        Me.txt_DataInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DataInicial.TabIndex = 1
        Me.txt_DataInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DataFinal
        '
        Me.txt_DataFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DataFinal.Location = New System.Drawing.Point(229, 27)
        Me.txt_DataFinal.MaxLength = 10
        Me.txt_DataFinal.Name = "txt_DataFinal"
        Me.txt_DataFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_DataFinal.TabIndex = 2
        Me.txt_DataFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Motorista
        '
        Me.lbl_Motorista.AutoSize = True
        Me.lbl_Motorista.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Motorista.Location = New System.Drawing.Point(316, 7)
        Me.lbl_Motorista.Name = "lbl_Motorista"
        Me.lbl_Motorista.Size = New System.Drawing.Size(75, 13)
        Me.lbl_Motorista.TabIndex = 114
        Me.lbl_Motorista.Text = "MOTORISTA"
        '
        'btn_Motorista
        '
        Me.btn_Motorista.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Motorista.Location = New System.Drawing.Point(289, 1)
        Me.btn_Motorista.Name = "btn_Motorista"
        Me.btn_Motorista.Size = New System.Drawing.Size(24, 23)
        Me.btn_Motorista.TabIndex = 13
        Me.btn_Motorista.TabStop = False
        Me.btn_Motorista.Text = "..."
        Me.btn_Motorista.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Motorista.UseVisualStyleBackColor = True
        '
        'lab_Transportador
        '
        Me.lab_Transportador.AutoSize = True
        Me.lab_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Transportador.Location = New System.Drawing.Point(161, 7)
        Me.lab_Transportador.Name = "lab_Transportador"
        Me.lab_Transportador.Size = New System.Drawing.Size(52, 13)
        Me.lab_Transportador.TabIndex = 113
        Me.lab_Transportador.Text = "Motorista"
        '
        'txt_Motorista
        '
        Me.txt_Motorista.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Motorista.Location = New System.Drawing.Point(229, 3)
        Me.txt_Motorista.MaxLength = 6
        Me.txt_Motorista.Name = "txt_Motorista"
        Me.txt_Motorista.Size = New System.Drawing.Size(60, 21)
        Me.txt_Motorista.TabIndex = 12
        Me.txt_Motorista.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(316, 7)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Entidade.TabIndex = 102
        Me.lbl_Entidade.Text = "CLIENTE"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(289, 2)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 5
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'lab_Entidade
        '
        Me.lab_Entidade.AutoSize = True
        Me.lab_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Entidade.Location = New System.Drawing.Point(173, 7)
        Me.lab_Entidade.Name = "lab_Entidade"
        Me.lab_Entidade.Size = New System.Drawing.Size(40, 13)
        Me.lab_Entidade.TabIndex = 101
        Me.lab_Entidade.Text = "Cliente"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(229, 3)
        Me.txt_Entidade.MaxLength = 6
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 4
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(316, 7)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 100
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(289, 2)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 3
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'lab_Filial
        '
        Me.lab_Filial.AutoSize = True
        Me.lab_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Filial.Location = New System.Drawing.Point(190, 7)
        Me.lab_Filial.Name = "lab_Filial"
        Me.lab_Filial.Size = New System.Drawing.Size(27, 13)
        Me.lab_Filial.TabIndex = 99
        Me.lab_Filial.Text = "Filial"
        '
        'ed_Filial
        '
        Me.ed_Filial.Enabled = False
        Me.ed_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Filial.Location = New System.Drawing.Point(229, 3)
        Me.ed_Filial.MaxLength = 6
        Me.ed_Filial.Name = "ed_Filial"
        Me.ed_Filial.Size = New System.Drawing.Size(60, 21)
        Me.ed_Filial.TabIndex = 2
        Me.ed_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(316, 7)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 98
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(289, 2)
        Me.btn_Empresa.Name = "btn_Empresa"
        Me.btn_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Empresa.TabIndex = 1
        Me.btn_Empresa.Text = "..."
        Me.btn_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Empresa.UseVisualStyleBackColor = True
        '
        'lab_Empresa
        '
        Me.lab_Empresa.AutoSize = True
        Me.lab_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Empresa.Location = New System.Drawing.Point(169, 7)
        Me.lab_Empresa.Name = "lab_Empresa"
        Me.lab_Empresa.Size = New System.Drawing.Size(48, 13)
        Me.lab_Empresa.TabIndex = 97
        Me.lab_Empresa.Text = "Empresa"
        '
        'ed_Empresa
        '
        Me.ed_Empresa.Enabled = False
        Me.ed_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Empresa.Location = New System.Drawing.Point(229, 3)
        Me.ed_Empresa.MaxLength = 6
        Me.ed_Empresa.Name = "ed_Empresa"
        Me.ed_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.ed_Empresa.TabIndex = 0
        Me.ed_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Data_Filtrar
        '
        Me.lab_Data_Filtrar.AutoSize = True
        Me.lab_Data_Filtrar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Data_Filtrar.Location = New System.Drawing.Point(156, 7)
        Me.lab_Data_Filtrar.Name = "lab_Data_Filtrar"
        Me.lab_Data_Filtrar.Size = New System.Drawing.Size(61, 13)
        Me.lab_Data_Filtrar.TabIndex = 192
        Me.lab_Data_Filtrar.Text = "Filtrar Data"
        '
        'cmb_FiltroData
        '
        Me.cmb_FiltroData.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_FiltroData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_FiltroData.FormattingEnabled = True
        Me.cmb_FiltroData.Items.AddRange(New Object() {"Data de Emissão", "Data de Previsão de entrega"})
        Me.cmb_FiltroData.Location = New System.Drawing.Point(229, 3)
        Me.cmb_FiltroData.Name = "cmb_FiltroData"
        Me.cmb_FiltroData.Size = New System.Drawing.Size(241, 21)
        Me.cmb_FiltroData.TabIndex = 191
        Me.cmb_FiltroData.TabStop = False
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.pnl_StatusEntrega)
        Me.pnl_Principal.Controls.Add(Me.pnl_PontoRetirada)
        Me.pnl_Principal.Controls.Add(Me.pnl_Motorista)
        Me.pnl_Principal.Controls.Add(Me.pnl_Entidade)
        Me.pnl_Principal.Controls.Add(Me.pnl_Filial)
        Me.pnl_Principal.Controls.Add(Me.pnl_Empresa)
        Me.pnl_Principal.Controls.Add(Me.Label10)
        Me.pnl_Principal.Controls.Add(Me.pnl_Cabecalho)
        Me.pnl_Principal.Controls.Add(Me.pnl_Data_Filtrar)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(615, 387)
        Me.pnl_Principal.TabIndex = 1
        '
        'pnl_StatusEntrega
        '
        Me.pnl_StatusEntrega.Controls.Add(Me.cmb_FiltroStatusEntrega)
        Me.pnl_StatusEntrega.Controls.Add(Me.Label5)
        Me.pnl_StatusEntrega.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_StatusEntrega.Location = New System.Drawing.Point(0, 241)
        Me.pnl_StatusEntrega.Name = "pnl_StatusEntrega"
        Me.pnl_StatusEntrega.Size = New System.Drawing.Size(615, 24)
        Me.pnl_StatusEntrega.TabIndex = 7
        '
        'cmb_FiltroStatusEntrega
        '
        Me.cmb_FiltroStatusEntrega.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_FiltroStatusEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_FiltroStatusEntrega.FormattingEnabled = True
        Me.cmb_FiltroStatusEntrega.Items.AddRange(New Object() {"", "Entrega Pendente", "Entrega Parcial", "Entrega em Trânsito", "Entrega em Trânsito (Parcial)", "Entrega Finalizada"})
        Me.cmb_FiltroStatusEntrega.Location = New System.Drawing.Point(229, 2)
        Me.cmb_FiltroStatusEntrega.Name = "cmb_FiltroStatusEntrega"
        Me.cmb_FiltroStatusEntrega.Size = New System.Drawing.Size(241, 21)
        Me.cmb_FiltroStatusEntrega.TabIndex = 175
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(135, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 13)
        Me.Label5.TabIndex = 176
        Me.Label5.Text = "Status Entrega"
        '
        'pnl_PontoRetirada
        '
        Me.pnl_PontoRetirada.Controls.Add(Me.txt_PontoRetirada)
        Me.pnl_PontoRetirada.Controls.Add(Me.Label9)
        Me.pnl_PontoRetirada.Controls.Add(Me.btn_PontoRetirada)
        Me.pnl_PontoRetirada.Controls.Add(Me.lbl_PontoRetirada)
        Me.pnl_PontoRetirada.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_PontoRetirada.Location = New System.Drawing.Point(0, 217)
        Me.pnl_PontoRetirada.Name = "pnl_PontoRetirada"
        Me.pnl_PontoRetirada.Size = New System.Drawing.Size(615, 24)
        Me.pnl_PontoRetirada.TabIndex = 6
        '
        'txt_PontoRetirada
        '
        Me.txt_PontoRetirada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PontoRetirada.Location = New System.Drawing.Point(229, 3)
        Me.txt_PontoRetirada.Name = "txt_PontoRetirada"
        Me.txt_PontoRetirada.Size = New System.Drawing.Size(60, 21)
        Me.txt_PontoRetirada.TabIndex = 207
        Me.txt_PontoRetirada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(135, 6)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(79, 13)
        Me.Label9.TabIndex = 209
        Me.Label9.Text = "Ponto Retirada"
        '
        'btn_PontoRetirada
        '
        Me.btn_PontoRetirada.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_PontoRetirada.Location = New System.Drawing.Point(289, 2)
        Me.btn_PontoRetirada.Name = "btn_PontoRetirada"
        Me.btn_PontoRetirada.Size = New System.Drawing.Size(25, 23)
        Me.btn_PontoRetirada.TabIndex = 208
        Me.btn_PontoRetirada.Text = "..."
        Me.btn_PontoRetirada.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_PontoRetirada.UseVisualStyleBackColor = True
        '
        'lbl_PontoRetirada
        '
        Me.lbl_PontoRetirada.AutoSize = True
        Me.lbl_PontoRetirada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_PontoRetirada.Location = New System.Drawing.Point(316, 8)
        Me.lbl_PontoRetirada.Name = "lbl_PontoRetirada"
        Me.lbl_PontoRetirada.Size = New System.Drawing.Size(103, 13)
        Me.lbl_PontoRetirada.TabIndex = 210
        Me.lbl_PontoRetirada.Text = "PONTO RETIRADA"
        '
        'pnl_Motorista
        '
        Me.pnl_Motorista.Controls.Add(Me.txt_Motorista)
        Me.pnl_Motorista.Controls.Add(Me.lab_Transportador)
        Me.pnl_Motorista.Controls.Add(Me.btn_Motorista)
        Me.pnl_Motorista.Controls.Add(Me.lbl_Motorista)
        Me.pnl_Motorista.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Motorista.Location = New System.Drawing.Point(0, 193)
        Me.pnl_Motorista.Name = "pnl_Motorista"
        Me.pnl_Motorista.Size = New System.Drawing.Size(615, 24)
        Me.pnl_Motorista.TabIndex = 5
        '
        'pnl_Entidade
        '
        Me.pnl_Entidade.Controls.Add(Me.txt_Entidade)
        Me.pnl_Entidade.Controls.Add(Me.lab_Entidade)
        Me.pnl_Entidade.Controls.Add(Me.btn_Entidade)
        Me.pnl_Entidade.Controls.Add(Me.lbl_Entidade)
        Me.pnl_Entidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Entidade.Location = New System.Drawing.Point(0, 169)
        Me.pnl_Entidade.Name = "pnl_Entidade"
        Me.pnl_Entidade.Size = New System.Drawing.Size(615, 24)
        Me.pnl_Entidade.TabIndex = 4
        '
        'pnl_Filial
        '
        Me.pnl_Filial.Controls.Add(Me.ed_Filial)
        Me.pnl_Filial.Controls.Add(Me.lab_Filial)
        Me.pnl_Filial.Controls.Add(Me.btn_Filial)
        Me.pnl_Filial.Controls.Add(Me.lbl_Filial)
        Me.pnl_Filial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filial.Location = New System.Drawing.Point(0, 145)
        Me.pnl_Filial.Name = "pnl_Filial"
        Me.pnl_Filial.Size = New System.Drawing.Size(615, 24)
        Me.pnl_Filial.TabIndex = 3
        '
        'pnl_Empresa
        '
        Me.pnl_Empresa.Controls.Add(Me.ed_Empresa)
        Me.pnl_Empresa.Controls.Add(Me.lab_Empresa)
        Me.pnl_Empresa.Controls.Add(Me.btn_Empresa)
        Me.pnl_Empresa.Controls.Add(Me.lbl_Empresa)
        Me.pnl_Empresa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Empresa.Location = New System.Drawing.Point(0, 121)
        Me.pnl_Empresa.Name = "pnl_Empresa"
        Me.pnl_Empresa.Size = New System.Drawing.Size(615, 24)
        Me.pnl_Empresa.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(0, 101)
        Me.Label10.Name = "Label10"
        Me.Label10.Padding = New System.Windows.Forms.Padding(270, 0, 0, 0)
        Me.Label10.Size = New System.Drawing.Size(615, 20)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "OUTRAS OPÇÕES DE FILTRO"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnl_Cabecalho
        '
        Me.pnl_Cabecalho.Controls.Add(Me.lab_DtInicial)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_DataFinal)
        Me.pnl_Cabecalho.Controls.Add(Me.lab_DtFinal)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_DataInicial)
        Me.pnl_Cabecalho.Controls.Add(Me.Label1)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Modelo)
        Me.pnl_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cabecalho.Location = New System.Drawing.Point(0, 24)
        Me.pnl_Cabecalho.Name = "pnl_Cabecalho"
        Me.pnl_Cabecalho.Size = New System.Drawing.Size(615, 77)
        Me.pnl_Cabecalho.TabIndex = 1
        '
        'pnl_Data_Filtrar
        '
        Me.pnl_Data_Filtrar.Controls.Add(Me.cmb_FiltroData)
        Me.pnl_Data_Filtrar.Controls.Add(Me.lab_Data_Filtrar)
        Me.pnl_Data_Filtrar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Data_Filtrar.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Data_Filtrar.Name = "pnl_Data_Filtrar"
        Me.pnl_Data_Filtrar.Size = New System.Drawing.Size(615, 24)
        Me.pnl_Data_Filtrar.TabIndex = 0
        '
        'frm_Rel_Entregas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.ClientSize = New System.Drawing.Size(615, 412)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.bar_Menu)
        Me.KeyPreview = True
        Me.Name = "frm_Rel_Entregas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "4"
        Me.Text = "Relatórios Gerencial de Entregas"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_StatusEntrega.ResumeLayout(False)
        Me.pnl_StatusEntrega.PerformLayout()
        Me.pnl_PontoRetirada.ResumeLayout(False)
        Me.pnl_PontoRetirada.PerformLayout()
        Me.pnl_Motorista.ResumeLayout(False)
        Me.pnl_Motorista.PerformLayout()
        Me.pnl_Entidade.ResumeLayout(False)
        Me.pnl_Entidade.PerformLayout()
        Me.pnl_Filial.ResumeLayout(False)
        Me.pnl_Filial.PerformLayout()
        Me.pnl_Empresa.ResumeLayout(False)
        Me.pnl_Empresa.PerformLayout()
        Me.pnl_Cabecalho.ResumeLayout(False)
        Me.pnl_Cabecalho.PerformLayout()
        Me.pnl_Data_Filtrar.ResumeLayout(False)
        Me.pnl_Data_Filtrar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lab_DtFinal As System.Windows.Forms.Label
    Friend WithEvents lab_DtInicial As System.Windows.Forms.Label
    Friend WithEvents cmb_Modelo As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Executar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents txt_DataInicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_DataFinal As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Motorista As System.Windows.Forms.Label
    Friend WithEvents btn_Motorista As System.Windows.Forms.Button
    Friend WithEvents lab_Transportador As System.Windows.Forms.Label
    Friend WithEvents txt_Motorista As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Entidade As System.Windows.Forms.Label
    Friend WithEvents btn_Entidade As System.Windows.Forms.Button
    Friend WithEvents lab_Entidade As System.Windows.Forms.Label
    Friend WithEvents txt_Entidade As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents lab_Filial As System.Windows.Forms.Label
    Friend WithEvents ed_Filial As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Empresa As System.Windows.Forms.Label
    Friend WithEvents btn_Empresa As System.Windows.Forms.Button
    Friend WithEvents lab_Empresa As System.Windows.Forms.Label
    Friend WithEvents ed_Empresa As System.Windows.Forms.TextBox
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents lab_Data_Filtrar As System.Windows.Forms.Label
    Friend WithEvents cmb_FiltroData As System.Windows.Forms.ComboBox
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pnl_Cabecalho As System.Windows.Forms.Panel
    Friend WithEvents pnl_StatusEntrega As System.Windows.Forms.Panel
    Friend WithEvents pnl_Motorista As System.Windows.Forms.Panel
    Friend WithEvents pnl_Entidade As System.Windows.Forms.Panel
    Friend WithEvents pnl_Filial As System.Windows.Forms.Panel
    Friend WithEvents pnl_Empresa As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents pnl_Data_Filtrar As System.Windows.Forms.Panel
    Friend WithEvents cmb_FiltroStatusEntrega As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnl_PontoRetirada As System.Windows.Forms.Panel
    Friend WithEvents txt_PontoRetirada As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btn_PontoRetirada As System.Windows.Forms.Button
    Friend WithEvents lbl_PontoRetirada As System.Windows.Forms.Label
End Class
