<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Principal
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Principal))
        Me.sta_Menu = New System.Windows.Forms.StatusStrip
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel
        Me.st_Empresa = New System.Windows.Forms.ToolStripStatusLabel
        Me.st_Usuario = New System.Windows.Forms.ToolStripStatusLabel
        Me.st_Logoff = New System.Windows.Forms.ToolStripStatusLabel
        Me.st_Versao = New System.Windows.Forms.ToolStripStatusLabel
        Me.st_Periodo = New System.Windows.Forms.ToolStripStatusLabel
        Me.st_UF = New System.Windows.Forms.ToolStripStatusLabel
        Me.st_Versao_NFE = New System.Windows.Forms.ToolStripStatusLabel
        Me.st_Tabela = New System.Windows.Forms.ToolStripStatusLabel
        Me.st_View = New System.Windows.Forms.ToolStripStatusLabel
        Me.st_Versao_CTE = New System.Windows.Forms.ToolStripStatusLabel
        Me.sta_Menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'sta_Menu
        '
        Me.sta_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Status, Me.st_Empresa, Me.st_Usuario, Me.st_Logoff, Me.st_Versao, Me.st_Periodo, Me.st_UF, Me.st_Versao_NFE, Me.st_Tabela, Me.st_View, Me.st_Versao_CTE})
        Me.sta_Menu.Location = New System.Drawing.Point(0, 222)
        Me.sta_Menu.Name = "sta_Menu"
        Me.sta_Menu.Size = New System.Drawing.Size(1102, 22)
        Me.sta_Menu.TabIndex = 11
        Me.sta_Menu.Text = "StatusStrip"
        '
        'st_Status
        '
        Me.st_Status.AutoSize = False
        Me.st_Status.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.st_Status.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.st_Status.Name = "st_Status"
        Me.st_Status.Size = New System.Drawing.Size(350, 17)
        Me.st_Status.Text = "Status"
        Me.st_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'st_Empresa
        '
        Me.st_Empresa.AutoSize = False
        Me.st_Empresa.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.st_Empresa.Name = "st_Empresa"
        Me.st_Empresa.Size = New System.Drawing.Size(350, 17)
        Me.st_Empresa.Text = "Empresa"
        '
        'st_Usuario
        '
        Me.st_Usuario.AutoSize = False
        Me.st_Usuario.Name = "st_Usuario"
        Me.st_Usuario.Size = New System.Drawing.Size(150, 17)
        Me.st_Usuario.Text = "Usuário"
        '
        'st_Logoff
        '
        Me.st_Logoff.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.st_Logoff.Image = CType(resources.GetObject("st_Logoff.Image"), System.Drawing.Image)
        Me.st_Logoff.Name = "st_Logoff"
        Me.st_Logoff.Size = New System.Drawing.Size(61, 17)
        Me.st_Logoff.Text = "Logoff "
        '
        'st_Versao
        '
        Me.st_Versao.AutoSize = False
        Me.st_Versao.Name = "st_Versao"
        Me.st_Versao.Size = New System.Drawing.Size(150, 17)
        Me.st_Versao.Text = "Versão"
        '
        'st_Periodo
        '
        Me.st_Periodo.AutoSize = False
        Me.st_Periodo.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.st_Periodo.Name = "st_Periodo"
        Me.st_Periodo.Size = New System.Drawing.Size(150, 17)
        Me.st_Periodo.Text = "Periodo"
        '
        'st_UF
        '
        Me.st_UF.Name = "st_UF"
        Me.st_UF.Size = New System.Drawing.Size(21, 15)
        Me.st_UF.Text = "UF"
        '
        'st_Versao_NFE
        '
        Me.st_Versao_NFE.Name = "st_Versao_NFE"
        Me.st_Versao_NFE.Size = New System.Drawing.Size(98, 15)
        Me.st_Versao_NFE.Text = "Versão NF-e: 1.00"
        '
        'st_Tabela
        '
        Me.st_Tabela.Name = "st_Tabela"
        Me.st_Tabela.Size = New System.Drawing.Size(0, 0)
        Me.st_Tabela.Visible = False
        '
        'st_View
        '
        Me.st_View.Name = "st_View"
        Me.st_View.Size = New System.Drawing.Size(0, 0)
        Me.st_View.Visible = False
        '
        'st_Versao_CTE
        '
        Me.st_Versao_CTE.Name = "st_Versao_CTE"
        Me.st_Versao_CTE.Size = New System.Drawing.Size(98, 15)
        Me.st_Versao_CTE.Text = "Versão CT-e: 1.03"
        '
        'frm_Principal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1102, 244)
        Me.Controls.Add(Me.sta_Menu)
        Me.IsMdiContainer = True
        Me.Name = "frm_Principal"
        Me.sta_Menu.ResumeLayout(False)
        Me.sta_Menu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents st_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents st_Empresa As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents st_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents st_Logoff As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents st_Versao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents st_Periodo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents st_UF As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents st_Versao_NFE As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents st_Tabela As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents st_View As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents st_Versao_CTE As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents sta_Menu As System.Windows.Forms.StatusStrip
End Class
