' Helpers for the company integration configuration form: clearing a container's text boxes and
' labels, firing the search button that pairs with the focused text box, and building the SQL text
' that loads one integration configuration row. The query filters on the form's Codigo_Empresa and
' Codigo_Filial values, so both must hold the current company and branch before ObterSqlPesquisa
' is called. The returned SQL only selects codes and their descriptions through LEFT JOINs;
' running it and filling the controls is left to the caller. The two UI helpers work purely from
' control types and names, so they depend on how controls are named on the form.
Imports System.Text
Imports System.Data.SqlClient
Imports Mivorio.Tributario
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Entidades
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios
Imports jalneMex.Bibliotecas

Partial Public Class FrmEmpresaIntegracaoConfiguracao
    Inherits Form

#Region "Métodos"


    ''' <summary>
    ''' Clears only the direct children of the given container, with no recursion, so text boxes
    ''' inside a nested panel or group box are left untouched unless that container is passed in
    ''' itself.
    ''' </summary>
    Private Sub LimparCampos(ByVal componente As Control)
        For Each controle As Control In componente.Controls
            ' The check compares exact runtime types, so controls of a class derived from TextBox
            ' are skipped rather than cleared.
            If controle.[GetType]() Is GetType(TextBox) Then
                DirectCast(controle, TextBox).Text = String.Empty
            End If

            ' Every Label directly inside the container is blanked, whatever it shows, so any
            ' label used as a fixed caption at that level is emptied too.
            If controle.[GetType]() Is GetType(Label) Then
                DirectCast(controle, Label).Text = String.Empty
            End If
        Next
    End Sub

    ''' <summary>
    ''' Lets typing in a text box trigger its matching search by naming convention: the button
    ''' shares the text box name with "txt" replaced by "btn", for example txtEntidadeFederal leads
    ''' to btnEntidadeFederal.
    ''' </summary>
    Private Sub ChamarPesquisasSecundariosDigitacao()
        ' If focus is on anything other than a TextBox, the method does nothing.
        If TypeOf Me.ActiveControl Is TextBox Then
            ' Replace swaps every occurrence of "txt" and is case-sensitive, and the search passes
            ' True, so it covers all nested containers of the form, not just direct children.
            Dim Controles = Me.Controls.Find(Me.ActiveControl.Name.Replace("txt", "btn"), True)
            ' No matching control means no search is fired; when names repeat, only the first
            ' match is used.
            If Controles.Count > 0 Then
                ' CType throws InvalidCastException if the control found under the derived name is
                ' not a Button.
                CType(Controles.First, Button).PerformClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Declared without an As clause, so callers receive the SQL string typed as Object.
    ''' </summary>
    Private Function ObterSqlPesquisa()

        Dim Sql As New StringBuilder

        ' TOP 1 returns at most one row; with no ORDER BY, the query itself does not decide which
        ' row comes back if several configurations share the same company and branch.
        Sql.AppendLine("SELECT TOP 1")
        ' Code columns are read from TBL_EMPRESAS_CONFIGURACOES_INTEGRACAO unqualified; this works
        ' only while no joined table has a column with the same name.
        Sql.AppendLine("       CD_CARTEIRA_TRIBUTO_DUPLICATAS_PAGAR")
        Sql.AppendLine("      ,CD_CARTEIRA_TRIBUTO_DUPLICATAS_RECEBER")
        Sql.AppendLine("      ,CD_CARTEIRA_TRIBUTO_ESTADUAL")
        Sql.AppendLine("      ,CD_CARTEIRA_TRIBUTO_FEDERAL")
        Sql.AppendLine("      ,CD_CARTEIRA_TRIBUTO_FGTS")
        Sql.AppendLine("      ,CD_CARTEIRA_TRIBUTO_FOLHA_PAGAMENTO")
        Sql.AppendLine("      ,CD_CARTEIRA_TRIBUTO_GPS")
        Sql.AppendLine("      ,CD_CARTEIRA_TRIBUTO_MUNICIPAL")
        Sql.AppendLine("      ,CD_CARTEIRA_TRIBUTO_SINDICAL")
        Sql.AppendLine("      ,CD_CODIGO")
        Sql.AppendLine("      ,CD_CONEXAO_INTEGRACAO")
        Sql.AppendLine("      ,CD_EMPRESA")
        Sql.AppendLine("      ,CD_ENTIDADE_TRIBUTO_ESTADUAL")
        Sql.AppendLine("      ,CD_ENTIDADE_TRIBUTO_FEDERAL")
        Sql.AppendLine("      ,CD_ENTIDADE_TRIBUTO_FGTS")
        Sql.AppendLine("      ,CD_ENTIDADE_TRIBUTO_FOLHA_PAGAMENTO")
        Sql.AppendLine("      ,CD_ENTIDADE_TRIBUTO_GPS")
        Sql.AppendLine("      ,CD_ENTIDADE_TRIBUTO_MUNICIPAL")
        Sql.AppendLine("      ,CD_ENTIDADE_TRIBUTO_SINDICAL")
        Sql.AppendLine("      ,CD_FORMA_PAGAMENTO_DUPLICATAS_PAGAR")
        Sql.AppendLine("      ,CD_FORMA_PAGAMENTO_DUPLICATAS_RECEBER")
        Sql.AppendLine("      ,CD_FORMA_PAGAMENTO_TRIBUTO_ESTADUAL")
        Sql.AppendLine("      ,CD_FORMA_PAGAMENTO_TRIBUTO_FEDERAL")
        Sql.AppendLine("      ,CD_FORMA_PAGAMENTO_TRIBUTO_FGTS")
        Sql.AppendLine("      ,CD_FORMA_PAGAMENTO_TRIBUTO_FOLHA_PAGAMENTO")
        Sql.AppendLine("      ,CD_FORMA_PAGAMENTO_TRIBUTO_GPS")
        Sql.AppendLine("      ,CD_FORMA_PAGAMENTO_TRIBUTO_MUNICIPAL")
        Sql.AppendLine("      ,CD_FORMA_PAGAMENTO_TRIBUTO_SINDICAL")
        ' CD_USUARIO, DT_ATUALIZACAO, DT_CADASTRO and CD_FILIAL carry the table prefix, so they
        ' stay unambiguous whatever joins are added.
        Sql.AppendLine("      ,TBL_EMPRESAS_CONFIGURACOES_INTEGRACAO.CD_USUARIO AS CD_USUARIO")
        ' The creating user's name comes from the join on CD_USUARIO, while the updating user's
        ' name comes from CD_USUARIOAT, which is used only in the join and is not itself selected.
        Sql.AppendLine("      ,TBL_ENTIDADES_CADASTRO.DS_ENTIDADE AS DS_USUARIO_CADASTRO")
        Sql.AppendLine("      ,TBL_ENTIDADES_ATUALIZACAO.DS_ENTIDADE AS DS_USUARIO_ATUALIZACAO")
        Sql.AppendLine("      ,TBL_EMPRESAS_CONFIGURACOES_INTEGRACAO.DT_ATUALIZACAO AS DT_ATUALIZACAO")
        Sql.AppendLine("      ,TBL_EMPRESAS_CONFIGURACOES_INTEGRACAO.DT_CADASTRO AS DT_CADASTRO")
        Sql.AppendLine("      ,VL_PERIODO_CICLO")
        Sql.AppendLine("      ,X_INTEGRACAO_AUTOMATIZADA")
        Sql.AppendLine("      ,NR_IMPORTAR_DUPLICATAS")
        ' The connection description comes from the join against
        ' TBL_EMPRESAS_INTEGRACAO_CONEXAO_TRIBUTARIO below and is NULL when CD_CONEXAO_INTEGRACAO
        ' matches no row.
        Sql.AppendLine("      ,TBL_EMPRESAS_INTEGRACAO_CONEXAO_TRIBUTARIO.DS_CONEXAO AS DS_CONEXAO_INTEGRACAO")
        Sql.AppendLine("")
        Sql.AppendLine("      ,TBL_ENTIDADES_FEDERAL.DS_ENTIDADE AS DS_ENTIDADE_FEDERAL")
        Sql.AppendLine("      ,TBL_ENTIDADES_ESTADUAL.DS_ENTIDADE AS DS_ENTIDADE_ESTADUAL")
        Sql.AppendLine("      ,TBL_ENTIDADES_MUNICIPAL.DS_ENTIDADE AS DS_ENTIDADE_MUNICIPAL")
        Sql.AppendLine("      ,TBL_ENTIDADES_FGTS.DS_ENTIDADE AS DS_ENTIDADE_FGTS")
        Sql.AppendLine("      ,TBL_ENTIDADES_FOLHA_PAGAMENTO.DS_ENTIDADE AS DS_ENTIDADE_FOLHA_PAGAMENTO")
        Sql.AppendLine("      ,TBL_ENTIDADES_GPS.DS_ENTIDADE AS DS_ENTIDADE_GPS")
        ' Comma style switches here: lines above put the comma at the start, and lines from here
        ' on end with a comma. New columns must follow the style of their section, and the final
        ' column before FROM must have no comma.
        Sql.AppendLine("      ,TBL_ENTIDADES_SINDICAL.DS_ENTIDADE AS DS_ENTIDADE_SINDICAL,")
        Sql.AppendLine("")
        ' Each payment-method description uses its own alias of TBL_FINANCEIRO_FORMAS_PAGAMENTO,
        ' because every code column needs a separate join to resolve its own description.
        Sql.AppendLine("      TBL_FINANCEIRO_FORMAS_PAGAMENTO_FEDERAL.DS_FORMA_PAGAMENTO AS  DS_FORMA_PAGAMENTO_TRIBUTO_FEDERAL,")
        Sql.AppendLine("      TBL_FINANCEIRO_FORMAS_PAGAMENTO_ESTADUAL.DS_FORMA_PAGAMENTO AS  DS_FORMA_PAGAMENTO_TRIBUTO_ESTADUAL,")
        Sql.AppendLine("      TBL_FINANCEIRO_FORMAS_PAGAMENTO_MUNICIPAL.DS_FORMA_PAGAMENTO AS  DS_FORMA_PAGAMENTO_TRIBUTO_MUNICIPAL,")
        Sql.AppendLine("      TBL_FINANCEIRO_FORMAS_PAGAMENTO_FGTS.DS_FORMA_PAGAMENTO AS  DS_FORMA_PAGAMENTO_TRIBUTO_FGTS,")
        Sql.AppendLine("      TBL_FINANCEIRO_FORMAS_PAGAMENTO_FOLHA_PAGAMENTO.DS_FORMA_PAGAMENTO AS  DS_FORMA_PAGAMENTO_TRIBUTO_FOLHA_PAGAMENTO,")
        Sql.AppendLine("      TBL_FINANCEIRO_FORMAS_PAGAMENTO_GPS.DS_FORMA_PAGAMENTO AS  DS_FORMA_PAGAMENTO_TRIBUTO_GPS,")
        Sql.AppendLine("      TBL_FINANCEIRO_FORMAS_PAGAMENTO_SINDICAL.DS_FORMA_PAGAMENTO AS  DS_FORMA_PAGAMENTO_TRIBUTO_SINDICAL,")
        Sql.AppendLine("      TBL_FINANCEIRO_FORMAS_PAGAMENTO_DUPLICATAS_RECEBER.DS_FORMA_PAGAMENTO AS DS_FORMA_PAGAMENTO_DUPLICATAS_RECEBER,")
        Sql.AppendLine("      TBL_FINANCEIRO_FORMAS_PAGAMENTO_DUPLICATAS_PAGAR.DS_FORMA_PAGAMENTO AS DS_FORMA_PAGAMENTO_DUPLICATAS_PAGAR,")
        Sql.AppendLine("")
        ' Wallet descriptions follow the same pattern, one alias of TBL_FINANCEIRO_CARTEIRA per
        ' wallet code column, each aliased as DS_ plus the code column name without CD_.
        Sql.AppendLine("      TBL_FINANCEIRO_CARTEIRA_FEDERAL.DS_CARTEIRA AS  DS_CARTEIRA_TRIBUTO_FEDERAL,")
        Sql.AppendLine("      TBL_FINANCEIRO_CARTEIRA_ESTADUAL.DS_CARTEIRA AS  DS_CARTEIRA_TRIBUTO_ESTADUAL,")
        Sql.AppendLine("      TBL_FINANCEIRO_CARTEIRA_MUNICIPAL.DS_CARTEIRA AS  DS_CARTEIRA_TRIBUTO_MUNICIPAL,")
        Sql.AppendLine("      TBL_FINANCEIRO_CARTEIRA_FGTS.DS_CARTEIRA AS  DS_CARTEIRA_TRIBUTO_FGTS,")
        Sql.AppendLine("      TBL_FINANCEIRO_CARTEIRA_FOLHA_PAGAMENTO.DS_CARTEIRA AS  DS_CARTEIRA_TRIBUTO_FOLHA_PAGAMENTO,")
        Sql.AppendLine("      TBL_FINANCEIRO_CARTEIRA_GPS.DS_CARTEIRA AS  DS_CARTEIRA_TRIBUTO_GPS,")
        Sql.AppendLine("      TBL_FINANCEIRO_CARTEIRA_SINDICAL.DS_CARTEIRA AS  DS_CARTEIRA_TRIBUTO_SINDICAL,")
        Sql.AppendLine("      TBL_FINANCEIRO_CARTEIRA_DUPLICATAS_RECEBER.DS_CARTEIRA AS DS_CARTEIRA_TRIBUTO_DUPLICATAS_RECEBER,  ")
        Sql.AppendLine("      TBL_FINANCEIRO_CARTEIRA_DUPLICATAS_PAGAR.DS_CARTEIRA AS DS_CARTEIRA_TRIBUTO_DUPLICATAS_PAGAR,")
        Sql.AppendLine("      DT_INICIAL_INTEGRACAO,")
        ' SQL Server style 8 formats the time as hh:mi:ss, for example 14:30:00, so the column
        ' keeps its name but reaches the reader as text rather than a time value.
        Sql.AppendLine("      convert(varchar,HR_INTEGRACAO_DIARIA,8) as HR_INTEGRACAO_DIARIA,")

        'INTEGRAÇÃO LOJAS FRANQUIAS
        '' CONTAS A RECEBER
        Sql.AppendLine("     CD_FORMA_PAGAMENTO_DUPLICATA_CARTAO_CREDITO,")
        ' The card and voucher payment descriptions use the short aliases declared in the joins at
        ' the end of the FROM clause, and each code column is followed by its description.
        Sql.AppendLine("     FormaPagamentoCartaoCredito.DS_FORMA_PAGAMENTO as DS_FORMA_PAGAMENTO_DUPLICATA_CARTAO_CREDITO,")
        Sql.AppendLine("     CD_FORMA_PAGAMENTO_DUPLICATA_CARTAO_DEBITO,")
        Sql.AppendLine("	  FormaPagamentoCartaoDebito.DS_FORMA_PAGAMENTO as DS_FORMA_PAGAMENTO_DUPLICATA_CARTAO_DEBITO,")
        Sql.AppendLine("	  CD_FORMA_PAGAMENTO_DUPLICATA_VALE_ALIMENTACAO,")
        Sql.AppendLine("	  FormaPagamentoValeAlimentacao.DS_FORMA_PAGAMENTO as DS_FORMA_PAGAMENTO_DUPLICATA_VALE_ALIMENTACAO,  ")
        Sql.AppendLine("     CD_FORMA_PAGAMENTO_DUPLICATA_VALE_REFEICAO ,")
        Sql.AppendLine("	  FormaPagamentoValeRefeicao.DS_FORMA_PAGAMENTO as DS_FORMA_PAGAMENTO_DUPLICATA_VALE_REFEICAO,")
        Sql.AppendLine("	  CD_FORMA_PAGAMENTO_DUPLICATA_VALE_PRESENTE,")
        Sql.AppendLine("	  FormaPagamentoValePresente.DS_FORMA_PAGAMENTO as DS_FORMA_PAGAMENTO_DUPLICATA_VALE_PRESENTE,")
        Sql.AppendLine("	  CD_FORMA_PAGAMENTO_DUPLICATA_VALE_COMBUSTIVEL,")
        Sql.AppendLine("	  FormaPagamentoValeCombustivel.DS_FORMA_PAGAMENTO as DS_FORMA_PAGAMENTO_DUPLICATA_VALE_COMBUSTIVEL,")
        '' Lançamencto sem duplicidade
        Sql.AppendLine("	  CD_FORMA_PAGAMENTO_LANCAMENTO_SEM_DUPLICATA,")
        ' Kept paired with CD_FORMA_PAGAMENTO_LANCAMENTO_SEM_DUPLICATA, and resolved through the
        ' FormaPagamentoLancamentos alias.
        Sql.AppendLine("	  FormaPagamentoLancamentos.DS_FORMA_PAGAMENTO as DS_FORMA_PAGAMENTO_LANCAMENTO_SEM_DUPLICATA,")

        ' The flag columns that follow are read straight from the configuration table, with no
        ' join.
        Sql.AppendLine("     X_AGRUPAR_DUPLICATAS_CARTAO,")
        Sql.AppendLine("     X_IMPORTAR_LANCAMENTO_SEM_DUPLICATA,")
        Sql.AppendLine("     TBL_EMPRESAS_CONFIGURACOES_INTEGRACAO.CD_FILIAL,")
        ' This is the last selected column, so it has no trailing comma; adding a column after it
        ' means adding a comma here.
        Sql.AppendLine("     TBL_EMPRESAS_CONFIGURACOES_INTEGRACAO.X_ATUALIZAR_TITULOS")

        '' PESQUISAS
        Sql.AppendLine("FROM TBL_EMPRESAS_CONFIGURACOES_INTEGRACAO")
        ' All joins are LEFT JOINs, so the configuration row is still returned when a code is NULL
        ' or points to a missing record; only the matching description column comes back NULL.
        Sql.AppendLine("LEFT JOIN TBL_ENTIDADES AS TBL_ENTIDADES_FEDERAL")
        Sql.AppendLine("    ON TBL_ENTIDADES_FEDERAL.CD_ENTIDADE = CD_ENTIDADE_TRIBUTO_FEDERAL")
        Sql.AppendLine("LEFT JOIN TBL_ENTIDADES AS TBL_ENTIDADES_ESTADUAL")
        Sql.AppendLine("    ON TBL_ENTIDADES_ESTADUAL.CD_ENTIDADE = CD_ENTIDADE_TRIBUTO_ESTADUAL")
        Sql.AppendLine("LEFT JOIN TBL_ENTIDADES AS TBL_ENTIDADES_MUNICIPAL")
        Sql.AppendLine("    ON TBL_ENTIDADES_MUNICIPAL.CD_ENTIDADE = CD_ENTIDADE_TRIBUTO_MUNICIPAL")
        Sql.AppendLine("LEFT JOIN TBL_ENTIDADES AS TBL_ENTIDADES_FGTS")
        Sql.AppendLine("    ON TBL_ENTIDADES_FGTS.CD_ENTIDADE = CD_ENTIDADE_TRIBUTO_FGTS")
        Sql.AppendLine("LEFT JOIN TBL_ENTIDADES AS TBL_ENTIDADES_FOLHA_PAGAMENTO")
        Sql.AppendLine("    ON TBL_ENTIDADES_FOLHA_PAGAMENTO.CD_ENTIDADE = CD_ENTIDADE_TRIBUTO_FOLHA_PAGAMENTO")
        Sql.AppendLine("LEFT JOIN TBL_ENTIDADES AS TBL_ENTIDADES_GPS")
        Sql.AppendLine("    ON TBL_ENTIDADES_GPS.CD_ENTIDADE = CD_ENTIDADE_TRIBUTO_GPS")
        Sql.AppendLine("LEFT JOIN TBL_ENTIDADES AS TBL_ENTIDADES_SINDICAL")
        Sql.AppendLine("    ON TBL_ENTIDADES_SINDICAL.CD_ENTIDADE = CD_ENTIDADE_TRIBUTO_SINDICAL")
        ' TBL_ENTIDADES is joined twice more for the creating and updating users, separate from
        ' the seven tax entity aliases.
        Sql.AppendLine("LEFT JOIN TBL_ENTIDADES AS TBL_ENTIDADES_CADASTRO")
        Sql.AppendLine("    ON TBL_ENTIDADES_CADASTRO.CD_ENTIDADE = TBL_EMPRESAS_CONFIGURACOES_INTEGRACAO.CD_USUARIO")
        Sql.AppendLine("LEFT JOIN TBL_ENTIDADES AS TBL_ENTIDADES_ATUALIZACAO")
        Sql.AppendLine("    ON TBL_ENTIDADES_ATUALIZACAO.CD_ENTIDADE = TBL_EMPRESAS_CONFIGURACOES_INTEGRACAO.CD_USUARIOAT")
        Sql.AppendLine("")
        ' Each alias is tied to exactly one code column, so renaming an alias means changing both
        ' its join and the select line that reads DS_FORMA_PAGAMENTO from it.
        Sql.AppendLine("LEFT JOIN TBL_FINANCEIRO_FORMAS_PAGAMENTO AS TBL_FINANCEIRO_FORMAS_PAGAMENTO_FEDERAL")
        Sql.AppendLine("    ON TBL_FINANCEIRO_FORMAS_PAGAMENTO_FEDERAL.CD_FORMA_PAGAMENTO = CD_FORMA_PAGAMENTO_TRIBUTO_FEDERAL")
        Sql.AppendLine("LEFT JOIN TBL_FINANCEIRO_FORMAS_PAGAMENTO AS TBL_FINANCEIRO_FORMAS_PAGAMENTO_ESTADUAL")
        Sql.AppendLine("    ON TBL_FINANCEIRO_FORMAS_PAGAMENTO_ESTADUAL.CD_FORMA_PAGAMENTO = CD_FORMA_PAGAMENTO_TRIBUTO_ESTADUAL")
        Sql.AppendLine("LEFT JOIN TBL_FINANCEIRO_FORMAS_PAGAMENTO AS TBL_FINANCEIRO_FORMAS_PAGAMENTO_MUNICIPAL")
        Sql.AppendLine("    ON TBL_FINANCEIRO_FORMAS_PAGAMENTO_MUNICIPAL.CD_FORMA_PAGAMENTO = CD_FORMA_PAGAMENTO_TRIBUTO_MUNICIPAL")
        Sql.AppendLine("LEFT JOIN TBL_FINANCEIRO_FORMAS_PAGAMENTO AS TBL_FINANCEIRO_FORMAS_PAGAMENTO_FGTS")
        Sql.AppendLine("    ON TBL_FINANCEIRO_FORMAS_PAGAMENTO_FGTS.CD_FORMA_PAGAMENTO = CD_FORMA_PAGAMENTO_TRIBUTO_FGTS")
        Sql.AppendLine("LEFT JOIN TBL_FINANCEIRO_FORMAS_PAGAMENTO AS TBL_FINANCEIRO_FORMAS_PAGAMENTO_FOLHA_PAGAMENTO")
        Sql.AppendLine("    ON TBL_FINANCEIRO_FORMAS_PAGAMENTO_FOLHA_PAGAMENTO.CD_FORMA_PAGAMENTO = CD_FORMA_PAGAMENTO_TRIBUTO_FOLHA_PAGAMENTO")
        Sql.AppendLine("LEFT JOIN TBL_FINANCEIRO_FORMAS_PAGAMENTO AS TBL_FINANCEIRO_FORMAS_PAGAMENTO_GPS")
        Sql.AppendLine("    ON TBL_FINANCEIRO_FORMAS_PAGAMENTO_GPS.CD_FORMA_PAGAMENTO = CD_FORMA_PAGAMENTO_TRIBUTO_GPS")
        Sql.AppendLine("LEFT JOIN TBL_FINANCEIRO_FORMAS_PAGAMENTO AS TBL_FINANCEIRO_FORMAS_PAGAMENTO_SINDICAL")
        Sql.AppendLine("    ON TBL_FINANCEIRO_FORMAS_PAGAMENTO_SINDICAL.CD_FORMA_PAGAMENTO = CD_FORMA_PAGAMENTO_TRIBUTO_SINDICAL")
        Sql.AppendLine("LEFT JOIN TBL_FINANCEIRO_FORMAS_PAGAMENTO AS TBL_FINANCEIRO_FORMAS_PAGAMENTO_DUPLICATAS_RECEBER")
        Sql.AppendLine("    ON TBL_FINANCEIRO_FORMAS_PAGAMENTO_DUPLICATAS_RECEBER.CD_FORMA_PAGAMENTO = CD_FORMA_PAGAMENTO_DUPLICATAS_RECEBER")
        Sql.AppendLine("LEFT JOIN TBL_FINANCEIRO_FORMAS_PAGAMENTO AS TBL_FINANCEIRO_FORMAS_PAGAMENTO_DUPLICATAS_PAGAR")
        Sql.AppendLine("    ON TBL_FINANCEIRO_FORMAS_PAGAMENTO_DUPLICATAS_PAGAR.CD_FORMA_PAGAMENTO = CD_FORMA_PAGAMENTO_DUPLICATAS_PAGAR")
        Sql.AppendLine("")
        ' Wallet joins use CD_CARTEIRA on TBL_FINANCEIRO_CARTEIRA, one alias for each tax type
        ' plus receivable and payable duplicates.
        Sql.AppendLine("LEFT JOIN TBL_FINANCEIRO_CARTEIRA AS TBL_FINANCEIRO_CARTEIRA_FEDERAL")
        Sql.AppendLine("    ON TBL_FINANCEIRO_CARTEIRA_FEDERAL.CD_CARTEIRA = CD_CARTEIRA_TRIBUTO_FEDERAL")
        Sql.AppendLine("LEFT JOIN TBL_FINANCEIRO_CARTEIRA AS TBL_FINANCEIRO_CARTEIRA_ESTADUAL")
        Sql.AppendLine("    ON TBL_FINANCEIRO_CARTEIRA_ESTADUAL.CD_CARTEIRA = CD_CARTEIRA_TRIBUTO_ESTADUAL")
        Sql.AppendLine("LEFT JOIN TBL_FINANCEIRO_CARTEIRA AS TBL_FINANCEIRO_CARTEIRA_MUNICIPAL")
        Sql.AppendLine("    ON TBL_FINANCEIRO_CARTEIRA_MUNICIPAL.CD_CARTEIRA = CD_CARTEIRA_TRIBUTO_MUNICIPAL")
        Sql.AppendLine("LEFT JOIN TBL_FINANCEIRO_CARTEIRA AS TBL_FINANCEIRO_CARTEIRA_FGTS")
        Sql.AppendLine("    ON TBL_FINANCEIRO_CARTEIRA_FGTS.CD_CARTEIRA = CD_CARTEIRA_TRIBUTO_FGTS")
        Sql.AppendLine("LEFT JOIN TBL_FINANCEIRO_CARTEIRA AS TBL_FINANCEIRO_CARTEIRA_FOLHA_PAGAMENTO")
        Sql.AppendLine("    ON TBL_FINANCEIRO_CARTEIRA_FOLHA_PAGAMENTO.CD_CARTEIRA = CD_CARTEIRA_TRIBUTO_FOLHA_PAGAMENTO")
        Sql.AppendLine("LEFT JOIN TBL_FINANCEIRO_CARTEIRA AS TBL_FINANCEIRO_CARTEIRA_GPS")
        Sql.AppendLine("    ON TBL_FINANCEIRO_CARTEIRA_GPS.CD_CARTEIRA = CD_CARTEIRA_TRIBUTO_GPS")
        Sql.AppendLine("LEFT JOIN TBL_FINANCEIRO_CARTEIRA AS TBL_FINANCEIRO_CARTEIRA_SINDICAL")
        Sql.AppendLine("    ON TBL_FINANCEIRO_CARTEIRA_SINDICAL.CD_CARTEIRA = CD_CARTEIRA_TRIBUTO_SINDICAL")
        Sql.AppendLine("LEFT JOIN TBL_FINANCEIRO_CARTEIRA AS TBL_FINANCEIRO_CARTEIRA_DUPLICATAS_RECEBER")
        Sql.AppendLine("    ON TBL_FINANCEIRO_CARTEIRA_DUPLICATAS_RECEBER.CD_CARTEIRA = CD_CARTEIRA_TRIBUTO_DUPLICATAS_RECEBER")
        Sql.AppendLine("LEFT JOIN TBL_FINANCEIRO_CARTEIRA AS TBL_FINANCEIRO_CARTEIRA_DUPLICATAS_PAGAR")
        Sql.AppendLine("    ON TBL_FINANCEIRO_CARTEIRA_DUPLICATAS_PAGAR.CD_CARTEIRA = CD_CARTEIRA_TRIBUTO_DUPLICATAS_PAGAR")
        Sql.AppendLine("")
        ' The connection table is matched on CD_CONEXAO, so the integration connection code must
        ' hold a CD_CONEXAO value for its description to appear.
        Sql.AppendLine("LEFT JOIN TBL_EMPRESAS_INTEGRACAO_CONEXAO_TRIBUTARIO")
        Sql.AppendLine("    ON TBL_EMPRESAS_INTEGRACAO_CONEXAO_TRIBUTARIO.CD_CONEXAO = TBL_EMPRESAS_CONFIGURACOES_INTEGRACAO.CD_CONEXAO_INTEGRACAO")
        Sql.AppendLine("")
        '' INTEGRAÇÃO LOJAS FRANQUIAS
        Sql.AppendLine("LEFT JOIN TBL_FINANCEIRO_FORMAS_PAGAMENTO as FormaPagamentoCartaoCredito ON FormaPagamentoCartaoCredito.CD_FORMA_PAGAMENTO = CD_FORMA_PAGAMENTO_DUPLICATA_CARTAO_CREDITO")
        Sql.AppendLine("LEFT JOIN TBL_FINANCEIRO_FORMAS_PAGAMENTO as FormaPagamentoCartaoDebito ON FormaPagamentoCartaoDebito.CD_FORMA_PAGAMENTO = CD_FORMA_PAGAMENTO_DUPLICATA_CARTAO_DEBITO")
        Sql.AppendLine("LEFT JOIN TBL_FINANCEIRO_FORMAS_PAGAMENTO as FormaPagamentoValeAlimentacao ON FormaPagamentoValeAlimentacao.CD_FORMA_PAGAMENTO = CD_FORMA_PAGAMENTO_DUPLICATA_VALE_ALIMENTACAO")
        Sql.AppendLine("LEFT JOIN TBL_FINANCEIRO_FORMAS_PAGAMENTO as FormaPagamentoValeRefeicao ON FormaPagamentoValeRefeicao.CD_FORMA_PAGAMENTO = CD_FORMA_PAGAMENTO_DUPLICATA_VALE_REFEICAO")
        Sql.AppendLine("LEFT JOIN TBL_FINANCEIRO_FORMAS_PAGAMENTO as FormaPagamentoValePresente ON FormaPagamentoValePresente.CD_FORMA_PAGAMENTO = CD_FORMA_PAGAMENTO_DUPLICATA_VALE_PRESENTE")
        Sql.AppendLine("LEFT JOIN TBL_FINANCEIRO_FORMAS_PAGAMENTO as FormaPagamentoValeCombustivel ON FormaPagamentoValeCombustivel.CD_FORMA_PAGAMENTO = CD_FORMA_PAGAMENTO_DUPLICATA_VALE_COMBUSTIVEL")
        ' This alias resolves the payment method used for entries imported without a duplicate.
        Sql.AppendLine("LEFT JOIN TBL_FINANCEIRO_FORMAS_PAGAMENTO as FormaPagamentoLancamentos ON FormaPagamentoLancamentos.CD_FORMA_PAGAMENTO = CD_FORMA_PAGAMENTO_LANCAMENTO_SEM_DUPLICATA")

        ' The company and branch values are placed straight into the SQL text, and the AND ending
        ' this line joins it to the branch filter on the next, so the two lines must stay
        ' together.
        Sql.AppendLine($"WHERE TBL_EMPRESAS_CONFIGURACOES_INTEGRACAO.CD_EMPRESA = {Codigo_Empresa} AND ")
        ' Filtering by both company and branch means each branch of a company has its own
        ' configuration row; a branch with no row yields an empty result.
        Sql.AppendLine($"      TBL_EMPRESAS_CONFIGURACOES_INTEGRACAO.CD_FILIAL = {Codigo_Filial}")

        ' The built text is returned only; opening the connection and executing it are left to the
        ' caller.
        Return Sql.ToString
    End Function


#End Region

End Class
