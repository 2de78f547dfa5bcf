' Holds the report form's state: field initializers create a tab-order manager bound to this form
' and two repositories per instance, the constructor then runs InitializeComponent, and Dispose
' releases components before the base form cleans up.
Imports Mivorio.Empresarial.BD.RegraNegocio
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.AuxiLoja
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.FilialRepositorio

Partial Public Class frm_Rel_Materiais
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    Private TbPermissoes As New ADODB.Recordset
    Private Ds_Nome_Relatorio As String = ""
    Private validarFiliaisCarteiraPagamento As Boolean = False
    ''' <summary>
    ''' Field initializers run before the constructor body, so this manager receives the form before
    ''' InitializeComponent has executed.
    ''' </summary>
    Private TOrder As New TabOrderManager(Me)

    Private _entidadeRepositorio As New EntidadeRepositorio
    Private _filialRepositorio As New Mivorio.Empresarial.Repositorio.FilialRepositorio.FilialRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)

    ''' <summary>
    ''' Being Shared, one value serves every instance of this form and persists after a form closes.
    ''' </summary>
    Public Shared geraCustos As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit Dispose; when called with disposing
            ' False, managed objects are left untouched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is disposed even if releasing a component throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
