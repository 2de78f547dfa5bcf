' Constructs the form: field initializers look up the company type, then the constructor builds
' controls and dependencies before running the configuration check.
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios
Partial Public Class DeclaracaoImportacaoImportarView
    Inherits System.Windows.Forms.Form

    Public Cd_Lote_Grid As String = ""
    Public Cd_Almo_Grid As String = ""
    ''' <summary>
    ''' Queried once per form instance, before the constructor body runs, reading NR_TIPO_EMPRESA
    ''' for Codigo_Empresa.
    ''' </summary>
    Private _tipoEmpresa As Integer = New Mivorio.Empresarial.Repositorio.RepositorioBase().BuscarPorQuery(Of Integer)($"SELECT NR_TIPO_EMPRESA  FROM TBL_EMPRESAS WHERE CD_EMPRESA = {Codigo_Empresa}")

    Public Sub New()
        InitializeComponent()
        InitializeDependencies()
        ' Runs last, after controls and dependencies exist.
        verificarConfiguracaoLoteAlmoxarifado()
    End Sub

End Class
