' Loads the quote's services into a grid when it opens and lets the user pick an index, either
' through the search screen or by typing its code. On confirmation it writes the contract with two
' server-side inserts: first the header, then one fixed-value row per service. Load reads the
' quote code from the shared Codigo_Pesquisado and clears it, so the caller must set it just
' before opening the form. Gerar checks the index, the period and the services, in that order,
' before any write. The new contract's key, read back with Busca_Identity, links the second insert
' to the first.
Imports System.Reflection

''' <summary>
''' Generates a management contract (TBL_CONTRATOS_GESTAO) from the services of a quote, opened by
''' frm_Orcamentos and frm_Orcamentos_Balcao's "Gerar Contrato" on the quote in Codigo_Pesquisado
''' once they have checked it may be (not finished, not merged, has services, its situation
''' allows it). The contract takes the quote's client, wallet, payment form, company and branch,
''' the index chosen here (txtIndice, the contracts' index search) and the period typed; each
''' service of the quote becomes a fixed value of the contract, billed every month, as
''' frm_Contratos_Gestao's copy writes them. GerarContratoFinalizado tells the quote screen to
''' reload.
''' </summary>
Public Class frmOrcamentosGerarContratos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Raised only after both inserts and the success message, just before the form closes; an
    ''' exception inside Gerar goes to Trata_Erros and the event is not raised.
    ''' </summary>
    Public Event GerarContratoFinalizado()

    Friend WithEvents btnGerar As New ToolStripButton With {.Name = "btnGerar", .Text = "Gerar Contrato"}
    Friend WithEvents btnSair As New ToolStripButton With {.Name = "btnSair", .Text = "Sair"}
    Friend WithEvents lblOrcamento As New Label With {.Name = "lblOrcamento", .AutoSize = True, .Margin = New Padding(3, 6, 3, 3)}
    Friend WithEvents txtIndice As New TextBox With {.Name = "txtIndice", .Width = 90}
    Friend WithEvents btnIndice As New Button With {.Name = "btnIndice", .Text = "...", .Width = 30}
    Friend WithEvents lblIndice As New Label With {.Name = "lblIndice", .AutoSize = True, .Margin = New Padding(3, 6, 3, 3)}
    Friend WithEvents txtDataInicio As New MaskedTextBox With {.Name = "txtDataInicio", .Width = 90, .Mask = "00/00/0000"}
    Friend WithEvents txtDataFim As New MaskedTextBox With {.Name = "txtDataFim", .Width = 90, .Mask = "00/00/0000"}
    Friend WithEvents txtObs As New TextBox With {.Name = "txtObs", .Width = 420, .Height = 60, .Multiline = True}
    Friend WithEvents dgvServicos As DataGridView

    ''' <summary>
    ''' The quote code captured at Load; while it is zero, Gerar returns without doing anything.
    ''' </summary>
    Private Codigo_Orcamento As Long

    Public Sub New()
        Me.Name = "frmOrcamentosGerarContratos"
        Me.Text = "Gerar Contrato do Orçamento"
        Me.ClientSize = New Size(700, 460)
        Me.KeyPreview = True
        dgvServicos = Grade(Me, "dgvServicos")
        Dim Painel = Painel_Campos(Me, 200)
        Linha_Tela(Painel, "Orçamento", lblOrcamento)
        Linha_Tela(Painel, "Índice", txtIndice, btnIndice, lblIndice)
        Linha_Tela(Painel, "Início / Fim", txtDataInicio, txtDataFim)
        Linha_Tela(Painel, "Observações", txtObs)
        Barra_Botoes(Me, btnGerar, New ToolStripSeparator, btnSair)
    End Sub

    Private Sub frmOrcamentosGerarContratos_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Val gives 0 for a non-numeric value, so an empty code leaves the form unable to
            ' generate. The shared code is cleared right after the read, so a later read elsewhere
            ' gets 0 rather than this quote.
            Codigo_Orcamento = CLng(Val(Codigo_Pesquisado))
            Codigo_Pesquisado = 0
            lblOrcamento.Text = CStr(Codigo_Orcamento)
            ' The default period runs from the date Busca_DataHora_Servidor(0) returns to the same
            ' day one year later.
            txtDataInicio.Text = Format(Busca_DataHora_Servidor(0), "dd/MM/yyyy")
            txtDataFim.Text = Format(DateAdd(DateInterval.Year, 1, Busca_DataHora_Servidor(0)), "dd/MM/yyyy")
            Dim Ds As New DataSet
            ' The code is a Long, so the concatenation adds only digits. The CD_ITEM order matches
            ' the inserts, so the first grid row is the service the header insert picks.
            Set_Data_Pesquisa("SELECT CD_ITEM, CD_SERVICO, DS_SERVICO, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, CD_VENDEDOR, DS_OBS FROM DBO.TBL_ORCAMENTOS_SERVICOS WHERE CD_ORCAMENTO = " & Codigo_Orcamento & " ORDER BY CD_ITEM", Ds, "SERVICOS")
            dgvServicos.DataSource = Ds.Tables("SERVICOS")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnIndice_Click(sender As Object, e As EventArgs) Handles btnIndice.Click
        Try
            ' frm_Nome gets the same key that is passed to Centra_Pesquisa,
            ' "frmOrcamentosGerarContratos_Indices".
            frm_Nome = Me.Name & "_Indices"
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frmOrcamentosGerarContratos_Indices", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtIndice_KeyDown(sender As Object, e As KeyEventArgs) Handles txtIndice.KeyDown
        ' The configured search key opens the same index search as the button.
        If e.KeyCode = Cd_Campo_Pesq Then btnIndice_Click(sender, e)
    End Sub

    Private Sub txtIndice_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtIndice.Validating
        ' The description is cleared first, so a non-numeric or unknown code leaves it blank. A
        ' Nothing from Busca_Campo_Tabela becomes "". Validation is never cancelled here, so the
        ' only check on the code is Gerar's numeric test.
        lblIndice.Text = ""
        If IsNumeric(txtIndice.Text) Then
            lblIndice.Text = CStr(If(Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "DS_INDICE", "TBL_CONTRATOS_GESTAO_INDICES", "CD_INDICE = " & CLng(txtIndice.Text), "", ""), ""))
        End If
    End Sub

    Private Sub btnGerar_Click(sender As Object, e As EventArgs) Handles btnGerar.Click
        Try
            ' With no quote loaded, the method exits silently.
            If Codigo_Orcamento = 0 Then Exit Sub
            If Not IsNumeric(txtIndice.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txtIndice, "Informe o Índice do Contrato.", ErrorIconAlignment.MiddleLeft)
                txtIndice.Focus()
                Exit Sub
            End If
            ' Only the form of the index is checked here; whether the code exists in
            ' TBL_CONTRATOS_GESTAO_INDICES is not.
            Provider_Erro(frm_Principal.ErrorProvider, txtIndice, "", ErrorIconAlignment.MiddleLeft)
            ' Rejects a date that does not parse or an end before the start. Equal dates pass,
            ' giving a one-day period.
            If Not IsDate(txtDataInicio.Text) OrElse Not IsDate(txtDataFim.Text) OrElse CDate(txtDataFim.Text) < CDate(txtDataInicio.Text) Then
                MsgBox("Informe um Período Válido para o Contrato.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txtDataInicio.Focus()
                Exit Sub
            End If
            ' Checks the table bound at Load. The inserts read the services again from the
            ' database.
            Dim Servicos = TryCast(dgvServicos.DataSource, DataTable)
            If Servicos Is Nothing OrElse Servicos.Rows.Count = 0 Then
                MsgBox("Orçamento não Possui Serviços. Impossível Gerar Contrato.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' Answering No stops before any write.
            If MsgBox("Confirma Gerar Contrato do Orçamento " & Codigo_Orcamento & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            ' A blank observation becomes a sentence naming the quote.
            Dim Obs = If(Trim(txtObs.Text) = "", "Contrato Gerado do Orçamento " & Codigo_Orcamento & ".", Trim(txtObs.Text))
            Dim Inicio = CDate(txtDataInicio.Text)
            Dim Fim = CDate(txtDataFim.Text)

            ' The values are copied on the server (INSERT ... SELECT), as frm_Contratos_Gestao's
            ' copy does, so quantities and prices keep their decimals.
            frm_Principal.st_Status.Text = "Aguarde... Gerando Contrato." : Application.DoEvents()
            ' The markers take the values in order: index, user twice, observation, start, end,
            ' company, branch, and then the quote code in the WHERE. Client, wallet and payment
            ' form come from the quote row. The contract's service is the quote's first service by
            ' CD_ITEM.
            Executar_Consulta("INSERT INTO DBO.TBL_CONTRATOS_GESTAO (CD_ENTIDADE, CD_SERVICO, CD_INDICE, CD_USUARIO, CD_USUARIOAT, DS_OBS, DT_INICIO, DT_FIM, CD_EMPRESA, CD_FILIAL, CD_CARTEIRA, CD_FORMA_PAGAMENTO) " &
                              "SELECT CD_CLIENTE, (SELECT TOP 1 CD_SERVICO FROM DBO.TBL_ORCAMENTOS_SERVICOS WHERE CD_ORCAMENTO = O.CD_ORCAMENTO ORDER BY CD_ITEM), ?, ?, ?, ?, ?, ?, ?, ?, CD_CARTEIRA, CD_FORMA_PAGAMENTO " &
                              "FROM DBO.TBL_ORCAMENTOS AS O WHERE CD_ORCAMENTO = ?",
                              CLng(txtIndice.Text), Codigo_Usuario, Codigo_Usuario, Obs, Inicio, Fim, Codigo_Empresa, Codigo_Filial, Codigo_Orcamento)
            ' Reads the key of the header just inserted; the fixed values below are written under
            ' this contract number.
            Dim Contrato As Long = Busca_Identity("TBL_CONTRATOS_GESTAO")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Contrato - Valores Fixos." : Application.DoEvents()
            ' Writes one row per service of the quote. The description goes into
            ' DS_COMPLEMENTO_SERVICO and the unit price into VL_VALOR, every month flag and
            ' X_ATIVO are 1, and the period is the same as the header's.
            Executar_Consulta("INSERT INTO DBO.TBL_CONTRATOS_GESTAO_VALORES_FIXOS (CD_INDICE, CD_CONTRATO, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO, " &
                              "DS_COMPLEMENTO_SERVICO, DS_OBS, DT_INICIO, DT_FIM, NR_QUANTIDADE, VL_VALOR, " &
                              "X_PERIODO_JANEIRO, X_PERIODO_FEVEREIRO, X_PERIODO_MARCO, X_PERIODO_ABRIL, X_PERIODO_MAIO, X_PERIODO_JUNHO, " &
                              "X_PERIODO_JULHO, X_PERIODO_AGOSTO, X_PERIODO_SETEMBRO, X_PERIODO_OUTUBRO, X_PERIODO_NOVEMBRO, X_PERIODO_DEZEMBRO, " &
                              "CD_SERVICO, X_ATIVO, CD_VENDEDOR) " &
                              "SELECT ?, ?, ?, ?, GETDATE(), GETDATE(), DS_SERVICO, DS_OBS, ?, ?, NR_QUANTIDADE, VL_UNITARIO, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, CD_SERVICO, 1, CD_VENDEDOR " &
                              "FROM DBO.TBL_ORCAMENTOS_SERVICOS WHERE CD_ORCAMENTO = ? ORDER BY CD_ITEM",
                              CLng(txtIndice.Text), Contrato, Codigo_Usuario, Codigo_Usuario, Inicio, Fim, Codigo_Orcamento)

            frm_Principal.st_Status.Text = "Contrato " & Contrato & " Gerado com Sucesso."
            MsgBox("Contrato " & Contrato & " Gerado com Sucesso.", MsgBoxStyle.Information, My.Application.Info.Title)
            ' Raised before Close, so the listener acts while this form still exists.
            RaiseEvent GerarContratoFinalizado()
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frmOrcamentosGerarContratos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview, set in New, lets the form receive these keys first, whichever field has
        ' focus. Escape or the configured exit key closes it.
        If e.KeyCode = Keys.Escape OrElse e.KeyCode = Cd_Sair Then Me.Close()
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub

End Class
