<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFornecedorSimplificado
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
        Me.pnlPrincipal = New System.Windows.Forms.Panel()
        Me.pnlEmail = New System.Windows.Forms.Panel()
        Me.txt_Email = New System.Windows.Forms.TextBox()
        Me.labelEmail = New System.Windows.Forms.Label()
        Me.pnlInscricaoMunicipal = New System.Windows.Forms.Panel()
        Me.txt_InscMunicipal = New System.Windows.Forms.TextBox()
        Me.labelInscricaoMunicipal = New System.Windows.Forms.Label()
        Me.pnlInscricaoEstadual = New System.Windows.Forms.Panel()
        Me.txt_IE = New System.Windows.Forms.TextBox()
        Me.btn_Validar = New System.Windows.Forms.Button()
        Me.labelInscricaoEstadual = New System.Windows.Forms.Label()
        Me.pnlBairro = New System.Windows.Forms.Panel()
        Me.txt_Bairro = New System.Windows.Forms.TextBox()
        Me.labelBairro = New System.Windows.Forms.Label()
        Me.pnlComplemento = New System.Windows.Forms.Panel()
        Me.txt_Complemento = New System.Windows.Forms.TextBox()
        Me.labelComplemento = New System.Windows.Forms.Label()
        Me.pnlNumero = New System.Windows.Forms.Panel()
        Me.txt_Numero = New System.Windows.Forms.TextBox()
        Me.labelNumeroi = New System.Windows.Forms.Label()
        Me.pnlEndereco = New System.Windows.Forms.Panel()
        Me.txt_Endereco = New System.Windows.Forms.TextBox()
        Me.labelEndereco = New System.Windows.Forms.Label()
        Me.pnlCidade = New System.Windows.Forms.Panel()
        Me.txt_Cidade = New System.Windows.Forms.TextBox()
        Me.lbl_Cidade = New System.Windows.Forms.Label()
        Me.btn_Cidade = New System.Windows.Forms.Button()
        Me.labelCidade = New System.Windows.Forms.Label()
        Me.pnlCep = New System.Windows.Forms.Panel()
        Me.txt_CEP = New System.Windows.Forms.TextBox()
        Me.labelCep = New System.Windows.Forms.Label()
        Me.pnlCabecalho = New System.Windows.Forms.Panel()
        Me.txt_NrCNPJ = New System.Windows.Forms.TextBox()
        Me.labelNomeFantasia = New System.Windows.Forms.Label()
        Me.txt_Fantasia = New System.Windows.Forms.TextBox()
        Me.labelRazaoSocial = New System.Windows.Forms.Label()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.labelCnpjCpf = New System.Windows.Forms.Label()
        Me.pnlBotoes = New System.Windows.Forms.Panel()
        Me.btnSalvar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.pnlPrincipal.SuspendLayout()
        Me.pnlEmail.SuspendLayout()
        Me.pnlInscricaoMunicipal.SuspendLayout()
        Me.pnlInscricaoEstadual.SuspendLayout()
        Me.pnlBairro.SuspendLayout()
        Me.pnlComplemento.SuspendLayout()
        Me.pnlNumero.SuspendLayout()
        Me.pnlEndereco.SuspendLayout()
        Me.pnlCidade.SuspendLayout()
        Me.pnlCep.SuspendLayout()
        Me.pnlCabecalho.SuspendLayout()
        Me.pnlBotoes.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlPrincipal
        '
        Me.pnlPrincipal.AutoSize = True
        Me.pnlPrincipal.Controls.Add(Me.pnlEmail)
        Me.pnlPrincipal.Controls.Add(Me.pnlInscricaoMunicipal)
        Me.pnlPrincipal.Controls.Add(Me.pnlInscricaoEstadual)
        Me.pnlPrincipal.Controls.Add(Me.pnlBairro)
        Me.pnlPrincipal.Controls.Add(Me.pnlComplemento)
        Me.pnlPrincipal.Controls.Add(Me.pnlNumero)
        Me.pnlPrincipal.Controls.Add(Me.pnlEndereco)
        Me.pnlPrincipal.Controls.Add(Me.pnlCidade)
        Me.pnlPrincipal.Controls.Add(Me.pnlCep)
        Me.pnlPrincipal.Controls.Add(Me.pnlCabecalho)
        Me.pnlPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.pnlPrincipal.Name = "pnlPrincipal"
        Me.pnlPrincipal.Size = New System.Drawing.Size(688, 297)
        Me.pnlPrincipal.TabIndex = 0
        '
        'pnlEmail
        '
        Me.pnlEmail.Controls.Add(Me.txt_Email)
        Me.pnlEmail.Controls.Add(Me.labelEmail)
        Me.pnlEmail.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEmail.Location = New System.Drawing.Point(0, 272)
        Me.pnlEmail.Name = "pnlEmail"
        Me.pnlEmail.Size = New System.Drawing.Size(688, 24)
        Me.pnlEmail.TabIndex = 11
        Me.pnlEmail.Tag = ""
        '
        'txt_Email
        '
        Me.txt_Email.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Email.Location = New System.Drawing.Point(141, 3)
        Me.txt_Email.MaxLength = 1000
        Me.txt_Email.Name = "txt_Email"
        Me.txt_Email.Size = New System.Drawing.Size(335, 21)
        Me.txt_Email.TabIndex = 31
        Me.txt_Email.Tag = ""
        '
        'labelEmail
        '
        Me.labelEmail.AutoSize = True
        Me.labelEmail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelEmail.Location = New System.Drawing.Point(94, 6)
        Me.labelEmail.Name = "labelEmail"
        Me.labelEmail.Size = New System.Drawing.Size(31, 13)
        Me.labelEmail.TabIndex = 64
        Me.labelEmail.Tag = ""
        Me.labelEmail.Text = "Email"
        '
        'pnlInscricaoMunicipal
        '
        Me.pnlInscricaoMunicipal.Controls.Add(Me.txt_InscMunicipal)
        Me.pnlInscricaoMunicipal.Controls.Add(Me.labelInscricaoMunicipal)
        Me.pnlInscricaoMunicipal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlInscricaoMunicipal.Location = New System.Drawing.Point(0, 248)
        Me.pnlInscricaoMunicipal.Name = "pnlInscricaoMunicipal"
        Me.pnlInscricaoMunicipal.Size = New System.Drawing.Size(688, 24)
        Me.pnlInscricaoMunicipal.TabIndex = 10
        Me.pnlInscricaoMunicipal.Tag = ""
        '
        'txt_InscMunicipal
        '
        Me.txt_InscMunicipal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_InscMunicipal.Location = New System.Drawing.Point(141, 3)
        Me.txt_InscMunicipal.Name = "txt_InscMunicipal"
        Me.txt_InscMunicipal.Size = New System.Drawing.Size(85, 21)
        Me.txt_InscMunicipal.TabIndex = 20
        Me.txt_InscMunicipal.Tag = ""
        '
        'labelInscricaoMunicipal
        '
        Me.labelInscricaoMunicipal.AutoSize = True
        Me.labelInscricaoMunicipal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelInscricaoMunicipal.Location = New System.Drawing.Point(29, 6)
        Me.labelInscricaoMunicipal.Name = "labelInscricaoMunicipal"
        Me.labelInscricaoMunicipal.Size = New System.Drawing.Size(96, 13)
        Me.labelInscricaoMunicipal.TabIndex = 50
        Me.labelInscricaoMunicipal.Tag = ""
        Me.labelInscricaoMunicipal.Text = "Inscrição Municipal"
        '
        'pnlInscricaoEstadual
        '
        Me.pnlInscricaoEstadual.Controls.Add(Me.txt_IE)
        Me.pnlInscricaoEstadual.Controls.Add(Me.btn_Validar)
        Me.pnlInscricaoEstadual.Controls.Add(Me.labelInscricaoEstadual)
        Me.pnlInscricaoEstadual.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlInscricaoEstadual.Location = New System.Drawing.Point(0, 224)
        Me.pnlInscricaoEstadual.Name = "pnlInscricaoEstadual"
        Me.pnlInscricaoEstadual.Size = New System.Drawing.Size(688, 24)
        Me.pnlInscricaoEstadual.TabIndex = 9
        '
        'txt_IE
        '
        Me.txt_IE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_IE.Location = New System.Drawing.Point(141, 3)
        Me.txt_IE.MaxLength = 25
        Me.txt_IE.Name = "txt_IE"
        Me.txt_IE.Size = New System.Drawing.Size(158, 21)
        Me.txt_IE.TabIndex = 16
        '
        'btn_Validar
        '
        Me.btn_Validar.Location = New System.Drawing.Point(299, 2)
        Me.btn_Validar.Name = "btn_Validar"
        Me.btn_Validar.Size = New System.Drawing.Size(27, 23)
        Me.btn_Validar.TabIndex = 17
        Me.btn_Validar.Text = "..."
        Me.btn_Validar.UseVisualStyleBackColor = True
        '
        'labelInscricaoEstadual
        '
        Me.labelInscricaoEstadual.AutoSize = True
        Me.labelInscricaoEstadual.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelInscricaoEstadual.Location = New System.Drawing.Point(15, 5)
        Me.labelInscricaoEstadual.Name = "labelInscricaoEstadual"
        Me.labelInscricaoEstadual.Size = New System.Drawing.Size(110, 13)
        Me.labelInscricaoEstadual.TabIndex = 6
        Me.labelInscricaoEstadual.Text = "Inscrição Estadual"
        '
        'pnlBairro
        '
        Me.pnlBairro.Controls.Add(Me.txt_Bairro)
        Me.pnlBairro.Controls.Add(Me.labelBairro)
        Me.pnlBairro.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBairro.Location = New System.Drawing.Point(0, 200)
        Me.pnlBairro.Name = "pnlBairro"
        Me.pnlBairro.Size = New System.Drawing.Size(688, 24)
        Me.pnlBairro.TabIndex = 8
        '
        'txt_Bairro
        '
        Me.txt_Bairro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Bairro.Location = New System.Drawing.Point(141, 3)
        Me.txt_Bairro.MaxLength = 40
        Me.txt_Bairro.Name = "txt_Bairro"
        Me.txt_Bairro.Size = New System.Drawing.Size(335, 21)
        Me.txt_Bairro.TabIndex = 15
        '
        'labelBairro
        '
        Me.labelBairro.AutoSize = True
        Me.labelBairro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelBairro.Location = New System.Drawing.Point(84, 6)
        Me.labelBairro.Name = "labelBairro"
        Me.labelBairro.Size = New System.Drawing.Size(41, 13)
        Me.labelBairro.TabIndex = 48
        Me.labelBairro.Text = "Bairro"
        '
        'pnlComplemento
        '
        Me.pnlComplemento.Controls.Add(Me.txt_Complemento)
        Me.pnlComplemento.Controls.Add(Me.labelComplemento)
        Me.pnlComplemento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlComplemento.Location = New System.Drawing.Point(0, 176)
        Me.pnlComplemento.Name = "pnlComplemento"
        Me.pnlComplemento.Size = New System.Drawing.Size(688, 24)
        Me.pnlComplemento.TabIndex = 7
        Me.pnlComplemento.Tag = ""
        '
        'txt_Complemento
        '
        Me.txt_Complemento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Complemento.Location = New System.Drawing.Point(141, 3)
        Me.txt_Complemento.MaxLength = 50
        Me.txt_Complemento.Name = "txt_Complemento"
        Me.txt_Complemento.Size = New System.Drawing.Size(158, 21)
        Me.txt_Complemento.TabIndex = 14
        Me.txt_Complemento.Tag = ""
        '
        'labelComplemento
        '
        Me.labelComplemento.AutoSize = True
        Me.labelComplemento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelComplemento.Location = New System.Drawing.Point(53, 6)
        Me.labelComplemento.Name = "labelComplemento"
        Me.labelComplemento.Size = New System.Drawing.Size(72, 13)
        Me.labelComplemento.TabIndex = 46
        Me.labelComplemento.Tag = ""
        Me.labelComplemento.Text = "Complemento"
        '
        'pnlNumero
        '
        Me.pnlNumero.Controls.Add(Me.txt_Numero)
        Me.pnlNumero.Controls.Add(Me.labelNumeroi)
        Me.pnlNumero.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlNumero.Location = New System.Drawing.Point(0, 152)
        Me.pnlNumero.Name = "pnlNumero"
        Me.pnlNumero.Size = New System.Drawing.Size(688, 24)
        Me.pnlNumero.TabIndex = 6
        '
        'txt_Numero
        '
        Me.txt_Numero.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Numero.Location = New System.Drawing.Point(141, 3)
        Me.txt_Numero.MaxLength = 9
        Me.txt_Numero.Name = "txt_Numero"
        Me.txt_Numero.Size = New System.Drawing.Size(60, 21)
        Me.txt_Numero.TabIndex = 11
        '
        'labelNumeroi
        '
        Me.labelNumeroi.AutoSize = True
        Me.labelNumeroi.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelNumeroi.Location = New System.Drawing.Point(74, 6)
        Me.labelNumeroi.Name = "labelNumeroi"
        Me.labelNumeroi.Size = New System.Drawing.Size(51, 13)
        Me.labelNumeroi.TabIndex = 40
        Me.labelNumeroi.Text = "Número"
        '
        'pnlEndereco
        '
        Me.pnlEndereco.Controls.Add(Me.txt_Endereco)
        Me.pnlEndereco.Controls.Add(Me.labelEndereco)
        Me.pnlEndereco.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEndereco.Location = New System.Drawing.Point(0, 128)
        Me.pnlEndereco.Name = "pnlEndereco"
        Me.pnlEndereco.Size = New System.Drawing.Size(688, 24)
        Me.pnlEndereco.TabIndex = 5
        '
        'txt_Endereco
        '
        Me.txt_Endereco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Endereco.Location = New System.Drawing.Point(141, 3)
        Me.txt_Endereco.MaxLength = 120
        Me.txt_Endereco.Name = "txt_Endereco"
        Me.txt_Endereco.Size = New System.Drawing.Size(532, 21)
        Me.txt_Endereco.TabIndex = 10
        '
        'labelEndereco
        '
        Me.labelEndereco.AutoSize = True
        Me.labelEndereco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelEndereco.Location = New System.Drawing.Point(66, 6)
        Me.labelEndereco.Name = "labelEndereco"
        Me.labelEndereco.Size = New System.Drawing.Size(59, 13)
        Me.labelEndereco.TabIndex = 38
        Me.labelEndereco.Text = "Endereço"
        '
        'pnlCidade
        '
        Me.pnlCidade.Controls.Add(Me.txt_Cidade)
        Me.pnlCidade.Controls.Add(Me.lbl_Cidade)
        Me.pnlCidade.Controls.Add(Me.btn_Cidade)
        Me.pnlCidade.Controls.Add(Me.labelCidade)
        Me.pnlCidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCidade.Location = New System.Drawing.Point(0, 104)
        Me.pnlCidade.Name = "pnlCidade"
        Me.pnlCidade.Size = New System.Drawing.Size(688, 24)
        Me.pnlCidade.TabIndex = 4
        '
        'txt_Cidade
        '
        Me.txt_Cidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cidade.Location = New System.Drawing.Point(141, 3)
        Me.txt_Cidade.Name = "txt_Cidade"
        Me.txt_Cidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cidade.TabIndex = 7
        Me.txt_Cidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Cidade
        '
        Me.lbl_Cidade.AutoSize = True
        Me.lbl_Cidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cidade.Location = New System.Drawing.Point(228, 7)
        Me.lbl_Cidade.Name = "lbl_Cidade"
        Me.lbl_Cidade.Size = New System.Drawing.Size(49, 13)
        Me.lbl_Cidade.TabIndex = 9
        Me.lbl_Cidade.Text = "CIDADE"
        '
        'btn_Cidade
        '
        Me.btn_Cidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cidade.Location = New System.Drawing.Point(201, 2)
        Me.btn_Cidade.Name = "btn_Cidade"
        Me.btn_Cidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cidade.TabIndex = 8
        Me.btn_Cidade.TabStop = False
        Me.btn_Cidade.Text = "..."
        Me.btn_Cidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cidade.UseVisualStyleBackColor = True
        '
        'labelCidade
        '
        Me.labelCidade.AutoSize = True
        Me.labelCidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelCidade.Location = New System.Drawing.Point(80, 7)
        Me.labelCidade.Name = "labelCidade"
        Me.labelCidade.Size = New System.Drawing.Size(45, 13)
        Me.labelCidade.TabIndex = 98
        Me.labelCidade.Text = "Cidade"
        '
        'pnlCep
        '
        Me.pnlCep.Controls.Add(Me.txt_CEP)
        Me.pnlCep.Controls.Add(Me.labelCep)
        Me.pnlCep.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCep.Location = New System.Drawing.Point(0, 80)
        Me.pnlCep.Name = "pnlCep"
        Me.pnlCep.Size = New System.Drawing.Size(688, 24)
        Me.pnlCep.TabIndex = 3
        '
        'txt_CEP
        '
        Me.txt_CEP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CEP.Location = New System.Drawing.Point(141, 3)
        Me.txt_CEP.MaxLength = 8
        Me.txt_CEP.Name = "txt_CEP"
        Me.txt_CEP.Size = New System.Drawing.Size(60, 21)
        Me.txt_CEP.TabIndex = 6
        '
        'labelCep
        '
        Me.labelCep.AutoSize = True
        Me.labelCep.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelCep.Location = New System.Drawing.Point(98, 6)
        Me.labelCep.Name = "labelCep"
        Me.labelCep.Size = New System.Drawing.Size(27, 13)
        Me.labelCep.TabIndex = 34
        Me.labelCep.Text = "CEP"
        '
        'pnlCabecalho
        '
        Me.pnlCabecalho.Controls.Add(Me.txt_NrCNPJ)
        Me.pnlCabecalho.Controls.Add(Me.labelNomeFantasia)
        Me.pnlCabecalho.Controls.Add(Me.txt_Fantasia)
        Me.pnlCabecalho.Controls.Add(Me.labelRazaoSocial)
        Me.pnlCabecalho.Controls.Add(Me.txt_Entidade)
        Me.pnlCabecalho.Controls.Add(Me.labelCnpjCpf)
        Me.pnlCabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCabecalho.Location = New System.Drawing.Point(0, 0)
        Me.pnlCabecalho.Name = "pnlCabecalho"
        Me.pnlCabecalho.Size = New System.Drawing.Size(688, 80)
        Me.pnlCabecalho.TabIndex = 2
        '
        'txt_NrCNPJ
        '
        Me.txt_NrCNPJ.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_NrCNPJ.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCNPJ.Location = New System.Drawing.Point(141, 59)
        Me.txt_NrCNPJ.MaxLength = 14
        Me.txt_NrCNPJ.Name = "txt_NrCNPJ"
        Me.txt_NrCNPJ.Size = New System.Drawing.Size(116, 21)
        Me.txt_NrCNPJ.TabIndex = 5
        '
        'labelNomeFantasia
        '
        Me.labelNomeFantasia.AutoSize = True
        Me.labelNomeFantasia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelNomeFantasia.Location = New System.Drawing.Point(35, 39)
        Me.labelNomeFantasia.Name = "labelNomeFantasia"
        Me.labelNomeFantasia.Size = New System.Drawing.Size(90, 13)
        Me.labelNomeFantasia.TabIndex = 32
        Me.labelNomeFantasia.Text = "Nome Fantasia"
        '
        'txt_Fantasia
        '
        Me.txt_Fantasia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Fantasia.Location = New System.Drawing.Point(141, 36)
        Me.txt_Fantasia.MaxLength = 100
        Me.txt_Fantasia.Name = "txt_Fantasia"
        Me.txt_Fantasia.Size = New System.Drawing.Size(532, 21)
        Me.txt_Fantasia.TabIndex = 4
        '
        'labelRazaoSocial
        '
        Me.labelRazaoSocial.AutoSize = True
        Me.labelRazaoSocial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelRazaoSocial.Location = New System.Drawing.Point(47, 15)
        Me.labelRazaoSocial.Name = "labelRazaoSocial"
        Me.labelRazaoSocial.Size = New System.Drawing.Size(78, 13)
        Me.labelRazaoSocial.TabIndex = 30
        Me.labelRazaoSocial.Text = "Razão Social"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(141, 12)
        Me.txt_Entidade.MaxLength = 100
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(532, 21)
        Me.txt_Entidade.TabIndex = 3
        '
        'labelCnpjCpf
        '
        Me.labelCnpjCpf.AutoSize = True
        Me.labelCnpjCpf.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelCnpjCpf.Location = New System.Drawing.Point(65, 62)
        Me.labelCnpjCpf.Name = "labelCnpjCpf"
        Me.labelCnpjCpf.Size = New System.Drawing.Size(60, 13)
        Me.labelCnpjCpf.TabIndex = 28
        Me.labelCnpjCpf.Text = "CNPJ/CPF"
        '
        'pnlBotoes
        '
        Me.pnlBotoes.Controls.Add(Me.btnSalvar)
        Me.pnlBotoes.Controls.Add(Me.btnCancelar)
        Me.pnlBotoes.Location = New System.Drawing.Point(0, 296)
        Me.pnlBotoes.Name = "pnlBotoes"
        Me.pnlBotoes.Size = New System.Drawing.Size(688, 48)
        Me.pnlBotoes.TabIndex = 1
        '
        'btnSalvar
        '
        Me.btnSalvar.Location = New System.Drawing.Point(576, 10)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(100, 28)
        Me.btnSalvar.TabIndex = 1
        Me.btnSalvar.Text = "Salvar"
        Me.btnSalvar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Location = New System.Drawing.Point(466, 10)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(100, 28)
        Me.btnCancelar.TabIndex = 0
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'frmFornecedorSimplificado
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(688, 344)
        Me.Controls.Add(Me.pnlBotoes)
        Me.Controls.Add(Me.pnlPrincipal)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFornecedorSimplificado"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro de Fornecedores Simplificado"
        Me.pnlPrincipal.ResumeLayout(False)
        Me.pnlEmail.ResumeLayout(False)
        Me.pnlEmail.PerformLayout()
        Me.pnlInscricaoMunicipal.ResumeLayout(False)
        Me.pnlInscricaoMunicipal.PerformLayout()
        Me.pnlInscricaoEstadual.ResumeLayout(False)
        Me.pnlInscricaoEstadual.PerformLayout()
        Me.pnlBairro.ResumeLayout(False)
        Me.pnlBairro.PerformLayout()
        Me.pnlComplemento.ResumeLayout(False)
        Me.pnlComplemento.PerformLayout()
        Me.pnlNumero.ResumeLayout(False)
        Me.pnlNumero.PerformLayout()
        Me.pnlEndereco.ResumeLayout(False)
        Me.pnlEndereco.PerformLayout()
        Me.pnlCidade.ResumeLayout(False)
        Me.pnlCidade.PerformLayout()
        Me.pnlCep.ResumeLayout(False)
        Me.pnlCep.PerformLayout()
        Me.pnlCabecalho.ResumeLayout(False)
        Me.pnlCabecalho.PerformLayout()
        Me.pnlBotoes.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlPrincipal As Panel
    Friend WithEvents pnlCabecalho As Panel
    Friend WithEvents txt_NrCNPJ As TextBox
    Friend WithEvents labelNomeFantasia As Label
    Friend WithEvents txt_Fantasia As TextBox
    Friend WithEvents labelRazaoSocial As Label
    Friend WithEvents txt_Entidade As TextBox
    Friend WithEvents labelCnpjCpf As Label
    Friend WithEvents pnlCep As Panel
    Friend WithEvents txt_CEP As TextBox
    Friend WithEvents labelCep As Label
    Friend WithEvents pnlCidade As Panel
    Friend WithEvents txt_Cidade As TextBox
    Friend WithEvents lbl_Cidade As Label
    Friend WithEvents btn_Cidade As Button
    Friend WithEvents labelCidade As Label
    Friend WithEvents pnlEndereco As Panel
    Friend WithEvents txt_Endereco As TextBox
    Friend WithEvents labelEndereco As Label
    Friend WithEvents pnlNumero As Panel
    Friend WithEvents txt_Numero As TextBox
    Friend WithEvents labelNumeroi As Label
    Friend WithEvents pnlBairro As Panel
    Friend WithEvents txt_Bairro As TextBox
    Friend WithEvents labelBairro As Label
    Friend WithEvents pnlInscricaoEstadual As Panel
    Friend WithEvents txt_IE As TextBox
    Friend WithEvents btn_Validar As Button
    Friend WithEvents labelInscricaoEstadual As Label
    Friend WithEvents pnlInscricaoMunicipal As Panel
    Friend WithEvents txt_InscMunicipal As TextBox
    Friend WithEvents labelInscricaoMunicipal As Label
    Friend WithEvents pnlBotoes As Panel
    Friend WithEvents btnSalvar As Button
    Friend WithEvents btnCancelar As Button
    Friend WithEvents pnlEmail As Panel
    Friend WithEvents txt_Email As TextBox
    Friend WithEvents labelEmail As Label
    Friend WithEvents pnlComplemento As Panel
    Friend WithEvents txt_Complemento As TextBox
    Friend WithEvents labelComplemento As Label
End Class
