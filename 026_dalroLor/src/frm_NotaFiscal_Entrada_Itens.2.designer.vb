Partial Class frm_NotaFiscal_Entrada_Itens
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Me.ed_VlTotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotal.Location = New System.Drawing.Point(148, 3)
        Me.ed_VlTotal.Name = "ed_VlTotal"
        Me.ed_VlTotal.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlTotal.TabIndex = 12
        Me.ed_VlTotal.Text = "0,00"
        Me.ed_VlTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(50, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(83, 13)
        Me.Label12.TabIndex = 66
        Me.Label12.Text = "Vl. Total Item"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(65, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(68, 13)
        Me.Label10.TabIndex = 58
        Me.Label10.Text = "Vl. Unitário"
        '
        'txt_VlUnitario
        '
        Me.txt_VlUnitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlUnitario.Location = New System.Drawing.Point(148, 3)
        Me.txt_VlUnitario.Name = "txt_VlUnitario"
        Me.txt_VlUnitario.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlUnitario.TabIndex = 11
        Me.txt_VlUnitario.Text = "0,00"
        Me.txt_VlUnitario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(61, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 56
        Me.Label4.Text = "Quantidade"
        '
        'txt_NrQuantidade
        '
        Me.txt_NrQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrQuantidade.Location = New System.Drawing.Point(148, 3)
        Me.txt_NrQuantidade.Name = "txt_NrQuantidade"
        Me.txt_NrQuantidade.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrQuantidade.TabIndex = 9
        Me.txt_NrQuantidade.Text = "0,00"
        Me.txt_NrQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_CME
        '
        Me.lbl_CME.AutoSize = True
        Me.lbl_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME.Location = New System.Drawing.Point(323, 7)
        Me.lbl_CME.Name = "lbl_CME"
        Me.lbl_CME.Size = New System.Drawing.Size(119, 13)
        Me.lbl_CME.TabIndex = 55
        Me.lbl_CME.Text = "NATUREZA ESTOQUE"
        '
        'btn_CME
        '
        Me.btn_CME.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME.Location = New System.Drawing.Point(208, 2)
        Me.btn_CME.Name = "btn_CME"
        Me.btn_CME.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME.TabIndex = 6
        Me.btn_CME.Text = "..."
        Me.btn_CME.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME.UseVisualStyleBackColor = True
        '
        'txt_CME
        '
        Me.txt_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME.Location = New System.Drawing.Point(148, 3)
        Me.txt_CME.Name = "txt_CME"
        Me.txt_CME.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME.TabIndex = 5
        Me.txt_CME.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Produto
        '
        Me.lbl_Produto.AutoSize = True
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(235, 7)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(61, 13)
        Me.lbl_Produto.TabIndex = 53
        Me.lbl_Produto.Text = "PRODUTO"
        '
        'btn_Produto
        '
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(208, 2)
        Me.btn_Produto.Name = "btn_Produto"
        Me.btn_Produto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Produto.TabIndex = 4
        Me.btn_Produto.Text = "..."
        Me.btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Produto.UseVisualStyleBackColor = True
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(148, 3)
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Produto.TabIndex = 3
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ed_Item
        '
        Me.ed_Item.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Item.Location = New System.Drawing.Point(148, 3)
        Me.ed_Item.Name = "ed_Item"
        Me.ed_Item.Size = New System.Drawing.Size(60, 21)
        Me.ed_Item.TabIndex = 1
        Me.ed_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(98, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "Item"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.FlowLayoutPanel1)
        Me.GroupBox3.Controls.Add(Me.StatusStrip1)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox3.Location = New System.Drawing.Point(0, 527)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1047, 171)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Valores Totais Itens"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel35)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel37)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel36)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel38)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel39)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel40)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel41)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel42)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel43)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel44)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel47)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel48)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel49)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel50)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel51)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel56)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel60)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel53)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel55)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel54)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel57)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel58)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel59)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel45)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel46)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel52)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel61)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 16)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(1041, 130)
        Me.FlowLayoutPanel1.TabIndex = 272
        '
        'Panel35
        '
        Me.Panel35.Controls.Add(Me.ed_TotalQuantidade)
        Me.Panel35.Controls.Add(Me.Label18)
        Me.Panel35.Location = New System.Drawing.Point(1, 1)
        Me.Panel35.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(97, 36)
        Me.Panel35.TabIndex = 0
        '
        'ed_TotalQuantidade
        '
        Me.ed_TotalQuantidade.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalQuantidade.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_TotalQuantidade.Enabled = False
        Me.ed_TotalQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalQuantidade.Location = New System.Drawing.Point(0, 15)
        Me.ed_TotalQuantidade.Name = "ed_TotalQuantidade"
        Me.ed_TotalQuantidade.ReadOnly = True
        Me.ed_TotalQuantidade.Size = New System.Drawing.Size(97, 21)
        Me.ed_TotalQuantidade.TabIndex = 67
        Me.ed_TotalQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(0, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(63, 13)
        Me.Label18.TabIndex = 70
        Me.Label18.Text = "Quantidade"
        '
        'Panel37
        '
        Me.Panel37.Controls.Add(Me.ed_TotalVlBase_ICMS)
        Me.Panel37.Controls.Add(Me.Label19)
        Me.Panel37.Location = New System.Drawing.Point(100, 1)
        Me.Panel37.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Size = New System.Drawing.Size(97, 36)
        Me.Panel37.TabIndex = 2
        '
        'ed_TotalVlBase_ICMS
        '
        Me.ed_TotalVlBase_ICMS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVlBase_ICMS.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_TotalVlBase_ICMS.Enabled = False
        Me.ed_TotalVlBase_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVlBase_ICMS.Location = New System.Drawing.Point(0, 15)
        Me.ed_TotalVlBase_ICMS.Name = "ed_TotalVlBase_ICMS"
        Me.ed_TotalVlBase_ICMS.ReadOnly = True
        Me.ed_TotalVlBase_ICMS.Size = New System.Drawing.Size(97, 21)
        Me.ed_TotalVlBase_ICMS.TabIndex = 68
        Me.ed_TotalVlBase_ICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(0, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(76, 13)
        Me.Label19.TabIndex = 69
        Me.Label19.Text = "VL. Base ICMS"
        '
        'Panel36
        '
        Me.Panel36.Controls.Add(Me.ed_TotalVl_ICMS)
        Me.Panel36.Controls.Add(Me.Label22)
        Me.Panel36.Location = New System.Drawing.Point(199, 1)
        Me.Panel36.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(97, 36)
        Me.Panel36.TabIndex = 1
        '
        'ed_TotalVl_ICMS
        '
        Me.ed_TotalVl_ICMS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_ICMS.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_TotalVl_ICMS.Enabled = False
        Me.ed_TotalVl_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_ICMS.Location = New System.Drawing.Point(0, 15)
        Me.ed_TotalVl_ICMS.Name = "ed_TotalVl_ICMS"
        Me.ed_TotalVl_ICMS.ReadOnly = True
        Me.ed_TotalVl_ICMS.Size = New System.Drawing.Size(97, 21)
        Me.ed_TotalVl_ICMS.TabIndex = 73
        Me.ed_TotalVl_ICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(0, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(50, 13)
        Me.Label22.TabIndex = 74
        Me.Label22.Text = "VL. ICMS"
        '
        'Panel38
        '
        Me.Panel38.Controls.Add(Me.ed_TotalVl_ICMS_Mono)
        Me.Panel38.Controls.Add(Me.Label55)
        Me.Panel38.Location = New System.Drawing.Point(298, 1)
        Me.Panel38.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Size = New System.Drawing.Size(97, 36)
        Me.Panel38.TabIndex = 2
        '
        'ed_TotalVl_ICMS_Mono
        '
        Me.ed_TotalVl_ICMS_Mono.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_ICMS_Mono.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_TotalVl_ICMS_Mono.Enabled = False
        Me.ed_TotalVl_ICMS_Mono.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_ICMS_Mono.Location = New System.Drawing.Point(0, 15)
        Me.ed_TotalVl_ICMS_Mono.Name = "ed_TotalVl_ICMS_Mono"
        Me.ed_TotalVl_ICMS_Mono.ReadOnly = True
        Me.ed_TotalVl_ICMS_Mono.Size = New System.Drawing.Size(97, 21)
        Me.ed_TotalVl_ICMS_Mono.TabIndex = 81
        Me.ed_TotalVl_ICMS_Mono.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label55.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.Location = New System.Drawing.Point(0, 0)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(79, 13)
        Me.Label55.TabIndex = 82
        Me.Label55.Text = "VL. ICMS Mono"
        '
        'Panel39
        '
        Me.Panel39.Controls.Add(Me.ed_TotalVlBase_ICMSSubst)
        Me.Panel39.Controls.Add(Me.Label20)
        Me.Panel39.Location = New System.Drawing.Point(397, 1)
        Me.Panel39.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel39.Name = "Panel39"
        Me.Panel39.Size = New System.Drawing.Size(97, 36)
        Me.Panel39.TabIndex = 3
        '
        'ed_TotalVlBase_ICMSSubst
        '
        Me.ed_TotalVlBase_ICMSSubst.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVlBase_ICMSSubst.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_TotalVlBase_ICMSSubst.Enabled = False
        Me.ed_TotalVlBase_ICMSSubst.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVlBase_ICMSSubst.Location = New System.Drawing.Point(0, 15)
        Me.ed_TotalVlBase_ICMSSubst.Name = "ed_TotalVlBase_ICMSSubst"
        Me.ed_TotalVlBase_ICMSSubst.ReadOnly = True
        Me.ed_TotalVlBase_ICMSSubst.Size = New System.Drawing.Size(97, 21)
        Me.ed_TotalVlBase_ICMSSubst.TabIndex = 71
        Me.ed_TotalVlBase_ICMSSubst.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(0, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(84, 13)
        Me.Label20.TabIndex = 72
        Me.Label20.Text = "VL. B. ICMS Sub"
        '
        'Panel40
        '
        Me.Panel40.Controls.Add(Me.ed_TotalVl_ICMSSubst)
        Me.Panel40.Controls.Add(Me.Label21)
        Me.Panel40.Location = New System.Drawing.Point(496, 1)
        Me.Panel40.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel40.Name = "Panel40"
        Me.Panel40.Size = New System.Drawing.Size(97, 36)
        Me.Panel40.TabIndex = 4
        '
        'ed_TotalVl_ICMSSubst
        '
        Me.ed_TotalVl_ICMSSubst.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_ICMSSubst.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_TotalVl_ICMSSubst.Enabled = False
        Me.ed_TotalVl_ICMSSubst.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_ICMSSubst.Location = New System.Drawing.Point(0, 15)
        Me.ed_TotalVl_ICMSSubst.Name = "ed_TotalVl_ICMSSubst"
        Me.ed_TotalVl_ICMSSubst.ReadOnly = True
        Me.ed_TotalVl_ICMSSubst.Size = New System.Drawing.Size(97, 21)
        Me.ed_TotalVl_ICMSSubst.TabIndex = 75
        Me.ed_TotalVl_ICMSSubst.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(0, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(76, 13)
        Me.Label21.TabIndex = 76
        Me.Label21.Text = "VL. ICMS Subs"
        '
        'Panel41
        '
        Me.Panel41.Controls.Add(Me.ed_VlICMS_Frete)
        Me.Panel41.Controls.Add(Me.Label28)
        Me.Panel41.Location = New System.Drawing.Point(595, 1)
        Me.Panel41.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel41.Name = "Panel41"
        Me.Panel41.Size = New System.Drawing.Size(97, 36)
        Me.Panel41.TabIndex = 5
        '
        'ed_VlICMS_Frete
        '
        Me.ed_VlICMS_Frete.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlICMS_Frete.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_VlICMS_Frete.Enabled = False
        Me.ed_VlICMS_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlICMS_Frete.Location = New System.Drawing.Point(0, 15)
        Me.ed_VlICMS_Frete.Name = "ed_VlICMS_Frete"
        Me.ed_VlICMS_Frete.ReadOnly = True
        Me.ed_VlICMS_Frete.Size = New System.Drawing.Size(97, 21)
        Me.ed_VlICMS_Frete.TabIndex = 100
        Me.ed_VlICMS_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(0, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(76, 13)
        Me.Label28.TabIndex = 101
        Me.Label28.Text = "Vl. ICMS Frete"
        '
        'Panel42
        '
        Me.Panel42.Controls.Add(Me.ed_TotalVl_IPI)
        Me.Panel42.Controls.Add(Me.Label23)
        Me.Panel42.Location = New System.Drawing.Point(694, 1)
        Me.Panel42.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel42.Name = "Panel42"
        Me.Panel42.Size = New System.Drawing.Size(97, 36)
        Me.Panel42.TabIndex = 6
        '
        'ed_TotalVl_IPI
        '
        Me.ed_TotalVl_IPI.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_IPI.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_TotalVl_IPI.Enabled = False
        Me.ed_TotalVl_IPI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_IPI.Location = New System.Drawing.Point(0, 15)
        Me.ed_TotalVl_IPI.Name = "ed_TotalVl_IPI"
        Me.ed_TotalVl_IPI.ReadOnly = True
        Me.ed_TotalVl_IPI.Size = New System.Drawing.Size(97, 21)
        Me.ed_TotalVl_IPI.TabIndex = 77
        Me.ed_TotalVl_IPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(0, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(39, 13)
        Me.Label23.TabIndex = 78
        Me.Label23.Text = "VL. IPI"
        '
        'Panel43
        '
        Me.Panel43.Controls.Add(Me.ed_VlFcp)
        Me.Panel43.Controls.Add(Me.Label47)
        Me.Panel43.Location = New System.Drawing.Point(793, 1)
        Me.Panel43.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel43.Name = "Panel43"
        Me.Panel43.Size = New System.Drawing.Size(97, 36)
        Me.Panel43.TabIndex = 7
        '
        'ed_VlFcp
        '
        Me.ed_VlFcp.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlFcp.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_VlFcp.Enabled = False
        Me.ed_VlFcp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlFcp.Location = New System.Drawing.Point(0, 15)
        Me.ed_VlFcp.Name = "ed_VlFcp"
        Me.ed_VlFcp.ReadOnly = True
        Me.ed_VlFcp.Size = New System.Drawing.Size(97, 21)
        Me.ed_VlFcp.TabIndex = 78
        Me.ed_VlFcp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label47.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(0, 0)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(41, 13)
        Me.Label47.TabIndex = 259
        Me.Label47.Tag = "tag_PrFcpSt"
        Me.Label47.Text = "Vl. FCP"
        '
        'Panel44
        '
        Me.Panel44.Controls.Add(Me.ed_TotalVl_Funrural)
        Me.Panel44.Controls.Add(Me.Label24)
        Me.Panel44.Location = New System.Drawing.Point(892, 1)
        Me.Panel44.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel44.Name = "Panel44"
        Me.Panel44.Size = New System.Drawing.Size(97, 36)
        Me.Panel44.TabIndex = 8
        '
        'ed_TotalVl_Funrural
        '
        Me.ed_TotalVl_Funrural.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_Funrural.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_TotalVl_Funrural.Enabled = False
        Me.ed_TotalVl_Funrural.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_Funrural.Location = New System.Drawing.Point(0, 15)
        Me.ed_TotalVl_Funrural.Name = "ed_TotalVl_Funrural"
        Me.ed_TotalVl_Funrural.ReadOnly = True
        Me.ed_TotalVl_Funrural.Size = New System.Drawing.Size(97, 21)
        Me.ed_TotalVl_Funrural.TabIndex = 79
        Me.ed_TotalVl_Funrural.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(0, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(65, 13)
        Me.Label24.TabIndex = 80
        Me.Label24.Text = "VL. Funrural"
        '
        'Panel47
        '
        Me.Panel47.Controls.Add(Me.ed_TotalVl_PIS)
        Me.Panel47.Controls.Add(Me.Label8)
        Me.Panel47.Location = New System.Drawing.Point(1, 39)
        Me.Panel47.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel47.Name = "Panel47"
        Me.Panel47.Size = New System.Drawing.Size(97, 36)
        Me.Panel47.TabIndex = 11
        '
        'ed_TotalVl_PIS
        '
        Me.ed_TotalVl_PIS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_PIS.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_TotalVl_PIS.Enabled = False
        Me.ed_TotalVl_PIS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_PIS.Location = New System.Drawing.Point(0, 15)
        Me.ed_TotalVl_PIS.Name = "ed_TotalVl_PIS"
        Me.ed_TotalVl_PIS.ReadOnly = True
        Me.ed_TotalVl_PIS.Size = New System.Drawing.Size(97, 21)
        Me.ed_TotalVl_PIS.TabIndex = 84
        Me.ed_TotalVl_PIS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(0, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 13)
        Me.Label8.TabIndex = 85
        Me.Label8.Text = "VL. PIS"
        '
        'Panel48
        '
        Me.Panel48.Controls.Add(Me.ed_TotalVl_Cofins)
        Me.Panel48.Controls.Add(Me.Label9)
        Me.Panel48.Location = New System.Drawing.Point(100, 39)
        Me.Panel48.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel48.Name = "Panel48"
        Me.Panel48.Size = New System.Drawing.Size(97, 36)
        Me.Panel48.TabIndex = 12
        '
        'ed_TotalVl_Cofins
        '
        Me.ed_TotalVl_Cofins.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_Cofins.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_TotalVl_Cofins.Enabled = False
        Me.ed_TotalVl_Cofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_Cofins.Location = New System.Drawing.Point(0, 15)
        Me.ed_TotalVl_Cofins.Name = "ed_TotalVl_Cofins"
        Me.ed_TotalVl_Cofins.ReadOnly = True
        Me.ed_TotalVl_Cofins.Size = New System.Drawing.Size(97, 21)
        Me.ed_TotalVl_Cofins.TabIndex = 86
        Me.ed_TotalVl_Cofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(0, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(55, 13)
        Me.Label9.TabIndex = 87
        Me.Label9.Text = "VL. Cofins"
        '
        'Panel49
        '
        Me.Panel49.Controls.Add(Me.ed_VlPIS_Frete)
        Me.Panel49.Controls.Add(Me.Label27)
        Me.Panel49.Location = New System.Drawing.Point(199, 39)
        Me.Panel49.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel49.Name = "Panel49"
        Me.Panel49.Size = New System.Drawing.Size(97, 36)
        Me.Panel49.TabIndex = 13
        '
        'ed_VlPIS_Frete
        '
        Me.ed_VlPIS_Frete.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlPIS_Frete.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_VlPIS_Frete.Enabled = False
        Me.ed_VlPIS_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlPIS_Frete.Location = New System.Drawing.Point(0, 15)
        Me.ed_VlPIS_Frete.Name = "ed_VlPIS_Frete"
        Me.ed_VlPIS_Frete.ReadOnly = True
        Me.ed_VlPIS_Frete.Size = New System.Drawing.Size(97, 21)
        Me.ed_VlPIS_Frete.TabIndex = 102
        Me.ed_VlPIS_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(0, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(64, 13)
        Me.Label27.TabIndex = 103
        Me.Label27.Text = "Vl. Pis Frete"
        '
        'Panel50
        '
        Me.Panel50.Controls.Add(Me.ed_VlCofins_Frete)
        Me.Panel50.Controls.Add(Me.Label32)
        Me.Panel50.Location = New System.Drawing.Point(298, 39)
        Me.Panel50.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel50.Name = "Panel50"
        Me.Panel50.Size = New System.Drawing.Size(97, 36)
        Me.Panel50.TabIndex = 14
        '
        'ed_VlCofins_Frete
        '
        Me.ed_VlCofins_Frete.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlCofins_Frete.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_VlCofins_Frete.Enabled = False
        Me.ed_VlCofins_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlCofins_Frete.Location = New System.Drawing.Point(0, 15)
        Me.ed_VlCofins_Frete.Name = "ed_VlCofins_Frete"
        Me.ed_VlCofins_Frete.ReadOnly = True
        Me.ed_VlCofins_Frete.Size = New System.Drawing.Size(97, 21)
        Me.ed_VlCofins_Frete.TabIndex = 98
        Me.ed_VlCofins_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(0, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(81, 13)
        Me.Label32.TabIndex = 99
        Me.Label32.Text = "Vl. Cofins Frete"
        '
        'Panel51
        '
        Me.Panel51.Controls.Add(Me.ed_VlFcpSt)
        Me.Panel51.Controls.Add(Me.Label48)
        Me.Panel51.Location = New System.Drawing.Point(397, 39)
        Me.Panel51.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel51.Name = "Panel51"
        Me.Panel51.Size = New System.Drawing.Size(97, 36)
        Me.Panel51.TabIndex = 15
        '
        'ed_VlFcpSt
        '
        Me.ed_VlFcpSt.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlFcpSt.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_VlFcpSt.Enabled = False
        Me.ed_VlFcpSt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlFcpSt.Location = New System.Drawing.Point(0, 15)
        Me.ed_VlFcpSt.Name = "ed_VlFcpSt"
        Me.ed_VlFcpSt.ReadOnly = True
        Me.ed_VlFcpSt.Size = New System.Drawing.Size(97, 21)
        Me.ed_VlFcpSt.TabIndex = 80
        Me.ed_VlFcpSt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label48.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(0, 0)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(56, 13)
        Me.Label48.TabIndex = 261
        Me.Label48.Tag = "tag_PrFcpSt"
        Me.Label48.Text = "Vl. FCP ST"
        '
        'Panel56
        '
        Me.Panel56.Controls.Add(Me.ed_TotalVlFUST)
        Me.Panel56.Controls.Add(Me.Label65)
        Me.Panel56.Location = New System.Drawing.Point(497, 40)
        Me.Panel56.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel56.Name = "Panel56"
        Me.Panel56.Size = New System.Drawing.Size(97, 36)
        Me.Panel56.TabIndex = 22
        '
        'ed_TotalVlFUST
        '
        Me.ed_TotalVlFUST.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVlFUST.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_TotalVlFUST.Enabled = False
        Me.ed_TotalVlFUST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVlFUST.Location = New System.Drawing.Point(0, 15)
        Me.ed_TotalVlFUST.Name = "ed_TotalVlFUST"
        Me.ed_TotalVlFUST.ReadOnly = True
        Me.ed_TotalVlFUST.Size = New System.Drawing.Size(97, 21)
        Me.ed_TotalVlFUST.TabIndex = 81
        Me.ed_TotalVlFUST.Text = "0,00"
        Me.ed_TotalVlFUST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label65.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.Location = New System.Drawing.Point(0, 0)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(50, 13)
        Me.Label65.TabIndex = 82
        Me.Label65.Text = "VL. FUST"
        '
        'Panel60
        '
        Me.Panel60.Controls.Add(Me.ed_TotalVlFunttel)
        Me.Panel60.Controls.Add(Me.Label71)
        Me.Panel60.Location = New System.Drawing.Point(598, 40)
        Me.Panel60.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel60.Name = "Panel60"
        Me.Panel60.Size = New System.Drawing.Size(97, 36)
        Me.Panel60.TabIndex = 23
        '
        'ed_TotalVlFunttel
        '
        Me.ed_TotalVlFunttel.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVlFunttel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_TotalVlFunttel.Enabled = False
        Me.ed_TotalVlFunttel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVlFunttel.Location = New System.Drawing.Point(0, 15)
        Me.ed_TotalVlFunttel.Name = "ed_TotalVlFunttel"
        Me.ed_TotalVlFunttel.ReadOnly = True
        Me.ed_TotalVlFunttel.Size = New System.Drawing.Size(97, 21)
        Me.ed_TotalVlFunttel.TabIndex = 122
        Me.ed_TotalVlFunttel.Text = "0,00"
        Me.ed_TotalVlFunttel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label71.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.Location = New System.Drawing.Point(0, 0)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(59, 13)
        Me.Label71.TabIndex = 123
        Me.Label71.Text = "VL. Funttel"
        '
        'Panel53
        '
        Me.Panel53.Controls.Add(Me.ed_ValorBaseIbsCbs)
        Me.Panel53.Controls.Add(Me.Label70)
        Me.Panel53.Location = New System.Drawing.Point(698, 39)
        Me.Panel53.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel53.Name = "Panel53"
        Me.Panel53.Size = New System.Drawing.Size(97, 36)
        Me.Panel53.TabIndex = 277
        '
        'ed_ValorBaseIbsCbs
        '
        Me.ed_ValorBaseIbsCbs.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_ValorBaseIbsCbs.Enabled = False
        Me.ed_ValorBaseIbsCbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorBaseIbsCbs.Location = New System.Drawing.Point(0, 15)
        Me.ed_ValorBaseIbsCbs.Name = "ed_ValorBaseIbsCbs"
        Me.ed_ValorBaseIbsCbs.ReadOnly = True
        Me.ed_ValorBaseIbsCbs.Size = New System.Drawing.Size(97, 21)
        Me.ed_ValorBaseIbsCbs.TabIndex = 264
        Me.ed_ValorBaseIbsCbs.Text = "0,00"
        Me.ed_ValorBaseIbsCbs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label70.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.Location = New System.Drawing.Point(0, 0)
        Me.Label70.Margin = New System.Windows.Forms.Padding(1)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(87, 13)
        Me.Label70.TabIndex = 263
        Me.Label70.Text = "Vl. Base IBS/CBS"
        '
        'Panel55
        '
        Me.Panel55.Controls.Add(Me.ed_ValorIbsMunicipal)
        Me.Panel55.Controls.Add(Me.Label67)
        Me.Panel55.Location = New System.Drawing.Point(797, 39)
        Me.Panel55.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel55.Name = "Panel55"
        Me.Panel55.Size = New System.Drawing.Size(97, 36)
        Me.Panel55.TabIndex = 278
        '
        'ed_ValorIbsMunicipal
        '
        Me.ed_ValorIbsMunicipal.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorIbsMunicipal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_ValorIbsMunicipal.Enabled = False
        Me.ed_ValorIbsMunicipal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorIbsMunicipal.Location = New System.Drawing.Point(0, 15)
        Me.ed_ValorIbsMunicipal.Name = "ed_ValorIbsMunicipal"
        Me.ed_ValorIbsMunicipal.ReadOnly = True
        Me.ed_ValorIbsMunicipal.Size = New System.Drawing.Size(97, 21)
        Me.ed_ValorIbsMunicipal.TabIndex = 266
        Me.ed_ValorIbsMunicipal.Text = "0,00"
        Me.ed_ValorIbsMunicipal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label67.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.Location = New System.Drawing.Point(0, 0)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(84, 13)
        Me.Label67.TabIndex = 267
        Me.Label67.Text = "Vl. IBS Municipal"
        '
        'Panel54
        '
        Me.Panel54.Controls.Add(Me.ed_ValorIbsEstadual)
        Me.Panel54.Controls.Add(Me.Label69)
        Me.Panel54.Location = New System.Drawing.Point(896, 39)
        Me.Panel54.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel54.Name = "Panel54"
        Me.Panel54.Size = New System.Drawing.Size(97, 36)
        Me.Panel54.TabIndex = 279
        '
        'ed_ValorIbsEstadual
        '
        Me.ed_ValorIbsEstadual.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorIbsEstadual.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_ValorIbsEstadual.Enabled = False
        Me.ed_ValorIbsEstadual.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorIbsEstadual.Location = New System.Drawing.Point(0, 15)
        Me.ed_ValorIbsEstadual.Name = "ed_ValorIbsEstadual"
        Me.ed_ValorIbsEstadual.ReadOnly = True
        Me.ed_ValorIbsEstadual.Size = New System.Drawing.Size(97, 21)
        Me.ed_ValorIbsEstadual.TabIndex = 262
        Me.ed_ValorIbsEstadual.Text = "0,00"
        Me.ed_ValorIbsEstadual.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label69.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(0, 0)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(82, 13)
        Me.Label69.TabIndex = 263
        Me.Label69.Text = "Vl. IBS Estadual"
        '
        'Panel57
        '
        Me.Panel57.Controls.Add(Me.ed_ValorCbs)
        Me.Panel57.Controls.Add(Me.Label66)
        Me.Panel57.Location = New System.Drawing.Point(1, 79)
        Me.Panel57.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel57.Name = "Panel57"
        Me.Panel57.Size = New System.Drawing.Size(97, 36)
        Me.Panel57.TabIndex = 280
        '
        'ed_ValorCbs
        '
        Me.ed_ValorCbs.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_ValorCbs.Enabled = False
        Me.ed_ValorCbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorCbs.Location = New System.Drawing.Point(0, 15)
        Me.ed_ValorCbs.Name = "ed_ValorCbs"
        Me.ed_ValorCbs.ReadOnly = True
        Me.ed_ValorCbs.Size = New System.Drawing.Size(97, 21)
        Me.ed_ValorCbs.TabIndex = 268
        Me.ed_ValorCbs.Text = "0,00"
        Me.ed_ValorCbs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label66.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.Location = New System.Drawing.Point(0, 0)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(44, 13)
        Me.Label66.TabIndex = 269
        Me.Label66.Text = "VL. CBS"
        '
        'Panel58
        '
        Me.Panel58.Controls.Add(Me.Label72)
        Me.Panel58.Controls.Add(Me.ed_ValorBaseImpostoSeletivo)
        Me.Panel58.Location = New System.Drawing.Point(100, 79)
        Me.Panel58.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel58.Name = "Panel58"
        Me.Panel58.Size = New System.Drawing.Size(97, 36)
        Me.Panel58.TabIndex = 20
        '
        'Label72
        '
        Me.Label72.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label72.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Label72.Location = New System.Drawing.Point(0, 0)
        Me.Label72.Margin = New System.Windows.Forms.Padding(0)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(97, 13)
        Me.Label72.TabIndex = 285
        Me.Label72.Text = "VL. B. Imp. Selet."
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ed_ValorBaseImpostoSeletivo
        '
        Me.ed_ValorBaseImpostoSeletivo.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorBaseImpostoSeletivo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_ValorBaseImpostoSeletivo.Enabled = False
        Me.ed_ValorBaseImpostoSeletivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorBaseImpostoSeletivo.Location = New System.Drawing.Point(0, 15)
        Me.ed_ValorBaseImpostoSeletivo.Name = "ed_ValorBaseImpostoSeletivo"
        Me.ed_ValorBaseImpostoSeletivo.ReadOnly = True
        Me.ed_ValorBaseImpostoSeletivo.Size = New System.Drawing.Size(97, 21)
        Me.ed_ValorBaseImpostoSeletivo.TabIndex = 284
        Me.ed_ValorBaseImpostoSeletivo.Text = "0,00"
        Me.ed_ValorBaseImpostoSeletivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel59
        '
        Me.Panel59.Controls.Add(Me.ed_ValorImpostoSeletivo)
        Me.Panel59.Controls.Add(Me.Label68)
        Me.Panel59.Location = New System.Drawing.Point(199, 79)
        Me.Panel59.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel59.Name = "Panel59"
        Me.Panel59.Size = New System.Drawing.Size(97, 36)
        Me.Panel59.TabIndex = 281
        '
        'ed_ValorImpostoSeletivo
        '
        Me.ed_ValorImpostoSeletivo.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorImpostoSeletivo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_ValorImpostoSeletivo.Enabled = False
        Me.ed_ValorImpostoSeletivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorImpostoSeletivo.Location = New System.Drawing.Point(0, 15)
        Me.ed_ValorImpostoSeletivo.Name = "ed_ValorImpostoSeletivo"
        Me.ed_ValorImpostoSeletivo.ReadOnly = True
        Me.ed_ValorImpostoSeletivo.Size = New System.Drawing.Size(97, 21)
        Me.ed_ValorImpostoSeletivo.TabIndex = 262
        Me.ed_ValorImpostoSeletivo.Text = "0,00"
        Me.ed_ValorImpostoSeletivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label68.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(0, 0)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(88, 13)
        Me.Label68.TabIndex = 265
        Me.Label68.Text = "VL. Imp. Seletivo"
        '
        'Panel45
        '
        Me.Panel45.Controls.Add(Me.ed_TotalVl_Custo_Operacao)
        Me.Panel45.Controls.Add(Me.Label26)
        Me.Panel45.Location = New System.Drawing.Point(298, 79)
        Me.Panel45.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel45.Name = "Panel45"
        Me.Panel45.Size = New System.Drawing.Size(97, 36)
        Me.Panel45.TabIndex = 273
        '
        'ed_TotalVl_Custo_Operacao
        '
        Me.ed_TotalVl_Custo_Operacao.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_Custo_Operacao.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_TotalVl_Custo_Operacao.Enabled = False
        Me.ed_TotalVl_Custo_Operacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_Custo_Operacao.Location = New System.Drawing.Point(0, 15)
        Me.ed_TotalVl_Custo_Operacao.Name = "ed_TotalVl_Custo_Operacao"
        Me.ed_TotalVl_Custo_Operacao.ReadOnly = True
        Me.ed_TotalVl_Custo_Operacao.Size = New System.Drawing.Size(97, 21)
        Me.ed_TotalVl_Custo_Operacao.TabIndex = 88
        Me.ed_TotalVl_Custo_Operacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(0, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(74, 13)
        Me.Label26.TabIndex = 89
        Me.Label26.Text = "VL. Custo Op."
        '
        'Panel46
        '
        Me.Panel46.Controls.Add(Me.ed_TotalVl_Custo_Final)
        Me.Panel46.Controls.Add(Me.Label37)
        Me.Panel46.Location = New System.Drawing.Point(397, 79)
        Me.Panel46.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel46.Name = "Panel46"
        Me.Panel46.Size = New System.Drawing.Size(97, 36)
        Me.Panel46.TabIndex = 274
        '
        'ed_TotalVl_Custo_Final
        '
        Me.ed_TotalVl_Custo_Final.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_Custo_Final.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_TotalVl_Custo_Final.Enabled = False
        Me.ed_TotalVl_Custo_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_Custo_Final.Location = New System.Drawing.Point(0, 15)
        Me.ed_TotalVl_Custo_Final.Name = "ed_TotalVl_Custo_Final"
        Me.ed_TotalVl_Custo_Final.ReadOnly = True
        Me.ed_TotalVl_Custo_Final.Size = New System.Drawing.Size(97, 21)
        Me.ed_TotalVl_Custo_Final.TabIndex = 104
        Me.ed_TotalVl_Custo_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(0, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(78, 13)
        Me.Label37.TabIndex = 105
        Me.Label37.Text = "VL. Custo Final"
        '
        'Panel52
        '
        Me.Panel52.Controls.Add(Me.ed_TotalVl_Produtos)
        Me.Panel52.Controls.Add(Me.Label25)
        Me.Panel52.Location = New System.Drawing.Point(496, 79)
        Me.Panel52.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel52.Name = "Panel52"
        Me.Panel52.Size = New System.Drawing.Size(97, 36)
        Me.Panel52.TabIndex = 275
        '
        'ed_TotalVl_Produtos
        '
        Me.ed_TotalVl_Produtos.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_Produtos.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_TotalVl_Produtos.Enabled = False
        Me.ed_TotalVl_Produtos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_Produtos.Location = New System.Drawing.Point(0, 15)
        Me.ed_TotalVl_Produtos.Name = "ed_TotalVl_Produtos"
        Me.ed_TotalVl_Produtos.ReadOnly = True
        Me.ed_TotalVl_Produtos.Size = New System.Drawing.Size(97, 21)
        Me.ed_TotalVl_Produtos.TabIndex = 81
        Me.ed_TotalVl_Produtos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(0, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(68, 13)
        Me.Label25.TabIndex = 82
        Me.Label25.Text = "VL. Produtos"
        '
        'Panel61
        '
        Me.Panel61.Controls.Add(Me.ed_TotalVl_Total)
        Me.Panel61.Controls.Add(Me.Label73)
        Me.Panel61.Location = New System.Drawing.Point(595, 79)
        Me.Panel61.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel61.Name = "Panel61"
        Me.Panel61.Size = New System.Drawing.Size(196, 36)
        Me.Panel61.TabIndex = 276
        '
        'ed_TotalVl_Total
        '
        Me.ed_TotalVl_Total.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_Total.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_TotalVl_Total.Enabled = False
        Me.ed_TotalVl_Total.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_Total.Location = New System.Drawing.Point(0, 15)
        Me.ed_TotalVl_Total.Name = "ed_TotalVl_Total"
        Me.ed_TotalVl_Total.ReadOnly = True
        Me.ed_TotalVl_Total.Size = New System.Drawing.Size(196, 21)
        Me.ed_TotalVl_Total.TabIndex = 81
        Me.ed_TotalVl_Total.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label73.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.Location = New System.Drawing.Point(0, 0)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(55, 13)
        Me.Label73.TabIndex = 82
        Me.Label73.Text = "VL. Total"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(3, 146)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1041, 22)
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'st_Status
        '
        Me.st_Status.AutoSize = False
        Me.st_Status.Name = "st_Status"
        Me.st_Status.Size = New System.Drawing.Size(500, 17)
        Me.st_Status.Text = "Status"
        Me.st_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.Panel24)
        Me.pnl_Principal.Controls.Add(Me.Panel25)
        Me.pnl_Principal.Controls.Add(Me.Panel23)
        Me.pnl_Principal.Controls.Add(Me.Panel22)
        Me.pnl_Principal.Controls.Add(Me.Panel21)
        Me.pnl_Principal.Controls.Add(Me.Panel20)
        Me.pnl_Principal.Controls.Add(Me.Panel33)
        Me.pnl_Principal.Controls.Add(Me.Panel32)
        Me.pnl_Principal.Controls.Add(Me.Panel31)
        Me.pnl_Principal.Controls.Add(Me.Panel30)
        Me.pnl_Principal.Controls.Add(Me.Panel29)
        Me.pnl_Principal.Controls.Add(Me.Panel27)
        Me.pnl_Principal.Controls.Add(Me.Panel19)
        Me.pnl_Principal.Controls.Add(Me.Panel26)
        Me.pnl_Principal.Controls.Add(Me.Panel28)
        Me.pnl_Principal.Controls.Add(Me.Panel18)
        Me.pnl_Principal.Controls.Add(Me.Panel17)
        Me.pnl_Principal.Controls.Add(Me.Panel16)
        Me.pnl_Principal.Controls.Add(Me.Panel15)
        Me.pnl_Principal.Controls.Add(Me.Panel34)
        Me.pnl_Principal.Controls.Add(Me.Panel12)
        Me.pnl_Principal.Controls.Add(Me.Panel14)
        Me.pnl_Principal.Controls.Add(Me.Panel13)
        Me.pnl_Principal.Controls.Add(Me.Panel11)
        Me.pnl_Principal.Controls.Add(Me.Panel10)
        Me.pnl_Principal.Controls.Add(Me.Panel9)
        Me.pnl_Principal.Controls.Add(Me.Panel8)
        Me.pnl_Principal.Controls.Add(Me.Panel7)
        Me.pnl_Principal.Controls.Add(Me.Panel6)
        Me.pnl_Principal.Controls.Add(Me.Panel5)
        Me.pnl_Principal.Controls.Add(Me.pnl_QuantidadeReal)
        Me.pnl_Principal.Controls.Add(Me.Panel4)
        Me.pnl_Principal.Controls.Add(Me.pnl_TabelaContabil)
        Me.pnl_Principal.Controls.Add(Me.Panel3)
        Me.pnl_Principal.Controls.Add(Me.Panel2)
        Me.pnl_Principal.Controls.Add(Me.Panel1)
        Me.pnl_Principal.Controls.Add(Me.lay_Produto)
        Me.pnl_Principal.Controls.Add(Me.stb_Usuarios)
        Me.pnl_Principal.Controls.Add(Me.Label29)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 133)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1047, 291)
        Me.pnl_Principal.TabIndex = 2
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.txt_OBS)
        Me.Panel24.Controls.Add(Me.Label5)
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel24.Location = New System.Drawing.Point(0, 1168)
        Me.Panel24.Name = "Panel24"
    End Sub

End Class
