' Helpers for the pending-orders search: an entity lookup that fills the entity filter and its
' label, and a tax recalculation for a generated invoice. The lookup gets its result through the
' shared Variaveis.Codigo_Pesquisado. It zeroes that value before opening the search screen and
' reads it after ShowDialog returns. The recalculation builds a NotaFiscalVendaServico from the
' repository instance and a BancoContexto resolved through the IoC kernel, then hands it the
' invoice code.
Imports Ninject

Partial Public Class frm_Busca_Pedidos_Pendentes
    Inherits System.Windows.Forms.Form

    ''' <summary>Entity lookup for the filter: same flow as btn_vendedor_Click, over SEL_ENTIDADES.</summary>
    Private Sub btn_entidade_Click(sender As Object, e As EventArgs) Handles btn_entidade.Click
        Try
            ' frm_Nome names this form as the caller. Zeroing Codigo_Pesquisado first keeps a code
            ' left by an earlier lookup from being read as this one's result.
            Variaveis.frm_Nome = Me.Name
            Variaveis.Codigo_Pesquisado = 0

            Dim paramentrosPesquisa As New ParametrosPesquisa()
            paramentrosPesquisa.habilitaFiltroMultiplo = False
            paramentrosPesquisa.habilitaMultSelecao = False
            paramentrosPesquisa.tituloFormulario = "Pesquisa de Entidades"
            paramentrosPesquisa.AdicionarColunaGrid("Código", "CD_ENTIDADE", False, 160, True, True, DataGridViewContentAlignment.MiddleCenter)
            paramentrosPesquisa.AdicionarColunaGrid("Descrição", "DS_ENTIDADE", True, 450, True, True, DataGridViewContentAlignment.NotSet)
            paramentrosPesquisa.tabelaPesquisa = "SEL_ENTIDADES"
            paramentrosPesquisa.sqlPesquisa = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM SEL_ENTIDADES "

            Dim frm As New frmPesquisaPadraoPraticagem(paramentrosPesquisa, 0)
            frm.ShowDialog()

            ' Zero or less means nothing was picked, so only the label is blanked; txt_Entidade
            ' keeps whatever it held.
            If Variaveis.Codigo_Pesquisado > 0 Then
                txt_Entidade.Text = CStr(Variaveis.Codigo_Pesquisado)
                ' The picked code goes to the box as text, then to BuscaNomePesquisaSecundaria
                ' with the table, the label and box, and the DS_ENTIDADE/CD_ENTIDADE column pair.
                BuscaNomePesquisaSecundaria(CStr(Variaveis.Codigo_Pesquisado), "SEL_ENTIDADES", lbl_Entidade, txt_Entidade, "DS_ENTIDADE", "CD_ENTIDADE", "", False, False)
            Else
                lbl_Entidade.Text = ""
            End If
        Catch ex As Exception
            ' Any failure is reported with the handler's name appended instead of leaving the
            ' click handler.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Recalculates the taxes of every item of the invoice just generated from the orders.</summary>
    Private Sub AtualizarImpostos(ByVal codigoNota As Integer)
        ' A new service is built on every call, with its context resolved from the kernel each
        ' time.
        Dim servico As New Mivorio.Empresarial.Negocios.Faturamento.NotaFiscalVendaServico(
            Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto))
        servico.RecalcularImpostos(codigoNota)
    End Sub

End Class
