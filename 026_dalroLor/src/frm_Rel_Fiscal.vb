' Declares, for a designer-generated form, the controls for entering Tipo_Acesso with its label
' and button, plus EntidadeRepositorio and FaturamentoRepositorio fields.
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.Faturamentos

Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Rel_Fiscal
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Panel26 As System.Windows.Forms.Panel
    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses.
    ''' </summary>
    Friend WithEvents txt_Tipo_Acesso As System.Windows.Forms.TextBox
    Friend WithEvents btn_Tipo_Acesso As System.Windows.Forms.Button
    Friend WithEvents lbl_Tipo_Acesso As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label

#Region "Repositorios"
    ''' <summary>
    ''' These fields start as Nothing, so calls made on them before assignment throw
    ''' NullReferenceException.
    ''' </summary>
    Private _entidadeRepositorio As EntidadeRepositorio
    Private _faturamentoRepositorio As FaturamentoRepositorio
#End Region

End Class
