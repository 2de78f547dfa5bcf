' Prepares the cascade production order form on load: resets the order forecast counter, loads
' images, and builds the order service and repositories. It then creates an empty three-column
' table for redundancy tracking and reads the cascade billing setting for the current company and
' branch. The property stores and returns the order as given, with no checks.
Imports System.Reflection
Imports dalroLor.nMivorio
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Filters
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Repositorio.Materiais
Partial Public Class frm_Ordem_Producao_Cascata
    Inherits System.Windows.Forms.Form

    Public Property OrdemProducao As OrdemProducao
        Get
            Return _ordemProducao
        End Get
        Set(value As OrdemProducao)
            _ordemProducao = value
        End Set
    End Property

    Private Sub frm_Ordem_Producao_Cascata_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        contaPrevisaoOrdens = 0
        Call Carrega_Imagens()
        _ordemProducaoServico = New OrdemProducaoServico(Codigo_Usuario, Variaveis.Codigo_Filial, Codigo_Empresa, RepositorioBaseEmpresarial.ObterInstancia)

        ' The columns are added without a type, so each one holds strings.
        dtRedundancia = New DataTable
        dtRedundancia.Columns.Add("CD_MATERIAL")
        dtRedundancia.Columns.Add("CD_FILHO")
        dtRedundancia.Columns.Add("NIVEL")

        'Trecho para otimizar o tempo de carregamento da tela
        _repositorioMaterial = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
        _repositorioAlmoxarifado = New AlmoxarifadoRepositorio
        '************************************************************************

        frm_Principal.st_Status.Text = "Aguarde... Carregando configurãções."
        ' This lets the status bar repaint before the settings query blocks the UI thread.
        Application.DoEvents()

        ' The filter string joins the company and branch codes, so the setting is read per branch.
        faturarOrdemCascata = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name,
                                    "X_FATURAR_ORDEM_CASCATA", "SEL_CONFIGURACOES_ORDEM_PRODUCAO",
                                    "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
    End Sub
End Class
