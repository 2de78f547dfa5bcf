<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInformacoesWSeDoc
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInformacoesWSeDoc))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btnExecutar = New System.Windows.Forms.ToolStripButton()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtAssunto = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.DateExpire = New System.Windows.Forms.TextBox()
        Me.lab_DtInicial = New System.Windows.Forms.Label()
        Me.Member = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Value = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.cmbFormato = New System.Windows.Forms.ComboBox()
        Me.Label300 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DateCompetence = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.DatePublication = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnExecutar})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(790, 25)
        Me.bar_Menu.TabIndex = 2
        '
        'btnExecutar
        '
        Me.btnExecutar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnExecutar.Image = CType(resources.GetObject("btnExecutar.Image"), System.Drawing.Image)
        Me.btnExecutar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExecutar.Name = "btnExecutar"
        Me.btnExecutar.Size = New System.Drawing.Size(23, 22)
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(122, 208)
        Me.txt_OBS.MaxLength = 1500
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(353, 75)
        Me.txt_OBS.TabIndex = 66
        Me.txt_OBS.Tag = "tag_obs"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(46, 208)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 67
        Me.Label2.Tag = "tag_obs"
        Me.Label2.Text = "Observações"
        '
        'txtAssunto
        '
        Me.txtAssunto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAssunto.Location = New System.Drawing.Point(122, 49)
        Me.txtAssunto.MaxLength = 100
        Me.txtAssunto.Name = "txtAssunto"
        Me.txtAssunto.Size = New System.Drawing.Size(353, 21)
        Me.txtAssunto.TabIndex = 260
        Me.txtAssunto.Tag = "tag_nrordem_carregamento"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(62, 50)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(53, 13)
        Me.Label47.TabIndex = 261
        Me.Label47.Tag = "tag_nrordem_carregamento"
        Me.Label47.Text = "Assunto"
        '
        'DateExpire
        '
        Me.DateExpire.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateExpire.Location = New System.Drawing.Point(122, 76)
        Me.DateExpire.MaxLength = 10
        Me.DateExpire.Name = "DateExpire"
        Me.DateExpire.Size = New System.Drawing.Size(86, 21)
        Me.DateExpire.TabIndex = 262
        Me.DateExpire.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_DtInicial
        '
        Me.lab_DtInicial.AutoSize = True
        Me.lab_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtInicial.Location = New System.Drawing.Point(12, 76)
        Me.lab_DtInicial.Name = "lab_DtInicial"
        Me.lab_DtInicial.Size = New System.Drawing.Size(104, 13)
        Me.lab_DtInicial.TabIndex = 263
        Me.lab_DtInicial.Text = "Data Vencimento"
        '
        'Member
        '
        Me.Member.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Member.Location = New System.Drawing.Point(122, 181)
        Me.Member.MaxLength = 100
        Me.Member.Name = "Member"
        Me.Member.Size = New System.Drawing.Size(353, 21)
        Me.Member.TabIndex = 264
        Me.Member.Tag = "tag_nrordem_carregamento"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(37, 181)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 13)
        Me.Label1.TabIndex = 265
        Me.Label1.Tag = ""
        Me.Label1.Text = "Colaborador"
        '
        'Value
        '
        Me.Value.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Value.Location = New System.Drawing.Point(122, 155)
        Me.Value.Name = "Value"
        Me.Value.Size = New System.Drawing.Size(86, 21)
        Me.Value.TabIndex = 266
        Me.Value.Tag = ""
        Me.Value.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(56, 156)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(57, 13)
        Me.Label35.TabIndex = 267
        Me.Label35.Tag = ""
        Me.Label35.Text = "Valor R$:"
        '
        'cmbFormato
        '
        Me.cmbFormato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFormato.Enabled = False
        Me.cmbFormato.FormattingEnabled = True
        Me.cmbFormato.Items.AddRange(New Object() {"PDF"})
        Me.cmbFormato.Location = New System.Drawing.Point(122, 289)
        Me.cmbFormato.Name = "cmbFormato"
        Me.cmbFormato.Size = New System.Drawing.Size(86, 21)
        Me.cmbFormato.TabIndex = 269
        '
        'Label300
        '
        Me.Label300.AutoSize = True
        Me.Label300.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label300.Location = New System.Drawing.Point(14, 289)
        Me.Label300.Name = "Label300"
        Me.Label300.Size = New System.Drawing.Size(102, 13)
        Me.Label300.TabIndex = 268
        Me.Label300.Tag = ""
        Me.Label300.Text = "Formato do Arquivo"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(581, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 13)
        Me.Label3.TabIndex = 270
        Me.Label3.Tag = ""
        Me.Label3.Text = "Categorias"
        '
        'DateCompetence
        '
        Me.DateCompetence.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateCompetence.Location = New System.Drawing.Point(122, 102)
        Me.DateCompetence.MaxLength = 10
        Me.DateCompetence.Name = "DateCompetence"
        Me.DateCompetence.Size = New System.Drawing.Size(86, 21)
        Me.DateCompetence.TabIndex = 272
        Me.DateCompetence.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(5, 102)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(111, 13)
        Me.Label4.TabIndex = 273
        Me.Label4.Text = "Data Competência"
        '
        'TreeView1
        '
        Me.TreeView1.HideSelection = False
        Me.TreeView1.Location = New System.Drawing.Point(491, 49)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(250, 261)
        Me.TreeView1.TabIndex = 274
        '
        'DatePublication
        '
        Me.DatePublication.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DatePublication.Location = New System.Drawing.Point(122, 128)
        Me.DatePublication.MaxLength = 10
        Me.DatePublication.Name = "DatePublication"
        Me.DatePublication.Size = New System.Drawing.Size(86, 21)
        Me.DatePublication.TabIndex = 275
        Me.DatePublication.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(19, 129)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(97, 13)
        Me.Label5.TabIndex = 276
        Me.Label5.Text = "Data Publicação"
        '
        'frmInformacoesWSeDoc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(790, 360)
        Me.Controls.Add(Me.DatePublication)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.DateCompetence)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbFormato)
        Me.Controls.Add(Me.Label300)
        Me.Controls.Add(Me.Value)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.Member)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DateExpire)
        Me.Controls.Add(Me.lab_DtInicial)
        Me.Controls.Add(Me.txtAssunto)
        Me.Controls.Add(Me.Label47)
        Me.Controls.Add(Me.txt_OBS)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.bar_Menu)
        Me.Name = "frmInformacoesWSeDoc"
        Me.Text = "Informações Envio WS eDoc"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents bar_Menu As ToolStrip
    Friend WithEvents btnExecutar As ToolStripButton
    Friend WithEvents txt_OBS As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtAssunto As TextBox
    Friend WithEvents Label47 As Label
    Friend WithEvents DateExpire As TextBox
    Friend WithEvents lab_DtInicial As Label
    Friend WithEvents Member As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Value As TextBox
    Friend WithEvents Label35 As Label
    Friend WithEvents cmbFormato As ComboBox
    Friend WithEvents Label300 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents DateCompetence As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents TreeView1 As TreeView
    Friend WithEvents DatePublication As TextBox
    Friend WithEvents Label5 As Label
End Class
