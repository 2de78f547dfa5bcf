' Handles item editing on the pre-sale items form: blocking changes to locked pre-sales, removing
' items, picking and validating a lot, and saving an item when Enter is pressed. Lot handling
' depends on two settings: the company's lot-control flag and the billing configuration. Both are
' read through the repository fields. The lot is checked in the Validating event, which keeps
' focus in the lot box until the lot passes. Every save runs Formata_Campos and asks for yes/no
' confirmation before calling Gravar(0).
Imports System.ComponentModel
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Materiais

Partial Public Class frm_Pre_Venda_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read by ValidaBuscaLotes, ObterConfiguracaoGerenciamentoLotesEmpresa and txtLote_Validating
    ''' to decide whether lots apply and whether a typed lot is accepted.
    ''' </summary>
    Private _faturamentoConfiguracao As FaturamentoRepositorio
    Private _empresaRepositorio As EmpresaRepositorio
    Private _materialRepositorio As MaterialRepositorio
    Private _loteServico As Estoque.LoteServico

    ''' <summary>
    ''' Checks run in order and stop at the first failure. A linked fiscal coupon is therefore
    ''' reported ahead of the finalized and merged states.
    ''' </summary>
    Private Function ValidarPermissaoAdicionarAlterarItens() As Boolean
        Dim codigoCupomFiscalVinculado As Long = GetNumeroCupomFiscalVinculado()

        ' Only a positive coupon number counts as linked, so zero means none.
        If codigoCupomFiscalVinculado > 0 Then
            MsgBox($"Existe Cupom Fiscal Vinculado a Pré-Venda Atual!{vbCrLf}IMPOSSÍVEL FAZER ALTERAÇÕES.{vbCrLf}Cupom Fiscal Nr.: {codigoCupomFiscalVinculado}", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Return False
        End If

        If IsLancamentoFinalizadoFaturado() Then
            MsgBox($"Atenção... Pré-Venda Nr. {frm_Pre_Venda.lbl_Cod.Text} FINALIZADA OU FATURADA.{vbCrLf}IMPOSSÍVEL FAZER ALTERAÇÕES. Pois ela gerou Cupom Fiscal.", MsgBoxStyle.Information, My.Application.Info.Title)
            Return False
        End If

        If IsLancamentoMesclado() Then
            MsgBox($"Atenção... Pré-Venda Mesclada.{vbCrLf}IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Information, My.Application.Info.Title)
            Return False
        End If

        Return True
    End Function

    Private Sub btn_Excluir_Item_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir_Item.Click

        Try

            ' Simulates pressing the key configured for Cd_Excluir, so deletion goes through that
            ' key's handler. The key name is wrapped in braces as SendKeys expects for named keys.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As System.Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub btn_Excluir_Multiplos_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplos.Click
        Try
            frm_Nome = Me.Name

            Call Centra_Pesquisa_Sem_Maximizar(frm_Exclusao_Multipla_Itens)

            ' The pre-sale discount is zeroed whether or not items were removed. A non-numeric
            ' ed_Pedido makes CLng throw, which the Catch below reports.
            CnBanco.Execute("UPDATE DBO.TBL_PDV_PRE_VENDA SET VL_DESCONTO = 0 " & " WHERE CD_PRE_VENDA = " & CLng(ed_Pedido.Text))

            ' Keeps the header form in step with the column just zeroed.
            frm_Pre_Venda.txt_VlDesconto.Text = "0,00"

            ' Reloads in this order: grid, current item, totals, then clears the entry fields with
            ' Novo(2).
            Call Carrega_Grid_Itens()
            Call Atualiza_Item()
            Call Carrega_Totais_Itens()
            Call Novo(2)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txtLote_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLote.KeyPress
        ' Each typed character's code goes through Funcoes.Numeros, and the returned code replaces
        ' the key. This filters what the lot box accepts.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtLote_KeyDown(sender As Object, e As KeyEventArgs) Handles txtLote.KeyDown
        Try
            ' Clears any error icon left by txtLote_Validating once the text is numeric.
            If IsNumeric(txtLote.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txtLote, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            'Chamar a Rotina de Gravar se Teclar [Enter]
            If e.KeyCode = Keys.Enter Then

                Formata_Campos()

                If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Call Gravar(0)
                End If

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btnLote_Click(sender As Object, e As EventArgs) Handles btnLote.Click
        ' The search dialog is expected to set codigo_Pesquisado. A value still at 0 after it
        ' closes means nothing was chosen.
        codigo_Pesquisado = 0

        Dim parametrosPesquisa As New ParametrosPesquisa

        parametrosPesquisa.tituloFormulario = "Pesquisa de Lotes"
        parametrosPesquisa.AdicionarColunaGrid("Código", "CD_LOTE", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.AdicionarColunaGrid("Descrição", "DS_LOTE", True, 400, True, True, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.tabelaPesquisa = "TBL_LOTES"
        parametrosPesquisa.sqlPesquisa = "SELECT * FROM TBL_LOTES"
        parametrosPesquisa.orderBy = "CD_LOTE"

        Dim pesquisaPadraoPraticagem As New frmPesquisaPadraoPraticagem(parametrosPesquisa, 0)

        frm_Nome = Me.Name

        codigo_Pesquisado = 0

        pesquisaPadraoPraticagem.ShowDialog()

        ' A numeric code fills lblLote and txtLote from TBL_LOTES. Anything else just clears the
        ' label.
        BuscaPesquisaSecundariaLote(codigo_Pesquisado)
    End Sub

    Private Sub BuscaPesquisaSecundariaLote(codigoLote As String)
        Try
            If IsNumeric(codigoLote) Then
                FuncoesPraticagem.BuscaNomePesquisaSecundaria(codigoLote, "TBL_LOTES", lblLote, txtLote, "DS_LOTE", "CD_LOTE", "", True, False)
            Else
                lblLote.Text = ""
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False for a non-numeric code. It also returns False when neither the company nor the
    ''' material controls lots. Otherwise it returns the billing setting; for example, company off
    ''' and material on gives UtilizaGerenciamentoLotes. After an exception is reported, the
    ''' function falls through and returns the default False.
    ''' </summary>
    Private Function ValidaBuscaLotes(codigoMaterial As String) As Boolean
        Try
            If IsNumeric(codigoMaterial) Then
                Dim utilizaGerenciamentoLotes = _faturamentoConfiguracao.ObterConfiguracao(CInt(Codigo_Empresa), CInt(Codigo_Filial)).UtilizaGerenciamentoLotes
                Dim materialControlaLote As Material = _materialRepositorio.BuscarMaterial(codigoMaterial)
                ' A material that is not found is treated as not controlling lots.
                Dim controlaLote As Boolean = If(IsNothing(materialControlaLote), False, materialControlaLote.ControleEstoqueLote)

                If ObterConfiguracaoGerenciamentoLotesEmpresa() = False AndAlso controlaLote = False Then
                    Return False
                End If

                Return utilizaGerenciamentoLotes
            Else
                Return False
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function

    Private Function ObterConfiguracaoGerenciamentoLotesEmpresa() As Boolean
        Dim empresaAtual = _empresaRepositorio.ObterEmpresa(CInt(Codigo_Empresa))
        ' Company-level lot flag for the current Codigo_Empresa, used as one of the two gates in
        ' ValidaBuscaLotes.
        Return empresaAtual.UsaControleLotes
    End Function

    Private Sub txtLote_Validating(sender As Object, e As CancelEventArgs) Handles txtLote.Validating
        Dim codigoMaterial As Integer
        ' Empty text is treated as lot 0.
        Dim codigoLote As Integer = Integer.Parse(If(String.IsNullOrEmpty(txtLote.Text), 0, txtLote.Text))
        Dim codigoCompra As Integer
        ' Validation is skipped silently unless both the product and pre-sale numbers parse as
        ' integers.
        If Not Integer.TryParse(txt_Produto.Text, codigoMaterial) OrElse Not Integer.TryParse(ed_Pedido.Text, codigoCompra) Then Exit Sub
        Dim mensagemErro As String = String.Empty
        ' The pre-sale number is passed as codigoCompra. The message shown is whatever is in
        ' mensagemErro after the call.
        If Not _loteServico.VerificarLote(codigoCompra, codigoMaterial, codigoLote, mensagemErro, Nothing, False) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtLote, mensagemErro, ErrorIconAlignment.MiddleLeft)
            ' Cancelling holds focus in the lot box until the service accepts the lot.
            e.Cancel = True
        End If
    End Sub

    Private Sub txt_PrDesconto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_PrDesconto.KeyDown

        Try

            ' Any Ctrl combination is ignored entirely.
            If e.Modifiers = Keys.Control Then Exit Sub

            'Chamar a Rotina de Gravar se Teclar [Enter]
            If txtLote.Enabled = False AndAlso e.KeyCode = Keys.Enter Then

                Call Formata_Campos()

                If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Call Gravar(0)
                End If

            End If

        Catch ex As System.Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

End Class
