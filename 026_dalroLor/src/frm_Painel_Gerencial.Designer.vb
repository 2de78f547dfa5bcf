Partial Class frm_Painel_Gerencial
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Painel_Gerencial))
        Me.gb_Filtro = New System.Windows.Forms.GroupBox()
        Me.btn_Vendedor = New System.Windows.Forms.Button()
        Me.lbl_Vendedor = New System.Windows.Forms.Label()
        Me.label_vendedor = New System.Windows.Forms.Label()
        Me.txt_Vendedor = New System.Windows.Forms.TextBox()
        Me.btn_Serie = New System.Windows.Forms.Button()
        Me.lbl_Serie = New System.Windows.Forms.Label()
        Me.label_serie = New System.Windows.Forms.Label()
        Me.txt_Serie = New System.Windows.Forms.TextBox()
        Me.btn_TipoItem = New System.Windows.Forms.Button()
        Me.lbl_TipoItem = New System.Windows.Forms.Label()
        Me.Lab_TipoItem = New System.Windows.Forms.Label()
        Me.txt_TipoItem = New System.Windows.Forms.TextBox()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.lab_Produto = New System.Windows.Forms.Label()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.btn_SubGrupo = New System.Windows.Forms.Button()
        Me.btn_Grupo = New System.Windows.Forms.Button()
        Me.lbl_SubGrupo = New System.Windows.Forms.Label()
        Me.lbl_Grupo = New System.Windows.Forms.Label()
        Me.label_subgrupo = New System.Windows.Forms.Label()
        Me.txt_SubGrupo = New System.Windows.Forms.TextBox()
        Me.txt_Grupo = New System.Windows.Forms.TextBox()
        Me.label_Grupo = New System.Windows.Forms.Label()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lbl_Empresa = New System.Windows.Forms.Label()
        Me.btn_Empresa = New System.Windows.Forms.Button()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_Empresa = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_DtFinal = New System.Windows.Forms.TextBox()
        Me.txt_DtInicial = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Limpar = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tab_Principal = New System.Windows.Forms.TabControl()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_ImprimirRankingVendedores = New System.Windows.Forms.ToolStripMenuItem()
        Me.gb_Filtro.SuspendLayout()
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar.SuspendLayout()
        Me.SuspendLayout()
        'gb_Filtro
        Me.gb_Filtro.Controls.Add(Me.btn_Vendedor)
        Me.gb_Filtro.Controls.Add(Me.lbl_Vendedor)
        Me.gb_Filtro.Controls.Add(Me.label_vendedor)
        Me.gb_Filtro.Controls.Add(Me.txt_Vendedor)
        Me.gb_Filtro.Controls.Add(Me.btn_Serie)
        Me.gb_Filtro.Controls.Add(Me.lbl_Serie)
        Me.gb_Filtro.Controls.Add(Me.label_serie)
        Me.gb_Filtro.Controls.Add(Me.txt_Serie)
        Me.gb_Filtro.Controls.Add(Me.btn_TipoItem)
        Me.gb_Filtro.Controls.Add(Me.lbl_TipoItem)
        Me.gb_Filtro.Controls.Add(Me.Lab_TipoItem)
        Me.gb_Filtro.Controls.Add(Me.txt_TipoItem)
        Me.gb_Filtro.Controls.Add(Me.btn_Produto)
        Me.gb_Filtro.Controls.Add(Me.lbl_Produto)
        Me.gb_Filtro.Controls.Add(Me.lab_Produto)
        Me.gb_Filtro.Controls.Add(Me.txt_Produto)
        Me.gb_Filtro.Controls.Add(Me.btn_SubGrupo)
        Me.gb_Filtro.Controls.Add(Me.btn_Grupo)
        Me.gb_Filtro.Controls.Add(Me.lbl_SubGrupo)
        Me.gb_Filtro.Controls.Add(Me.lbl_Grupo)
        Me.gb_Filtro.Controls.Add(Me.label_subgrupo)
        Me.gb_Filtro.Controls.Add(Me.txt_SubGrupo)
        Me.gb_Filtro.Controls.Add(Me.txt_Grupo)
        Me.gb_Filtro.Controls.Add(Me.label_Grupo)
        Me.gb_Filtro.Controls.Add(Me.lbl_Filial)
        Me.gb_Filtro.Controls.Add(Me.btn_Filial)
        Me.gb_Filtro.Controls.Add(Me.lbl_Empresa)
        Me.gb_Filtro.Controls.Add(Me.btn_Empresa)
        Me.gb_Filtro.Controls.Add(Me.txt_Filial)
        Me.gb_Filtro.Controls.Add(Me.Label3)
        Me.gb_Filtro.Controls.Add(Me.txt_Empresa)
        Me.gb_Filtro.Controls.Add(Me.Label2)
        Me.gb_Filtro.Controls.Add(Me.Label1)
        Me.gb_Filtro.Controls.Add(Me.txt_DtFinal)
        Me.gb_Filtro.Controls.Add(Me.txt_DtInicial)
        Me.gb_Filtro.Controls.Add(Me.Label5)
        Me.gb_Filtro.Dock = System.Windows.Forms.DockStyle.Top
        Me.gb_Filtro.Location = New System.Drawing.Point(0, 25)
        Me.gb_Filtro.Name = "gb_Filtro"
        Me.gb_Filtro.Size = New System.Drawing.Size(1063, 121)
        Me.gb_Filtro.TabIndex = 105
        Me.gb_Filtro.TabStop = False
        Me.gb_Filtro.Text = " Informações "
        'btn_Vendedor
        Me.btn_Vendedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendedor.Location = New System.Drawing.Point(836, 66)
        Me.btn_Vendedor.Name = "btn_Vendedor"
        Me.btn_Vendedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendedor.TabIndex = 259
        Me.btn_Vendedor.Text = "..."
        Me.btn_Vendedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendedor.UseVisualStyleBackColor = True
        Me.btn_Vendedor.Visible = False
        'lbl_Vendedor
        Me.lbl_Vendedor.AutoSize = True
        Me.lbl_Vendedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor.Location = New System.Drawing.Point(867, 70)
        Me.lbl_Vendedor.MaximumSize = New System.Drawing.Size(137, 13)
        Me.lbl_Vendedor.Name = "lbl_Vendedor"
        Me.lbl_Vendedor.Size = New System.Drawing.Size(76, 13)
        Me.lbl_Vendedor.TabIndex = 258
        Me.lbl_Vendedor.Text = "VENDEDOR"
        Me.lbl_Vendedor.Visible = False
        'label_vendedor
        Me.label_vendedor.AutoSize = True
        Me.label_vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_vendedor.Location = New System.Drawing.Point(682, 69)
        Me.label_vendedor.Name = "label_vendedor"
        Me.label_vendedor.Size = New System.Drawing.Size(61, 13)
        Me.label_vendedor.TabIndex = 257
        Me.label_vendedor.Text = "Vendedor"
        Me.label_vendedor.Visible = False
        'txt_Vendedor
        Me.txt_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor.Location = New System.Drawing.Point(750, 67)
        Me.txt_Vendedor.Name = "txt_Vendedor"
        Me.txt_Vendedor.Size = New System.Drawing.Size(86, 21)
        Me.txt_Vendedor.TabIndex = 256
        Me.txt_Vendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_Vendedor.Visible = False
        'btn_Serie
        Me.btn_Serie.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Serie.Location = New System.Drawing.Point(527, 65)
        Me.btn_Serie.Name = "btn_Serie"
        Me.btn_Serie.Size = New System.Drawing.Size(25, 23)
        Me.btn_Serie.TabIndex = 255
        Me.btn_Serie.Text = "..."
        Me.btn_Serie.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Serie.UseVisualStyleBackColor = True
        Me.btn_Serie.Visible = False
        'lbl_Serie
        Me.lbl_Serie.AutoSize = True
        Me.lbl_Serie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Serie.Location = New System.Drawing.Point(558, 69)
        Me.lbl_Serie.MaximumSize = New System.Drawing.Size(137, 13)
        Me.lbl_Serie.Name = "lbl_Serie"
        Me.lbl_Serie.Size = New System.Drawing.Size(44, 13)
        Me.lbl_Serie.TabIndex = 254
        Me.lbl_Serie.Text = "SERIE"
        Me.lbl_Serie.Visible = False
        'label_serie
        Me.label_serie.AutoSize = True
        Me.label_serie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_serie.Location = New System.Drawing.Point(364, 68)
        Me.label_serie.Name = "label_serie"
        Me.label_serie.Size = New System.Drawing.Size(71, 13)
        Me.label_serie.TabIndex = 253
        Me.label_serie.Text = "Série Notas"
        Me.label_serie.Visible = False
        'txt_Serie
        Me.txt_Serie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Serie.Location = New System.Drawing.Point(441, 66)
        Me.txt_Serie.Name = "txt_Serie"
        Me.txt_Serie.Size = New System.Drawing.Size(86, 21)
        Me.txt_Serie.TabIndex = 252
        Me.txt_Serie.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_Serie.Visible = False
        'btn_TipoItem
        Me.btn_TipoItem.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TipoItem.Location = New System.Drawing.Point(527, 19)
        Me.btn_TipoItem.Name = "btn_TipoItem"
        Me.btn_TipoItem.Size = New System.Drawing.Size(25, 23)
        Me.btn_TipoItem.TabIndex = 251
        Me.btn_TipoItem.Text = "..."
        Me.btn_TipoItem.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TipoItem.UseVisualStyleBackColor = True
        Me.btn_TipoItem.Visible = False
        'lbl_TipoItem
        Me.lbl_TipoItem.AutoSize = True
        Me.lbl_TipoItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_TipoItem.Location = New System.Drawing.Point(557, 23)
        Me.lbl_TipoItem.MaximumSize = New System.Drawing.Size(133, 13)
        Me.lbl_TipoItem.Name = "lbl_TipoItem"
        Me.lbl_TipoItem.Size = New System.Drawing.Size(91, 13)
        Me.lbl_TipoItem.TabIndex = 250
        Me.lbl_TipoItem.Text = "TIPO DE ITEM"
        Me.lbl_TipoItem.Visible = False
        'Lab_TipoItem
        Me.Lab_TipoItem.AutoSize = True
        Me.Lab_TipoItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_TipoItem.Location = New System.Drawing.Point(356, 23)
        Me.Lab_TipoItem.Name = "Lab_TipoItem"
        Me.Lab_TipoItem.Size = New System.Drawing.Size(79, 13)
        Me.Lab_TipoItem.TabIndex = 249
        Me.Lab_TipoItem.Text = "Tipo de Item"
        Me.Lab_TipoItem.Visible = False
        'txt_TipoItem
        Me.txt_TipoItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TipoItem.Location = New System.Drawing.Point(441, 20)
        Me.txt_TipoItem.Name = "txt_TipoItem"
        Me.txt_TipoItem.Size = New System.Drawing.Size(86, 21)
        Me.txt_TipoItem.TabIndex = 248
        Me.txt_TipoItem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_TipoItem.Visible = False
        'btn_Produto
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(836, 20)
        Me.btn_Produto.Name = "btn_Produto"
        Me.btn_Produto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Produto.TabIndex = 247
        Me.btn_Produto.Text = "..."
        Me.btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Produto.UseVisualStyleBackColor = True
        Me.btn_Produto.Visible = False
        'lbl_Produto
        Me.lbl_Produto.AutoSize = True
        Me.lbl_Produto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(866, 24)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(68, 13)
        Me.lbl_Produto.TabIndex = 246
        Me.lbl_Produto.Text = "PRODUTO"
        Me.lbl_Produto.Visible = False
        'lab_Produto
        Me.lab_Produto.AutoSize = True
        Me.lab_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Produto.Location = New System.Drawing.Point(692, 24)
        Me.lab_Produto.Name = "lab_Produto"
        Me.lab_Produto.Size = New System.Drawing.Size(52, 13)
        Me.lab_Produto.TabIndex = 245
        Me.lab_Produto.Text = "Produto"
        Me.lab_Produto.Visible = False
        'txt_Produto
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(750, 21)
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(86, 21)
        Me.txt_Produto.TabIndex = 244
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_Produto.Visible = False
        'btn_SubGrupo
        Me.btn_SubGrupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SubGrupo.Location = New System.Drawing.Point(527, 42)
        Me.btn_SubGrupo.Name = "btn_SubGrupo"
        Me.btn_SubGrupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_SubGrupo.TabIndex = 243
        Me.btn_SubGrupo.Text = "..."
        Me.btn_SubGrupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SubGrupo.UseVisualStyleBackColor = True
        Me.btn_SubGrupo.Visible = False
        'btn_Grupo
        Me.btn_Grupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Grupo.Location = New System.Drawing.Point(836, 43)
        Me.btn_Grupo.Name = "btn_Grupo"
        Me.btn_Grupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Grupo.TabIndex = 242
        Me.btn_Grupo.Text = "..."
        Me.btn_Grupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Grupo.UseVisualStyleBackColor = True
        Me.btn_Grupo.Visible = False
        'lbl_SubGrupo
        Me.lbl_SubGrupo.AutoSize = True
        Me.lbl_SubGrupo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SubGrupo.Location = New System.Drawing.Point(558, 46)
        Me.lbl_SubGrupo.MaximumSize = New System.Drawing.Size(137, 13)
        Me.lbl_SubGrupo.Name = "lbl_SubGrupo"
        Me.lbl_SubGrupo.Size = New System.Drawing.Size(76, 13)
        Me.lbl_SubGrupo.TabIndex = 241
        Me.lbl_SubGrupo.Text = "SUBGRUPO"
        Me.lbl_SubGrupo.Visible = False
        'lbl_Grupo
        Me.lbl_Grupo.AutoSize = True
        Me.lbl_Grupo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Grupo.Location = New System.Drawing.Point(867, 47)
        Me.lbl_Grupo.Name = "lbl_Grupo"
        Me.lbl_Grupo.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Grupo.TabIndex = 240
        Me.lbl_Grupo.Text = "GRUPO"
        Me.lbl_Grupo.Visible = False
        'label_subgrupo
        Me.label_subgrupo.AutoSize = True
        Me.label_subgrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_subgrupo.Location = New System.Drawing.Point(370, 46)
        Me.label_subgrupo.Name = "label_subgrupo"
        Me.label_subgrupo.Size = New System.Drawing.Size(65, 13)
        Me.label_subgrupo.TabIndex = 239
        Me.label_subgrupo.Text = "Sub Grupo"
        Me.label_subgrupo.Visible = False
        'txt_SubGrupo
        Me.txt_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SubGrupo.Location = New System.Drawing.Point(441, 43)
        Me.txt_SubGrupo.Name = "txt_SubGrupo"
        Me.txt_SubGrupo.Size = New System.Drawing.Size(86, 21)
        Me.txt_SubGrupo.TabIndex = 237
        Me.txt_SubGrupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_SubGrupo.Visible = False
        'txt_Grupo
        Me.txt_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grupo.Location = New System.Drawing.Point(750, 44)
        Me.txt_Grupo.Name = "txt_Grupo"
        Me.txt_Grupo.Size = New System.Drawing.Size(86, 21)
        Me.txt_Grupo.TabIndex = 236
        Me.txt_Grupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_Grupo.Visible = False
        'label_Grupo
        Me.label_Grupo.AutoSize = True
        Me.label_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Grupo.Location = New System.Drawing.Point(703, 47)
        Me.label_Grupo.Name = "label_Grupo"
        Me.label_Grupo.Size = New System.Drawing.Size(41, 13)
        Me.label_Grupo.TabIndex = 238
        Me.label_Grupo.Text = "Grupo"
        Me.label_Grupo.Visible = False
        'lbl_Filial
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(180, 47)
        Me.lbl_Filial.MaximumSize = New System.Drawing.Size(188, 13)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 235
        Me.lbl_Filial.Text = "FILIAL"
        'btn_Filial
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(149, 42)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 233
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        'lbl_Empresa
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(180, 23)
        Me.lbl_Empresa.MaximumSize = New System.Drawing.Size(166, 13)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 234
        Me.lbl_Empresa.Text = "EMPRESA"
        'btn_Empresa
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(149, 18)
        Me.btn_Empresa.Name = "btn_Empresa"
        Me.btn_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Empresa.TabIndex = 232
        Me.btn_Empresa.Text = "..."
        Me.btn_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Empresa.UseVisualStyleBackColor = True
        'txt_Filial
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(89, 42)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(59, 21)
        Me.txt_Filial.TabIndex = 1
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Label3
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(51, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 13)
        Me.Label3.TabIndex = 231
        Me.Label3.Text = "Filial"
        'txt_Empresa
        Me.txt_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Empresa.Location = New System.Drawing.Point(89, 19)
        Me.txt_Empresa.Name = "txt_Empresa"
        Me.txt_Empresa.Size = New System.Drawing.Size(59, 21)
        Me.txt_Empresa.TabIndex = 0
        Me.txt_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(27, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 229
        Me.Label2.Text = "Empresa"
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(180, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 227
        Me.Label1.Text = "Data Final"
        'txt_DtFinal
        Me.txt_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFinal.Location = New System.Drawing.Point(249, 65)
        Me.txt_DtFinal.Name = "txt_DtFinal"
        Me.txt_DtFinal.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtFinal.TabIndex = 3
        Me.txt_DtFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'txt_DtInicial
        Me.txt_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicial.Location = New System.Drawing.Point(89, 65)
        Me.txt_DtInicial.Name = "txt_DtInicial"
        Me.txt_DtInicial.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtInicial.TabIndex = 2
        Me.txt_DtInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Label5
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 13)
        Me.Label5.TabIndex = 225
        Me.Label5.Text = "Data Inicial"
        'nav_Bar
        Me.nav_Bar.AddNewItem = Nothing
        Me.nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar.CountItem = Nothing
        Me.nav_Bar.DeleteItem = Nothing
        Me.nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Executar, Me.btn_Limpar, Me.btn_Imprimir, Me.separador1, Me.btn_Sair, Me.separador4})
        Me.nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.nav_Bar.MoveFirstItem = Nothing
        Me.nav_Bar.MoveLastItem = Nothing
        Me.nav_Bar.MoveNextItem = Nothing
        Me.nav_Bar.MovePreviousItem = Nothing
        Me.nav_Bar.Name = "nav_Bar"
        Me.nav_Bar.PositionItem = Nothing
        Me.nav_Bar.Size = New System.Drawing.Size(1063, 25)
        Me.nav_Bar.TabIndex = 104
        Me.nav_Bar.Text = "BindingNavigator1"
        'btn_Ajuda
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        Me.btn_Ajuda.ToolTipText = "Ajuda"
        'btn_Executar
        Me.btn_Executar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Executar.Image = CType(resources.GetObject("btn_Executar.Image"), System.Drawing.Image)
        Me.btn_Executar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Executar.Name = "btn_Executar"
        Me.btn_Executar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Executar.ToolTipText = "Pesquisa"
        'btn_Limpar
        Me.btn_Limpar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Limpar.Image = CType(resources.GetObject("btn_Limpar.Image"), System.Drawing.Image)
        Me.btn_Limpar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Limpar.Name = "btn_Limpar"
        Me.btn_Limpar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Limpar.ToolTipText = "Limpar Campos"
        'separador1
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
        'btn_Sair
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        Me.btn_Sair.ToolTipText = "Fechar Janela Atual"
        'separador4
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
        'tab_Principal
        Me.tab_Principal.AllowDrop = True
        Me.tab_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tab_Principal.Location = New System.Drawing.Point(0, 146)
        Me.tab_Principal.Multiline = True
        Me.tab_Principal.Name = "tab_Principal"
        Me.tab_Principal.SelectedIndex = 0
        Me.tab_Principal.Size = New System.Drawing.Size(1063, 719)
        Me.tab_Principal.TabIndex = 106
        'btn_Imprimir
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_ImprimirRankingVendedores})
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(29, 22)
        'btn_ImprimirRankingVendedores
        Me.btn_ImprimirRankingVendedores.Name = "btn_ImprimirRankingVendedores"
        Me.btn_ImprimirRankingVendedores.Size = New System.Drawing.Size(197, 22)
        Me.btn_ImprimirRankingVendedores.Text = "Ranking de Vendedores"
        'frm_Painel_Gerencial
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1063, 865)
        Me.Controls.Add(Me.tab_Principal)
        Me.Controls.Add(Me.gb_Filtro)
        Me.Controls.Add(Me.nav_Bar)
        Me.Name = "frm_Painel_Gerencial"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Painel Gerencial"
        Me.gb_Filtro.ResumeLayout(False)
        Me.gb_Filtro.PerformLayout()
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar.ResumeLayout(False)
        Me.nav_Bar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
