Imports System.Windows
Imports Mivorio.Empresarial.Dominio.ObjetosDeValor
Imports Mivorio.Empresarial.UI.Views
Imports Mivorio.Empresarial.UI.ViewModels

Public Class frmPesquisa
    Public Event SelecaoConcluida(itens As IList)

    Private WithEvents _vmPesquisa As PesquisaViewModel

    Public Sub New(configuracao As ConfiguracaoPesquisa)
        ' Chamado pelo designer
        InitializeComponent()
        'O ElementHost pode ser usado para hospedar um UserControl do WPF em uma tela winforms
        ConfigurarUserControl(configuracao)
    End Sub

    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles Me.Load
        'Gambiarra pra abrir com a pesquisa maior
        Me.WindowState = FormWindowState.Maximized
    End Sub

    ''' <summary>
    ''' Any selection change ends the search.
    ''' </summary>
    Private Sub OnSelectionChanged(item As Object) Handles _vmPesquisa.SelectionChanged
        'Não é necessário verificar se há algum evento registrado em Nothing
        'Não há assinantes para o evento se ele for igual a Nothing
        RaiseEvent SelecaoConcluida(_vmPesquisa.itensSelecionados)
        ' Subscribers run synchronously before closing, so they read the selection while the form
        ' is still open.
        Me.Close()
    End Sub

    ''' <summary>
    ''' The generic overload is called by reflection because the record type is only known at run
    ''' time, in configuracao.tipo.
    ''' </summary>
    Private Sub ConfigurarUserControl(configuracao As ConfiguracaoPesquisa)
        _vmPesquisa = CType(CType(ehPesquisa.Child, ucPesquisa).DataContext, PesquisaViewModel)

        'Acessando ambiente de execução para executar método genérico
        _vmPesquisa.GetType().GetMethod("ConfigurarUserControl", {GetType(ConfiguracaoPesquisa)}).MakeGenericMethod(configuracao.tipo).Invoke(_vmPesquisa, {configuracao})
    End Sub
End Class
