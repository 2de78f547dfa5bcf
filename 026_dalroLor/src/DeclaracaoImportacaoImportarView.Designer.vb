Partial Class DeclaracaoImportacaoImportarView
  Inherits System.Windows.Forms.Form

  Friend WithEvents btnArquivoXml As Button
  Friend WithEvents txtGradeTributaria As TextBox
  Friend WithEvents Label69 As Label
  Friend WithEvents btnGradeTributaria As Button
  Friend WithEvents lblGradeTributaria As Label
  Friend WithEvents Label15 As Label
  Friend WithEvents lblCMEDUF As Label
  Friend WithEvents txtCMEFUF As TextBox
  Friend WithEvents Label3 As Label
  Friend WithEvents btnCMEDUF As Button
  Friend WithEvents lblCMEFUF As Label
  Friend WithEvents btn_Importar_Produtos As Button
  Friend WithEvents txtSubGrupo As TextBox
  Friend WithEvents Label6 As Label
  Friend WithEvents btnSubGrupo As Button
  Friend WithEvents lblSubGrupo As Label
  Friend WithEvents txtTipoItem As TextBox
  Friend WithEvents Label2 As Label
  Friend WithEvents btnTipoItem As Button
  Friend WithEvents lblTipoItem As Label
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents btnNenhum As System.Windows.Forms.ToolStripButton
  Friend WithEvents btnTodos As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents btnInformacao As System.Windows.Forms.ToolStripButton
  Friend WithEvents btnAjuda As System.Windows.Forms.ToolStripButton
  Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents Label4 As Label
  Friend WithEvents cmbOrigemMercadoria As ComboBox
End Class
