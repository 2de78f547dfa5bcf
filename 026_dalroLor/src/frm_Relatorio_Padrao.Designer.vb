<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Relatorio_Padrao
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
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.btn_Exportar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Exportar_txt = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Grupo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Refresh = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Primeiro = New System.Windows.Forms.ToolStripButton()
        Me.btn_Anterior = New System.Windows.Forms.ToolStripButton()
        Me.btn_Proximo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Ultimo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Navegar_Pagina = New System.Windows.Forms.ToolStripButton()
        Me.btn_Localizar_Texto = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Abrir_Relatorio_Crystal = New System.Windows.Forms.ToolStripButton()
        Me.btn_Duplicar_Relatorio_Crystal = New System.Windows.Forms.ToolStripButton()
        Me.btn_Fechamento_Inventario = New System.Windows.Forms.ToolStripButton()
        Me.btnEnviarEDoc = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.Viewer = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        Me.bar_Menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Imprimir, Me.btn_Exportar, Me.btn_Exportar_txt, Me.separador1, Me.btn_Grupo, Me.btn_Refresh, Me.separador2, Me.btn_Primeiro, Me.btn_Anterior, Me.btn_Proximo, Me.btn_Ultimo, Me.btn_Navegar_Pagina, Me.btn_Localizar_Texto, Me.separador3, Me.btn_Abrir_Relatorio_Crystal, Me.btn_Duplicar_Relatorio_Crystal, Me.btn_Fechamento_Inventario, Me.btnEnviarEDoc, Me.separador4, Me.btn_Sair})
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.Dock = System.Windows.Forms.DockStyle.Top
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Size = New System.Drawing.Size(984, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Imprimir
        '
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Text = "Imprimir"
        Me.btn_Imprimir.ToolTipText = "Imprimir"
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        '
        'btn_Exportar
        '
        Me.btn_Exportar.Name = "btn_Exportar"
        Me.btn_Exportar.Text = "Exportar"
        Me.btn_Exportar.ToolTipText = "Exportar (PDF)"
        Me.btn_Exportar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        '
        'btn_Exportar_txt
        '
        Me.btn_Exportar_txt.Name = "btn_Exportar_txt"
        Me.btn_Exportar_txt.Text = "Exportar TXT"
        Me.btn_Exportar_txt.ToolTipText = "Exportar (Texto)"
        Me.btn_Exportar_txt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        '
        'btn_Grupo
        '
        Me.btn_Grupo.Name = "btn_Grupo"
        Me.btn_Grupo.Text = "Grupo"
        Me.btn_Grupo.ToolTipText = "Exibir Grupos"
        Me.btn_Grupo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Grupo.CheckOnClick = True
        '
        'btn_Refresh
        '
        Me.btn_Refresh.Name = "btn_Refresh"
        Me.btn_Refresh.Text = "Atualizar"
        Me.btn_Refresh.ToolTipText = "Atualizar"
        Me.btn_Refresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        '
        'separador2
        '
        Me.separador2.Name = "separador2"
        '
        'btn_Primeiro
        '
        Me.btn_Primeiro.Name = "btn_Primeiro"
        Me.btn_Primeiro.Text = "Primeira Página"
        Me.btn_Primeiro.ToolTipText = "Primeira Página"
        Me.btn_Primeiro.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        '
        'btn_Anterior
        '
        Me.btn_Anterior.Name = "btn_Anterior"
        Me.btn_Anterior.Text = "Página Anterior"
        Me.btn_Anterior.ToolTipText = "Página Anterior"
        Me.btn_Anterior.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        '
        'btn_Proximo
        '
        Me.btn_Proximo.Name = "btn_Proximo"
        Me.btn_Proximo.Text = "Próxima Página"
        Me.btn_Proximo.ToolTipText = "Próxima Página"
        Me.btn_Proximo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        '
        'btn_Ultimo
        '
        Me.btn_Ultimo.Name = "btn_Ultimo"
        Me.btn_Ultimo.Text = "Última Página"
        Me.btn_Ultimo.ToolTipText = "Última Página"
        Me.btn_Ultimo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        '
        'btn_Navegar_Pagina
        '
        Me.btn_Navegar_Pagina.Name = "btn_Navegar_Pagina"
        Me.btn_Navegar_Pagina.Text = "Ir para Página"
        Me.btn_Navegar_Pagina.ToolTipText = "Ir para Página"
        Me.btn_Navegar_Pagina.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        '
        'btn_Localizar_Texto
        '
        Me.btn_Localizar_Texto.Name = "btn_Localizar_Texto"
        Me.btn_Localizar_Texto.Text = "Localizar Texto"
        Me.btn_Localizar_Texto.ToolTipText = "Localizar Texto"
        Me.btn_Localizar_Texto.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Localizar_Texto.Visible = False
        '
        'separador3
        '
        Me.separador3.Name = "separador3"
        '
        'btn_Abrir_Relatorio_Crystal
        '
        Me.btn_Abrir_Relatorio_Crystal.Name = "btn_Abrir_Relatorio_Crystal"
        Me.btn_Abrir_Relatorio_Crystal.Text = "Abrir Layout"
        Me.btn_Abrir_Relatorio_Crystal.ToolTipText = "Abrir Layout"
        Me.btn_Abrir_Relatorio_Crystal.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        '
        'btn_Duplicar_Relatorio_Crystal
        '
        Me.btn_Duplicar_Relatorio_Crystal.Name = "btn_Duplicar_Relatorio_Crystal"
        Me.btn_Duplicar_Relatorio_Crystal.Text = "Duplicar Layout"
        Me.btn_Duplicar_Relatorio_Crystal.ToolTipText = "Duplicar Layout"
        Me.btn_Duplicar_Relatorio_Crystal.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        '
        'btn_Fechamento_Inventario
        '
        Me.btn_Fechamento_Inventario.Name = "btn_Fechamento_Inventario"
        Me.btn_Fechamento_Inventario.Text = "Fechamento do Inventário"
        Me.btn_Fechamento_Inventario.ToolTipText = "Fechamento do Inventário"
        Me.btn_Fechamento_Inventario.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Fechamento_Inventario.Visible = False
        '
        'btnEnviarEDoc
        '
        Me.btnEnviarEDoc.Name = "btnEnviarEDoc"
        Me.btnEnviarEDoc.Text = "Enviar e-Doc"
        Me.btnEnviarEDoc.ToolTipText = "Enviar e-Doc"
        Me.btnEnviarEDoc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEnviarEDoc.Visible = False
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        '
        'btn_Sair
        '
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Text = "Sair"
        Me.btn_Sair.ToolTipText = "Sair"
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        '
        'Viewer
        '
        Me.Viewer.Name = "Viewer"
        Me.Viewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Viewer.Location = New System.Drawing.Point(0, 25)
        Me.Viewer.Size = New System.Drawing.Size(984, 636)
        Me.Viewer.TabIndex = 1
        Me.Viewer.BackColor = System.Drawing.Color.White
        '
        'frm_Relatorio_Padrao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 661)
        Me.Controls.Add(Me.Viewer)
        Me.Controls.Add(Me.bar_Menu)
        Me.KeyPreview = True
        Me.Name = "frm_Relatorio_Padrao"
        Me.Text = "Impressão"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Exportar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Exportar_txt As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Grupo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Refresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Primeiro As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Anterior As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Proximo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Ultimo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Navegar_Pagina As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Localizar_Texto As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Abrir_Relatorio_Crystal As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Duplicar_Relatorio_Crystal As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Fechamento_Inventario As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEnviarEDoc As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents Viewer As CrystalDecisions.Windows.Forms.CrystalReportViewer
End Class
