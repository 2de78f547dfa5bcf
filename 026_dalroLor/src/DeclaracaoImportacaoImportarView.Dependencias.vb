Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Repositorio.Estoque.Cadastros
Imports Ninject

Partial Public Class DeclaracaoImportacaoImportarView

    ''' <summary>The view model and the services of the screen, on the program's data context.</summary>
    Private Sub InitializeDependencies()
        Dim contexto As BancoContexto = IoC.Kernel.Get(Of BancoContexto)()
        viewModel = New DeclaracaoImportacaoSelecaoDuimpViewModel()
        _buscaMaterialServico = New BuscaMaterialServico(contexto)
        _entidadeServico = New BuscaEntidadeServico(contexto)
        _loteServico = New LoteServico(contexto, RepositorioBaseEmpresarial.ObterInstancia, CInt(Codigo_Empresa), CInt(Codigo_Filial))
    End Sub

    ''' <summary>
    ''' Turns off the lot fields when the company does not control lots, and the storeroom fields when it
    ''' does not control storerooms; when it does, fills in the branch's default storeroom.
    ''' </summary>
    Private Sub verificarConfiguracaoLoteAlmoxarifado()
        Try
            Dim rsEmpresa As ADODB.Recordset = Sistema.ViewModels.DeclaracaoImportacaoGravacao.Consultar("SELECT X_USA_CONTROLE_LOTES, X_USA_CONTROLE_ALMOXARIFADO FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = ?", CLng(Codigo_Empresa))
            Dim usaLote As Boolean = Not rsEmpresa.EOF AndAlso Sistema.ViewModels.DeclaracaoImportacaoGravacao.Valor(Of Boolean)(rsEmpresa, "X_USA_CONTROLE_LOTES")
            Dim usaAlmoxarifado As Boolean = Not rsEmpresa.EOF AndAlso Sistema.ViewModels.DeclaracaoImportacaoGravacao.Valor(Of Boolean)(rsEmpresa, "X_USA_CONTROLE_ALMOXARIFADO")
            rsEmpresa.Close()

            For Each controle As Control In {Label7, txtLote, btnLote, lblLoteNome}
                controle.Enabled = usaLote
            Next

            For Each controle As Control In {Label5, txtAlmoxarifado, btnAlmoxarifado, lblAlmoxarifadoNome}
                controle.Enabled = usaAlmoxarifado
            Next
            If usaAlmoxarifado Then Carrega_Configuracoes_Filial()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

End Class
