' Partial code of the service-order form for pilotage manoeuvres, working through its shared
' controls. It validates a typed service code, against the ship's price table when one is shown,
' and fills in the service's unit and default price. It routes a lookup request to the button of
' whichever field has focus and applies per-user settings for the totals panel and the grid. It
' also opens the detail screens the user's flags enable, and checks that every item of an order
' has at least one pilot.
Imports System.Text
Imports nMivorio.TabOrder

Partial Public Class frmOrdemServicoPraticagemManobras
    Inherits System.Windows.Forms.Form

    Private Sub PesquisaServicoUnidade(ByVal codigoPesquisa As String)
        ' A shown price table restricts the service to that table's rows. A non-numeric code or
        ' table clears txtServico instead of querying.
        If Not lblTabelaPreco.Text = "" Then
            If Not IsNumeric(codigoPesquisa) OrElse Not IsNumeric(txtTabelaPreco.Text) Then
                txtServico.Text = ""
            Else
                txtServico.Text = Funcoes.retornarValorConsulta(Of String)(String.Format("select CD_MATERIAL from TBL_TABELA_PRECOS_PRATICAGEM_MANOBRAS where CD_MATERIAL = {0} and CD_TABELA_PRECO = {1}", codigoPesquisa, txtTabelaPreco.Text),
                                                                            "", False)
            End If
            ' An empty value here means the code was rejected, for example code 12 absent from
            ' table 3 (the query default is ""). Exiting skips the name lookup and the unit and
            ' price fill.
            If txtServico.Text = "" Then
                MsgBox("Serviço não contido na Tabela de Preço do Navio!", MsgBoxStyle.Information)
                Exit Sub
            End If
        End If

        FuncoesPraticagem.BuscaNomePesquisaSecundaria(codigoPesquisa, "TBL_MATERIAIS", lblServico, txtServico, "DS_MATERIAL", "CD_MATERIAL", "X_SERVICO = 1", True, False)

        ' The unit and price are filled only when txtServico ends up holding a numeric code after
        ' the lookup above.
        If IsNumeric(txtServico.Text) Then
            lblUnidade.Text = Funcoes.retornarValorConsulta(Of String)(String.Format("select DS_UNIDADE from TBL_MATERIAIS JOIN TBL_MATERIAIS_UNIDADE ON TBL_MATERIAIS.CD_UNIDADE = TBL_MATERIAIS_UNIDADE.CD_UNIDADE WHERE CD_MATERIAL = {0}", txtServico.Text),
                                                                        "", False)
            If txtTabelaPreco.Text = "" Then
                ' The material's own sale price is used only when no price table is set. It
                ' defaults to "0,00", and dots become commas, so "150.5" becomes "150,5".
                txtValorUnitario.Text = Funcoes.retornarValorConsulta(Of String)(String.Format("select VL_VENDA from TBL_MATERIAIS where CD_MATERIAL = {0}", txtServico.Text), "0,00", False).Replace(".", ",")
            End If

            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtQuantidade, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Public Sub ChamarPesquisasSecundariosDigitacao()
        ' Fields are tested in this order, and only the first focused one triggers its button. If
        ' none is focused, nothing happens.
        If txtNavio.Focused Then
            btnNavio.PerformClick()
        ElseIf txtServico.Focused Then
            btnServico.PerformClick()
        ElseIf txtTabelaPreco.Focused Then
            btnTabelaPreco.PerformClick()
        ElseIf txtBerco.Focused Then
            btnBerco.PerformClick()
        ElseIf txtArmador.Focused Then
            btnArmador.PerformClick()
        End If
    End Sub

    Public Sub VerificarConfiguracaoTotais()
        Dim ds As New DataSet
        ds = Funcoes.Get_Configuracoes_Usuario()

        ' Only the first row of the first table is read. If there is no table or row, visibility
        ' stays unchanged. The flag can only hide the panel, never show it again.
        If ds.tables.count > 0 AndAlso ds.tables(0).rows.count > 0 Then
            If Not CBool(ds.tables(0).rows(0)("X_VISUALIZAR_TOTAL_ORDEM_SERVICO").ToString) Then
                gpxTotais.Visible = False
            End If
        End If
    End Sub

    Public Sub CarregarConfiguracoesGrid()

        ' Disabling auto-generation keeps only the designer's columns before the per-form display
        ' configuration is applied.
        dgvDetalhamento.AutoGenerateColumns = False

        ConfigurarExibicaoColunasGrid(Me.Name, dgvDetalhamento, False)

        btnConfigurarColunasGrid.Visible = X_Permitir_Configurar_Colunas
    End Sub

    Private Sub ChamarDetalhamentos()

        ' Each flag is queried separately and defaults to False. Screens open in a fixed order:
        ' pilots, trainees, then tugboats.
        Dim PermitirChamarDetalhamentoPratico As Boolean = retornarValorConsulta(Of Boolean)(String.Format("SELECT X_ABRIR_DETALHAMENTO_PRATICO FROM TBL_USUARIOS WHERE CD_CODUSUARIO = {0}", Codigo_Usuario), False, False)
        If PermitirChamarDetalhamentoPratico Then
            btnDetalhamentoPraticos.PerformClick()
        End If
        Dim PermitirChamarDetalhamentoPraticante As Boolean = retornarValorConsulta(Of Boolean)(String.Format("SELECT X_ABRIR_DETALHAMENTO_PRATICANTE FROM TBL_USUARIOS WHERE CD_CODUSUARIO = {0}", Codigo_Usuario), False, False)
        If PermitirChamarDetalhamentoPraticante Then
            btnDetalhamentoPraticantes.PerformClick()
        End If
        Dim PermitirChamarDetalhamentoRebocador As Boolean = retornarValorConsulta(Of Boolean)(String.Format("SELECT X_ABRIR_DETALHAMENTO_REBOCADOR FROM TBL_USUARIOS WHERE CD_CODUSUARIO = {0}", Codigo_Usuario), False, False)
        If PermitirChamarDetalhamentoRebocador Then
            btnDetalhamentoRebocadores.PerformClick()
        End If
    End Sub

    Public Function ValidarObrigatoriedadePratico(ByVal codigoUsuario As Integer, ByVal codigoOrdem As Integer) As Boolean
        ' If the order has no items, the check passes and the function returns True.
        Dim ExistemItensCadastrados As Integer = retornarValorConsulta(Of Integer)(String.Format("SELECT COUNT(CD_ORDEM) FROM DBO.TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS WHERE CD_ORDEM = {0}", codigoOrdem),
                                                                          Nothing, False)
        If ExistemItensCadastrados > 0 Then
            Dim SQL As New StringBuilder
            ' The query counts the order's distinct items that have at least one matching pilot
            ' row, joined on order and item.
            SQL.Append("SELECT COUNT(DISTINCT MANOBRAS.CD_ITEM) ")
            SQL.Append("  FROM TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS MANOBRAS ")
            SQL.Append("  JOIN TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO MANOBRAS_PRATICO ")
            SQL.Append("    ON MANOBRAS.CD_ORDEM = MANOBRAS_PRATICO.CD_ORDEM ")
            SQL.Append("   AND MANOBRAS.CD_ITEM = MANOBRAS_PRATICO.CD_ITEM_ORDEM ")
            SQL.Append(String.Format("WHERE MANOBRAS.CD_ORDEM = {0}", codigoOrdem))

            Dim ExistemPraticos As Integer = retornarValorConsulta(Of Integer)(SQL.ToString, Nothing, False)
            ' A count below the item total means some item lacks a pilot. For example, with 3
            ' items and pilots only on items 1 and 2, the result is 2 < 3, so a warning is shown
            ' and False is returned.
            If ExistemPraticos < ExistemItensCadastrados Then
                MsgBox(String.Format("Configuração do usuário exige informação de praticos ao serviço.{0}Existem serviços sem práticos!", Chr(13) & Chr(10)), MsgBoxStyle.Exclamation, "Mivorio Empresarial")
                Return False
            End If
        End If

        Return True
    End Function

End Class
