' Routes the main window's menu clicks to their actions, and each handler is tied to its menu item
' by its Handles clause, not by the method's own name. Plain screens are opened by passing a form
' and a number to CentraMDIFilho. The window handlers look for a module executable at a fixed
' absolute path, then either start it as a separate process or show a not-found message. The
' report handlers first store a new report form in a class field, then pass it to
' CentraMDIFilho_Relatorio along with that field's name as a string, a title, two labels and a
' number. The only state the handlers share is those report fields, and no call order is needed
' between them.
Imports MRG.Controls.UI
Imports System.IO
Imports Newtonsoft.Json

Imports System.Threading.Thread

Imports System.Data.Linq.SqlClient
Imports System.Data.Linq


Partial Public Class frm_Principal
    Inherits Form

#Region "FORMs FINANCEIRO - BANCO DE DADOS"

#Region "PEDIDOS"
    ''' <summary>
    ''' Passes the configuration form as it is referenced here, with no New before the call, unlike
    ''' the report handlers further down that build a fresh object on every click. The number 1 is
    ''' handed on unchanged, and what it selects is decided inside CentraMDIFilho.
    ''' </summary>
    Private Sub mnu_Faturamento_Pedidos_Configuracoes_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Pedidos_Configuracoes.Click

        '-----------------------------------------------------------------------------
        CentraMDIFilho(Me, frm_Pedidos_Configuracoes, 1)
        '-----------------------------------------------------------------------------

    End Sub
#End Region

#Region "CADASTROS"
    ''' <summary>
    ''' The wallet screen and the payment-forms screen below pass 2, while the registration screens
    ''' of the financial group pass 1. The value is only forwarded, so to change how a screen is
    ''' opened, change this argument rather than the form.
    ''' </summary>
    Private Sub mnu_Faturamento_Cadastros_Carteira_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastros_Carteira.Click

        '-----------------------------------------------------------------------------
        CentraMDIFilho(Me, frm_Carteira, 2)
        '-----------------------------------------------------------------------------

    End Sub
    ''' <summary>
    ''' Same call shape as the wallet handler, with the payment-forms screen and the number 2.
    ''' Nothing is created or reset here, so reopening it depends wholly on how CentraMDIFilho
    ''' treats a form it has already shown.
    ''' </summary>
    Private Sub mnu_Faturamento_Cadastros_FormasDePagamento_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastros_FormasDePagamento.Click

        '-----------------------------------------------------------------------------
        CentraMDIFilho(Me, frm_Forma_Pagamento, 2)
        '-----------------------------------------------------------------------------

    End Sub
    ''' <summary>
    ''' The method name speaks of exportation, but the Handles clause ties it to
    ''' mnu_Arquivos_Gerador_Arquivos. Renaming the method changes nothing at run time, while
    ''' renaming that menu item means updating this clause or the click is no longer handled.
    ''' </summary>
    Private Sub mnu_Exportacao_OutrosArquivos_Click(sender As Object, e As EventArgs) Handles mnu_Arquivos_Gerador_Arquivos.Click

        ' Unlike every other handler in this class, the target is named by a string rather than a
        ' form reference, so renaming the frm_Exportar_Outros form class is not caught at compile
        ' time here. The second argument is passed as the literal True.
        Get_Exportacao_Arquivos("frm_Exportar_Outros", True)

    End Sub
#End Region

#Region "CHEQUES"
    ''' <summary>
    ''' Opens the received-cheques write-off screen with the number 2, the same value used by the
    ''' wallet, payment-forms, payroll import and data-maintenance entries.
    ''' </summary>
    Private Sub mnu_Financeiro_Cheques_Recebidos_Baixar_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Cheques_Recebidos_Baixar.Click

        '-----------------------------------------------------------------------------
        CentraMDIFilho(Me, frm_Financeiro_Cheques_Recebidos_Baixas, 2)
        '-----------------------------------------------------------------------------

    End Sub
#End Region

#Region "FINANCEIRO - CADASTROS"
    ''' <summary>
    ''' Customers, suppliers and economic activities all pass 1. The suppliers handler below differs
    ''' from this one only in the form it hands over.
    ''' </summary>
    Private Sub mnu_Financeiro_Cadastros_Clientes_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Cadastros_Clientes.Click

        '-----------------------------------------------------------------------------
        CentraMDIFilho(Me, frm_Clientes, 1)
        '-----------------------------------------------------------------------------

    End Sub
    ''' <summary>
    ''' Passes the suppliers form with 1. As with the other direct-form handlers, the shared
    ''' instance is passed again on each click, so any state the form keeps between openings comes
    ''' from that instance, not from this code.
    ''' </summary>
    Private Sub mnu_Financeiro_Cadastros_Fornecedores_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Cadastros_Fornecedores.Click

        '-----------------------------------------------------------------------------
        CentraMDIFilho(Me, frm_Fornecedor, 1)
        '-----------------------------------------------------------------------------

    End Sub
    ''' <summary>
    ''' The method and menu names speak of billing, yet this handler sits with the financial
    ''' registrations and passes frm_Atividade_Federal. The name mismatch has no effect, because
    ''' only the Handles clause decides which click runs it.
    ''' </summary>
    Private Sub mnu_Faturamento_Cadastros_AtividadesEconomicas_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastros_AtividadesEconomicas.Click

        '-----------------------------------------------------------------------------
        CentraMDIFilho(Me, frm_Atividade_Federal, 1)
        '-----------------------------------------------------------------------------

    End Sub
#End Region

#Region "ADMINISTRADOR"
    ''' <summary>
    ''' The phone directory passes 8, the only handler in this class using that value. Keep it
    ''' unless CentraMDIFilho is checked for what 8 selects.
    ''' </summary>
    Private Sub mnu_Administracao_AgendaTelefonica_Click(sender As Object, e As EventArgs) Handles mnu_Administracao_AgendaTelefonica.Click

        '-----------------------------------------------------------------------------
        CentraMDIFilho(Me, frm_Agenda_Telefonica, 8)
        '-----------------------------------------------------------------------------

    End Sub
#End Region

#End Region

#Region "JANELAS - ENVIROMENT"

    ''' <summary>
    ''' Launches a module that lives outside this program. The path is absolute and fixed, so it
    ''' does not depend on the current directory or on where this executable was installed.
    ''' </summary>
    Private Sub mnu_Janela_Fiscal_Click(sender As Object, e As EventArgs) Handles mnu_Janela_Fiscal.Click

        ' File.Exists returns False rather than throwing when the file is missing, when the folder
        ' cannot be read, or when the path names a directory. Each of these cases therefore shows
        ' the message below instead of reaching Process.Start.
        If Not File.Exists("C:\nMivorio\nfis.exe") Then

            ' The box uses the Information style and takes its caption from the assembly's title,
            ' so the caption follows the application's settings while the text names which module
            ' was not found.
            MsgBox("Módulo Fiscal não Encontrado.", MsgBoxStyle.Information, My.Application.Info.Title)

        Else

            ' The Process object that Process.Start returns is discarded, so the main window
            ' neither waits for the module nor tracks whether it is already running, and each
            ' click can start another copy. An exception raised by the start itself propagates out
            ' of this handler.
            Process.Start("C:\nMivorio\nfis.exe")

        End If


    End Sub
    ''' <summary>
    ''' Follows the same check-then-launch steps as the fiscal handler, for the accounting
    ''' executable in the same folder.
    ''' </summary>
    Private Sub mnu_Janela_Contabil_Click(sender As Object, e As EventArgs) Handles mnu_Janela_Contabil.Click

        ' The fiscal and accounting modules are looked for under C:\nMivorio, while CT-e, grain,
        ' point of sale and CRM are under C:\nMivorioEmp. Moving either folder means editing both
        ' literals in every handler that uses it.
        If Not File.Exists("C:\nMivorio\nCtb.exe") Then

            ' Reached when the existence test fails. Nothing else happens and no state changes, so
            ' the user can install the module and click again without restarting.
            MsgBox("Módulo Contábil não Encontrado.", MsgBoxStyle.Information, My.Application.Info.Title)

        Else

            ' The path must stay character-for-character equal to the one tested above. If only
            ' one is edited, the check can pass for a file that is then not the one started, or
            ' the reverse.
            Process.Start("C:\nMivorio\nCtb.exe")

        End If


    End Sub
    ''' <summary>
    ''' The CT-e module follows the launcher pattern of the other window handlers, but from the
    ''' C:\nMivorioEmp folder.
    ''' </summary>
    Private Sub mnu_Janela_CTE_Click(sender As Object, e As EventArgs) Handles mnu_Janela_CTE.Click

        ' The path is written twice in this handler, here and in Process.Start, and both copies
        ' must change together.
        If Not File.Exists("C:\nMivorioEmp\dalroLorCTE.exe") Then

            ' The message text is the only thing that tells a user which of the launchers failed,
            ' since every launcher uses the same caption and style.
            MsgBox("Módulo CT-e não Encontrado.", MsgBoxStyle.Information, My.Application.Info.Title)

        Else

            ' Started without arguments or a working directory, so the module receives only what
            ' the operating system supplies by default.
            Process.Start("C:\nMivorioEmp\dalroLorCTE.exe")

        End If

    End Sub
    Private Sub mnu_Janela_Cereais_Click(sender As Object, e As EventArgs) Handles mnu_Janela_Cereais.Click

        ' The grain module is tested and launched from C:\nMivorioEmp, like CT-e; keep the two
        ' literals identical.
        If Not File.Exists("C:\nMivorioEmp\dalroLorCereais.exe") Then

            ' Reached only when the grain executable is absent from C:\nMivorioEmp. No fallback
            ' location is tried.
            MsgBox("Módulo Cereais não Encontrado.", MsgBoxStyle.Information, My.Application.Info.Title)

        Else

            ' Like the other launchers, this returns as soon as the process has been started, so
            ' the menu stays responsive while the module runs on its own.
            Process.Start("C:\nMivorioEmp\dalroLorCereais.exe")

        End If

    End Sub
    ''' <summary>
    ''' The point-of-sale launcher uses the same folder as CT-e and grain. The file name has an
    ''' underscore where the CT-e and grain names have none, so copy it exactly when editing.
    ''' </summary>
    Private Sub mnu_Janela_PDV_Click(sender As Object, e As EventArgs) Handles mnu_Janela_PDV.Click

        ' A missing file shows the message below. A present file is launched even if it is not a
        ' runnable program, in which case the failure comes from Process.Start.
        If Not File.Exists("C:\nMivorioEmp\dalroLor_PDV.exe") Then

            ' Like every other launcher message, this is informational only and sets no flag, so
            ' the menu item stays enabled after a failed attempt.
            MsgBox("Módulo Frente de Caixa - PDV não Encontrado.", MsgBoxStyle.Information, My.Application.Info.Title)

        Else

            ' Each click can start an additional point-of-sale process, because nothing here
            ' checks for one already running.
            Process.Start("C:\nMivorioEmp\dalroLor_PDV.exe")

        End If


    End Sub
    ''' <summary>
    ''' The CRM executable sits in the C:\nMivorioEmp folder, but its file name begins with nMivorio
    ''' rather than dalroLor, unlike the CT-e, grain and point-of-sale files there.
    ''' </summary>
    Private Sub mnu_Janela_CRM_Click(sender As Object, e As EventArgs) Handles mnu_Janela_CRM.Click

        ' Same missing-file test as the other launchers. Because the check and the launch are
        ' separate calls, each uses its own copy of the literal.
        If Not File.Exists("C:\nMivorioEmp\nMivorioCRM.exe") Then

            MsgBox("Módulo CRM não Encontrado.", MsgBoxStyle.Information, My.Application.Info.Title)

        Else

            ' The launched CRM runs independently. Closing this window does not close it, because
            ' no handle to the process is kept.
            Process.Start("C:\nMivorioEmp\nMivorioCRM.exe")

        End If


    End Sub

#End Region

#Region "FORMAS DE PAGAMENTO"

    ''' <summary>
    ''' The payroll-import configuration screen is the only handler in this class passing 0. The
    ''' value is forwarded as is, like the other numbers.
    ''' </summary>
    Private Sub mnu_Financeiro_Importacoes_Folha_PagtoConfig_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Importacoes_Folha_PagtoConfig.Click

        '------------------------------------------------------------------------------
        CentraMDIFilho(Me, frm_Filial_Configuracoes_Importar_Folha_Pagamento, 0)
        '------------------------------------------------------------------------------

    End Sub
    ''' <summary>
    ''' Opens the payroll import itself with 2. It relies on whatever the configuration screen above
    ''' stores, but nothing here checks that the configuration was done first.
    ''' </summary>
    Private Sub mnu_Financeiro_Importacoes_Folha_Pagto_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Importacoes_Folha_Pagto.Click

        '------------------------------------------------------------------------------
        CentraMDIFilho(Me, frm_Importar_Folha_Pagamento, 2)
        '------------------------------------------------------------------------------


    End Sub

#End Region

#Region "NOTAS FARTURAMENTO"

    ''' <summary>
    ''' The quick-order screen passes 1, the same value as the order configuration entry at the top
    ''' of this class.
    ''' </summary>
    Private Sub mnu_Faturamento_Pedidos_EmissaoDePedidosRapido_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Pedidos_EmissaoDePedidosRapido.Click

        '------------------------------------------------------------------------------
        CentraMDIFilho(Me, frm_Pedidos_Rapido, 1)
        '------------------------------------------------------------------------------

    End Sub

#End Region

#Region "MANUTENCAO DE DADOS"
    ''' <summary>
    ''' Data maintenance passes 2 and, like the other direct-form handlers, does no permission or
    ''' state check before the call; any such rule lives in the called code or the form.
    ''' </summary>
    Private Sub mnu_Financeiro_BancoDeDados_ManutencaoDeDados_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_BancoDeDados_ManutencaoDeDados.Click

        '-----------------------------------------------------------------------------------------
        CentraMDIFilho(Me, frm_Financeiro_Manutencao, 2)
        '-----------------------------------------------------------------------------------------

    End Sub
#End Region

#Region "FORMs FINANCEIRO - OUTROS"

#Region "FATURAMENTO"
    ''' <summary>
    ''' The invoice configuration screen passes 1. The nested regions group the handlers in the
    ''' editor only and have no effect at run time.
    ''' </summary>
    Private Sub mnu_Faturamento_NF_Configuracoes_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_NF_Configuracoes.Click

        '--------------------------------------------------------------------------------
        CentraMDIFilho(Me, frm_Notas_Faturamento_Configuracoes, 1)
        '--------------------------------------------------------------------------------

    End Sub
#End Region

#Region "COTAÇÃO"
    ''' <summary>
    ''' The multiple-quotation screen passes 4, the same number the purchase reports below give
    ''' CentraMDIFilho_Relatorio. The two calls are different methods, though, so sharing a value
    ''' does not mean sharing a meaning.
    ''' </summary>
    Private Sub mnu_Compras_CotacaoMultiplasPorProdutosFornecedores_Click(sender As Object, e As EventArgs) Handles mnu_Compras_CotacaoMultiplasPorProdutosFornecedores.Click

        '--------------------------------------------------------------------------------
        CentraMDIFilho(Me, frm_Compras_Cotacao_Multipla, 4)
        '--------------------------------------------------------------------------------

    End Sub

#End Region

#End Region

#Region "FORMS - RELATÓRIOS CONTABEIS"

    ''' <summary>
    ''' The two accounting balance-sheet entries use the same frm_Rel_Contabil class. Their calls
    ''' differ only in the field that holds the instance and in the strings passed.
    ''' </summary>
    Private Sub mnu_Contabilidade_Relatorios_Contabeis_Balancete_Conta_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Contabeis_Balancete_Conta.Click

        ' The new instance must be stored before the call, because the field, not a local
        ' variable, is what CentraMDIFilho_Relatorio receives. Without this line the call would
        ' get whatever the field held before, and any earlier instance stops being referenced by
        ' this field.
        frm_Rel_Contabil_Balancete_Conta = New frm_Rel_Contabil

        '----------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Contabil_Balancete_Conta, "frm_Rel_Contabil_Balancete_Conta", "Relatório Balancete Conta", "Balancete", "Conta", 6)
        '----------------------------------------------------------------------------------------

    End Sub
    ''' <summary>
    ''' Monthly variant of the balance sheet, built in the same two steps: create into the field,
    ''' then pass it on with its own name, title and labels.
    ''' </summary>
    Private Sub mnu_Contabilidade_Relatorios_Contabeis_Balancete_Mensal_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Contabeis_Balancete_Mensal.Click

        ' Replaces the monthly field's previous object on every click, so the class always sees
        ' the newest instance under this field, whatever happened to the one shown before.
        frm_Rel_Contabil_Balancete_Mensal = New frm_Rel_Contabil

        '----------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Contabil_Balancete_Mensal, "frm_Rel_Contabil_Balancete_Mensal", "Relatório Balancete Mensal", "Balancete", "Mensal", 6)
        '----------------------------------------------------------------------------------------

    End Sub

#End Region

#Region "FORMS - RELATÓRIOS FISCAIS"

    '--------------------------------- ENTRADAS -----------------------------------------------------------------------------------
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Entradas_Documento_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Entradas_Documento.Click

        ' Every fiscal report handler follows the same shape. It creates a new frm_Rel_Fiscal in
        ' its own field, then passes that field, the field's name as a string, a full title, a
        ' direction label (Entradas, Entradas e Saidas or Saidas), a layout label and the number
        ' 6.
        frm_Rel_Fiscal_Entradas_Documento = New frm_Rel_Fiscal

        '----------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Entradas_Documento, "frm_Rel_Fiscal_Entradas_Documento", "Relatório Fiscal de Entradas Documento", "Entradas", "Documento", 6)
        '----------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Entradas_DocumentoDetalhado_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Entradas_DocumentoDetalhado.Click

        ' In each report call the second argument spells the field's name exactly. For example,
        ' this field is frm_Rel_Fiscal_Entradas_Documento_Detalhado and so is the string, so
        ' renaming the field means renaming the string too.
        frm_Rel_Fiscal_Entradas_Documento_Detalhado = New frm_Rel_Fiscal

        '------------------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Entradas_Documento_Detalhado, "frm_Rel_Fiscal_Entradas_Documento_Detalhado", "Relatório Fiscal de Entradas Documento Detalhado", "Entradas", "Documento Detalhado", 6)
        '------------------------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Entradas_DocumentoNatureza_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Entradas_DocumentoNatureza.Click

        ' The layout label "Documento Natureza" is also the end of the title. The two are separate
        ' literals, so changing one does not change the other.
        frm_Rel_Fiscal_Entradas_Documento_Natureza = New frm_Rel_Fiscal

        '------------------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Entradas_Documento_Natureza, "frm_Rel_Fiscal_Entradas_Documento_Natureza", "Relatório Fiscal de Entradas Documento Natureza", "Entradas", "Documento Natureza", 6)
        '------------------------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Entradas_DataProduto_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Entradas_DataProduto.Click

        ' The field uses DtProduto while the labels say "Data/Produto". Only the strings reach the
        ' report, so the slash appears in the title and label but not in the field or the name
        ' string.
        frm_Rel_Fiscal_Entradas_DtProduto = New frm_Rel_Fiscal

        '-----------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Entradas_DtProduto, "frm_Rel_Fiscal_Entradas_DtProduto", "Relatório Fiscal de Entradas Data/Produto", "Entradas", "Data/Produto", 6)
        '---------------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Entradas_Data_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Entradas_Data.Click

        ' The entries-by-date report shares its class with every other fiscal report. Nothing in
        ' this handler sets the direction except the "Entradas" string.
        frm_Rel_Fiscal_Entradas_Data = New frm_Rel_Fiscal

        '-----------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Entradas_Data, "frm_Rel_Fiscal_Entradas_Data", "Relatório Fiscal de Entradas Data", "Entradas", "Data", 6)
        '---------------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Entradas_Entidade_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Entradas_Entidade.Click

        ' Grouping by entity is chosen only through the "Entidade" label and the field name. The
        ' form class and the number 6 are identical to the neighbouring handlers.
        frm_Rel_Fiscal_Entradas_Entidade = New frm_Rel_Fiscal

        '-----------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Entradas_Entidade, "frm_Rel_Fiscal_Entradas_Entidade", "Relatório Fiscal de Entradas Entidade", "Entradas", "Entidade", 6)
        '-----------------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Entradas_CFOP_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Entradas_CFOP.Click

        ' CFOP is passed as it stands in both the title and the layout label. A new fiscal report
        ' can be added by copying this handler and changing only the field and the four strings.
        frm_Rel_Fiscal_Entradas_CFOP = New frm_Rel_Fiscal

        '-----------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Entradas_CFOP, "frm_Rel_Fiscal_Entradas_CFOP", "Relatório Fiscal de Entradas CFOP", "Entradas", "CFOP", 6)
        '-----------------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Entradas_CFOPProduto_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Entradas_CFOPProduto.Click

        ' The layout label carries a spaced hyphen, "CFOP - Produto", while the field name joins
        ' the words as CFOPProduto. Keep the hyphenated form in both the title and the label so
        ' they stay in step.
        frm_Rel_Fiscal_Entradas_CFOPProduto = New frm_Rel_Fiscal

        '-----------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Entradas_CFOPProduto, "frm_Rel_Fiscal_Entradas_CFOPProduto", "Relatório Fiscal de Entradas CFOP - Produto", "Entradas", "CFOP - Produto", 6)
        '-----------------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Entradas_Cidade_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Entradas_Cidade.Click

        ' The city layout of the entries reports is built the same way. The new instance is
        ' created on every click, so repeated clicks never reuse one frm_Rel_Fiscal object through
        ' this field.
        frm_Rel_Fiscal_Entradas_Cidade = New frm_Rel_Fiscal

        '-----------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Entradas_Cidade, "frm_Rel_Fiscal_Entradas_Cidade", "Relatório Fiscal de Entradas Cidade", "Entradas", "Cidade", 6)
        '-----------------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Entradas_DIPJEntidade_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Entradas_DIPJEntidade.Click

        ' Among the entries reports, this field and its name string keep an underscore before
        ' Entidade (DIPJ_Entidade), while the product variant below uses DIPJProduto. Copy the
        ' exact spelling when editing either.
        frm_Rel_Fiscal_Entradas_DIPJ_Entidade = New frm_Rel_Fiscal

        '-----------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Entradas_DIPJ_Entidade, "frm_Rel_Fiscal_Entradas_DIPJ_Entidade", "Relatório Fiscal de Entradas DIPJ - Entidade", "Entradas", "DIPJ - Entidade", 6)
        '-----------------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Entradas_DIPJProduto_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Entradas_DIPJProduto.Click

        ' The last entries layout pairs DIPJ with product, and its call ends with the same 6 as
        ' every accounting and fiscal report in this class.
        frm_Rel_Fiscal_Entradas_DIPJProduto = New frm_Rel_Fiscal

        '-----------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Entradas_DIPJProduto, "frm_Rel_Fiscal_Entradas_DIPJProduto", "Relatório Fiscal de Entradas DIPJ - Produto", "Entradas", "DIPJ - Produto", 6)
        '-----------------------------------------------------------------------------------------------------------------------

    End Sub

    '---------------------------------- ENTRADAS E SAIDAS ---------------------------------------------------------------------------------
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Documento_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Documento.Click

        ' Combined entries-and-outputs reports use the direction label "Entradas e Saidas",
        ' written without an accent, and the same words in the middle of the title.
        frm_Rel_Fiscal_Entradas_Saidas_Documento = New frm_Rel_Fiscal

        '-------------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Entradas_Saidas_Documento, "frm_Rel_Fiscal_Entradas_Saidas_Documento", "Relatório Fiscal de Entradas e Saidas Documento", "Entradas e Saidas", "Documento", 6)
        '-------------------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DocumentoDetalhado_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DocumentoDetalhado.Click

        ' In this group the detailed-document field is DocumentoDetalhado with no underscore,
        ' unlike the entries and outputs groups. The name string follows the field, not the other
        ' groups.
        frm_Rel_Fiscal_Entradas_Saidas_DocumentoDetalhado = New frm_Rel_Fiscal

        '-------------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Entradas_Saidas_DocumentoDetalhado, "frm_Rel_Fiscal_Entradas_Saidas_DocumentoDetalhado", "Relatório Fiscal de Entradas e Saidas Documento Detalhado", "Entradas e Saidas", "Documento Detalhado", 6)
        '-------------------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DocumentoNatureza_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DocumentoNatureza.Click

        ' Here the field keeps the underscore, as Documento_Natureza. Within each direction group
        ' the fields are named inconsistently, so check the field before editing the name string.
        frm_Rel_Fiscal_Entradas_Saidas_Documento_Natureza = New frm_Rel_Fiscal

        '--------------------------------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Entradas_Saidas_Documento_Natureza, "frm_Rel_Fiscal_Entradas_Saidas_Documento_Natureza", "Relatório Fiscal de Entradas e Saidas Documento Natureza", "Entradas e Saidas", "Documento Natureza", 6)
        '--------------------------------------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DataProduto_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DataProduto.Click

        ' Date/product layout for the combined direction. It has the same DtProduto field spelling
        ' and "Data/Produto" label as in the entries group.
        frm_Rel_Fiscal_Entradas_Saidas_DtProduto = New frm_Rel_Fiscal

        '--------------------------------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Entradas_Saidas_DtProduto, "frm_Rel_Fiscal_Entradas_Saidas_DtProduto", "Relatório Fiscal de Entradas e Saidas Data/Produto", "Entradas e Saidas", "Data/Produto", 6)
        '--------------------------------------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Data_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Data.Click

        ' Each combined-direction handler owns a distinct field, so opening this report does not
        ' replace the instance held for any other report, only the one in this field.
        frm_Rel_Fiscal_Entradas_Saidas_Data = New frm_Rel_Fiscal

        '--------------------------------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Entradas_Saidas_Data, "frm_Rel_Fiscal_Entradas_Saidas_Data", "Relatório Fiscal de Entradas e Saidas Data", "Entradas e Saidas", "Data", 6)
        '--------------------------------------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Entidade_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Entidade.Click

        ' The entity layout for combined entries and outputs. It differs from the entries version
        ' only in the field, the name string, the title and the direction label.
        frm_Rel_Fiscal_Entradas_Saidas_Entidade = New frm_Rel_Fiscal

        '--------------------------------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Entradas_Saidas_Entidade, "frm_Rel_Fiscal_Entradas_Saidas_Entidade", "Relatório Fiscal de Entradas e Saidas Entidade", "Entradas e Saidas", "Entidade", 6)
        '--------------------------------------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_CFOP_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_CFOP.Click

        ' The title here is "Relatório Fiscal de Entradas e Saidas CFOP", built from the same
        ' direction and layout words as the last two arguments but typed as its own literal.
        frm_Rel_Fiscal_Entradas_Saidas_CFOP = New frm_Rel_Fiscal

        '--------------------------------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Entradas_Saidas_CFOP, "frm_Rel_Fiscal_Entradas_Saidas_CFOP", "Relatório Fiscal de Entradas e Saidas CFOP", "Entradas e Saidas", "CFOP", 6)
        '--------------------------------------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_CFOPProduto_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_CFOPProduto.Click

        ' Product-by-CFOP layout for both directions. It builds a new frm_Rel_Fiscal on every
        ' click, as the other report handlers do.
        frm_Rel_Fiscal_Entradas_Saidas_CFOPProduto = New frm_Rel_Fiscal

        '--------------------------------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Entradas_Saidas_CFOPProduto, "frm_Rel_Fiscal_Entradas_Saidas_CFOPProduto", "Relatório Fiscal de Entradas e Saidas CFOP - Produto", "Entradas e Saidas", "CFOP - Produto", 6)
        '--------------------------------------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Cidade_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_Cidade.Click

        ' City layout for both directions, passing the same number 6 as every fiscal report.
        frm_Rel_Fiscal_Entradas_Saidas_Cidade = New frm_Rel_Fiscal

        '--------------------------------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Entradas_Saidas_Cidade, "frm_Rel_Fiscal_Entradas_Saidas_Cidade", "Relatório Fiscal de Entradas e Saidas Cidade", "Entradas e Saidas", "Cidade", 6)
        '--------------------------------------------------------------------------------------------------------------------------------------------

    End Sub
    ''' <summary>
    ''' The Handles clause names mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DIPJPEntidade,
    ''' spelled with DIPJP, while the method says DIPJEntidade. The clause, not the method name, is
    ''' what ties this code to the menu item.
    ''' </summary>
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DIPJEntidade_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DIPJPEntidade.Click

        ' The field for this layout is DIPJEntidade with no underscore. Its name string below
        ' matches that spelling.
        frm_Rel_Fiscal_Entradas_Saidas_DIPJEntidade = New frm_Rel_Fiscal

        '--------------------------------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Entradas_Saidas_DIPJEntidade, "frm_Rel_Fiscal_Entradas_Saidas_DIPJEntidade", "Relatório Fiscal de Entradas e Saidas DIPJ - Entidade", "Entradas e Saidas", "DIPJ - Entidade", 6)
        '--------------------------------------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DIPJProduto_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Entradas_Saidas_DIPJProduto.Click

        ' DIPJ-by-product layout for both directions, which closes the combined group. Like its
        ' siblings, it only builds and passes a form and does no report work here.
        frm_Rel_Fiscal_Entradas_Saidas_DIPJProduto = New frm_Rel_Fiscal

        '--------------------------------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Entradas_Saidas_DIPJProduto, "frm_Rel_Fiscal_Entradas_Saidas_DIPJProduto", "Relatório Fiscal de Entradas e Saidas DIPJ - Produto", "Entradas e Saidas", "DIPJ - Produto", 6)
        '--------------------------------------------------------------------------------------------------------------------------------------------

    End Sub

    '----------------------------- SAIDAS ----------------------------------------------------------------------------------------------
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Saidas_Documento_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Saidas_Documento.Click

        ' The outputs group repeats the entries layouts with the direction label "Saidas". Each
        ' handler again fills its own frm_Rel_Fiscal field before the call.
        frm_Rel_Fiscal_Saidas_Documento = New frm_Rel_Fiscal

        '----------------------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Saidas_Documento, "frm_Rel_Fiscal_Saidas_Documento", "Relatório Fiscal de Saidas Documento", "Saidas", "Documento", 6)
        '---------------------------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Saidas_DocumentoDetalhado_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Saidas_DocumentoDetalhado.Click

        ' In the outputs group the detailed-document field has an underscore
        ' (Documento_Detalhado), like the entries group and unlike the combined one.
        frm_Rel_Fiscal_Saidas_Documento_Detalhado = New frm_Rel_Fiscal

        '-----------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Saidas_Documento_Detalhado, "frm_Rel_Fiscal_Saidas_Documento_Detalhado", "Relatório Fiscal de Saidas Documento Detalhado", "Saidas", "Documento Detalhado", 6)
        '-----------------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Saidas_DocumentoNatureza_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Saidas_DocumentoNatureza.Click

        ' Document-and-nature layout for outputs. It keeps the underscore form,
        ' Documento_Natureza, in both the field and the name string.
        frm_Rel_Fiscal_Saidas_Documento_Natureza = New frm_Rel_Fiscal

        '----------------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Saidas_Documento_Natureza, "frm_Rel_Fiscal_Saidas_Documento_Natureza", "Relatório Fiscal de Saidas Documento Natureza", "Saidas", "Documento Natureza", 6)
        '----------------------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Saidas_DataProduto_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Saidas_DataProduto.Click

        ' Date/product layout for outputs, with the same DtProduto field spelling and slash in the
        ' labels as the other two groups.
        frm_Rel_Fiscal_Saidas_DtProduto = New frm_Rel_Fiscal

        '------------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Saidas_DtProduto, "frm_Rel_Fiscal_Saidas_DtProduto", "Relatório Fiscal de Saidas Data/Produto", "Saidas", "Data/Produto", 6)
        '----------------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Saidas_Data_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Saidas_Data.Click

        ' Date-only layout for outputs. The title, direction and layout are three separate
        ' literals that must be edited together when wording changes.
        frm_Rel_Fiscal_Saidas_Data = New frm_Rel_Fiscal

        '------------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Saidas_Data, "frm_Rel_Fiscal_Saidas_Data", "Relatório Fiscal de Saidas Data", "Saidas", "Data", 6)
        '----------------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Saidas_Entidade_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Saidas_Entidade.Click

        ' Entity layout for outputs, with the same structure and number 6 as its counterparts.
        frm_Rel_Fiscal_Saidas_Entidade = New frm_Rel_Fiscal

        '------------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Saidas_Entidade, "frm_Rel_Fiscal_Saidas_Entidade", "Relatório Fiscal de Saidas Entidade", "Saidas", "Entidade", 6)
        '----------------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Saidas_CFOP_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Saidas_CFOP.Click

        ' CFOP layout for outputs. As everywhere, the report is built into the field before the
        ' call, so the method receives the fresh instance.
        frm_Rel_Fiscal_Saidas_CFOP = New frm_Rel_Fiscal

        '------------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Saidas_CFOP, "frm_Rel_Fiscal_Saidas_CFOP", "Relatório Fiscal de Saidas CFOP", "Saidas", "CFOP", 6)
        '----------------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Saidas_CFOPProduto_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Saidas_CFOPProduto.Click

        ' Product-by-CFOP layout for outputs. The hyphenated label in the strings is matched by an
        ' unhyphenated field name.
        frm_Rel_Fiscal_Saidas_CFOPProduto = New frm_Rel_Fiscal

        '------------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Saidas_CFOPProduto, "frm_Rel_Fiscal_Saidas_CFOPProduto", "Relatório Fiscal de Saidas CFOP - Produto", "Saidas", "CFOP - Produto", 6)
        '----------------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Saidas_Cidade_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Saidas_Cidade.Click

        ' City layout for outputs. It creates a new instance on every click, like every other
        ' report handler.
        frm_Rel_Fiscal_Saidas_Cidade = New frm_Rel_Fiscal

        '------------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Saidas_Cidade, "frm_Rel_Fiscal_Saidas_Cidade", "Relatório Fiscal de Saidas Cidade", "Saidas", "Cidade", 6)
        '----------------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Saidas_DIPJEntidade_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Saidas_DIPJEntidade.Click

        ' In the outputs group the entity DIPJ field is DIPJEntidade with no underscore, unlike
        ' the entries group's DIPJ_Entidade.
        frm_Rel_Fiscal_Saidas_DIPJEntidade = New frm_Rel_Fiscal

        '------------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Saidas_DIPJEntidade, "frm_Rel_Fiscal_Saidas_DIPJEntidade", "Relatório Fiscal de Saidas DIPJ - Entidade", "Saidas", "DIPJ - Entidade", 6)
        '----------------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Saidas_DIPJProduto_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Saidas_DIPJProduto.Click

        ' Closes the fiscal reports with the DIPJ-by-product layout for outputs. The final number
        ' stays 6 for the whole fiscal and accounting series.
        frm_Rel_Fiscal_Saidas_DIPJProduto = New frm_Rel_Fiscal

        '------------------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Saidas_DIPJProduto, "frm_Rel_Fiscal_Saidas_DIPJProduto", "Relatório Fiscal de Saidas DIPJ - Produto", "Saidas", "DIPJ - Produto", 6)
        '----------------------------------------------------------------------------------------------------------------------

    End Sub

#End Region

#Region "FORMs RELATÓRIOS COMPRAS"

    Private Sub mnu_Compras_Relatorios_Compras_Produto_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Compras_Produto.Click

        ' Purchase reports use the frm_Rel_Compras class and pass 4 where the fiscal ones pass 6.
        ' Otherwise they follow the same create-into-field-then-pass sequence.
        frm_Rel_Compras_Produto = New frm_Rel_Compras

        '-----------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Produto, "frm_Rel_Compras_Produto", "Relatório de Compras Produto", "Compras", "Produto", 4)
        '----------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Compras_Relatorios_Compras_Qualificacao_Fornecedor_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Compras_Qualificacao_Fornecedor.Click

        ' The qualification report's labels and title carry accents, as in "Qualificação", while
        ' the field and name string do not. The strings must keep the accented form if the wording
        ' is edited.
        frm_Rel_Compras_Qualificacao_Fornecedor = New frm_Rel_Compras

        '-----------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Qualificacao_Fornecedor, "frm_Rel_Compras_Qualificacao_Fornecedor", "Relatório de Compras Qualificação Fornecedor", "Compras", "Qualificação Fornecedor", 4)
        '----------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Compras_Relatorios_Compras_DataEntradaProduto_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Compras_DataEntradaProduto.Click

        ' The field is frm_Rel_Compras_Data_Entrada_Produto, and the layout label uses a slash,
        ' "Data Entrada/Produto". Only the name string has to match the field exactly.
        frm_Rel_Compras_Data_Entrada_Produto = New frm_Rel_Compras

        '-----------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Data_Entrada_Produto, "frm_Rel_Compras_Data_Entrada_Produto", "Relatório de Compras Data Entrada/Produto", "Compras", "Data Entrada/Produto", 4)
        '----------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Compras_Relatorios_Compras_Margem_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Compras_Margem.Click

        ' The margin report reuses frm_Rel_Compras. The label "Margem" and the field name are the
        ' only things in this handler that set it apart from the other purchase reports.
        frm_Rel_Compras_Margem = New frm_Rel_Compras

        '-----------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Margem, "frm_Rel_Compras_Margem", "Relatório de Compras Margem", "Compras", "Margem", 4)
        '----------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Compras_Relatorios_Compras_Fornecedor_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Compras_Fornecedor.Click

        ' Supplier layout of the purchase reports, with direction label "Compras" and the number
        ' 4.
        frm_Rel_Compras_Fornecedor = New frm_Rel_Compras

        '-----------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Fornecedor, "frm_Rel_Compras_Fornecedor", "Relatório de Compras Fornecedor", "Compras", "Fornecedor", 4)
        '----------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Compras_Relatorios_Compras_Documento_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Compras_Documento.Click

        ' Document layout of the purchase reports, built as a fresh frm_Rel_Compras in its own
        ' field.
        frm_Rel_Compras_Documento = New frm_Rel_Compras

        '-----------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Documento, "frm_Rel_Compras_Documento", "Relatório de Compras Documento", "Compras", "Documento", 4)
        '----------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Compras_Relatorios_Compras_CFOP_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Compras_CFOP.Click

        ' CFOP layout of the purchase reports. The title reads "Relatório de Compras CFOP", so
        ' purchase titles follow a different pattern from the fiscal "Relatório Fiscal de ..."
        ' titles.
        frm_Rel_Compras_CFOP = New frm_Rel_Compras

        '-----------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_CFOP, "frm_Rel_Compras_CFOP", "Relatório de Compras CFOP", "Compras", "CFOP", 4)
        '----------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Compras_Relatorios_Compras_Filial_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Compras_Filial.Click

        ' Branch layout of the purchase reports, passing 4 like the rest of this group.
        frm_Rel_Compras_Filial = New frm_Rel_Compras

        '-----------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Filial, "frm_Rel_Compras_Filial", "Relatório de Compras Filial", "Compras", "Filial", 4)
        '----------------------------------------------------------------------------------------------------------------

    End Sub
    ''' <summary>
    ''' The method and the menu item it handles are both named Grupomnu_Compras_Relatorios_Compras_,
    ''' unlike the mnu_ prefix used elsewhere. Keep that exact name in the Handles clause or the
    ''' click goes unhandled.
    ''' </summary>
    Private Sub Grupomnu_Compras_Relatorios_Compras__Click(sender As Object, e As EventArgs) Handles Grupomnu_Compras_Relatorios_Compras_.Click

        ' Group layout stored in frm_Rel_Compras_Grupo. The name string below matches the field,
        ' not the odd menu name.
        frm_Rel_Compras_Grupo = New frm_Rel_Compras

        '-----------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Grupo, "frm_Rel_Compras_Grupo", "Relatório de Compras Grupo", "Compras", "Grupo", 4)
        '----------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Compras_Relatorios_Compras_SubGrupo_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Compras_SubGrupo.Click

        ' SubGrupo layout, with the same camel-case spelling in the field, the name string and
        ' both labels.
        frm_Rel_Compras_SubGrupo = New frm_Rel_Compras

        '-----------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_SubGrupo, "frm_Rel_Compras_SubGrupo", "Relatório de Compras SubGrupo", "Compras", "SubGrupo", 4)
        '----------------------------------------------------------------------------------------------------------------

    End Sub
    Private Sub mnu_Compras_Relatorios_Compras_Impostos_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Compras_Impostos.Click

        ' Tax layout of the purchase reports. The next handler is its accounting-account variant
        ' and shares this class.
        frm_Rel_Compras_Impostos = New frm_Rel_Compras

        '-----------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Impostos, "frm_Rel_Compras_Impostos", "Relatório de Compras Impostos", "Compras", "Impostos", 4)
        '----------------------------------------------------------------------------------------------------------------

    End Sub

    Private Sub mnu_Compras_Relatorios_Compras_ImpostosContaContabil_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Compras_ImpostosContaContabil.Click

        ' Here the title says "Impostos Conta Contábil" but the layout label says "Impostos -
        ' Conta Contábil" with a hyphen. They are separate strings, so editing one does not update
        ' the other.
        frm_Rel_Compras_Impostos_Conta_Contabil = New frm_Rel_Compras

        '-----------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Impostos_Conta_Contabil, "frm_Rel_Compras_Impostos_Conta_Contabil", "Relatório de Compras Impostos Conta Contábil", "Compras", "Impostos - Conta Contábil", 4)
        '-----------------------------------------------------------------------------------------------------------------

    End Sub

    Private Sub mnu_Compras_Relatorios_Solicitacao_Produto_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Relatorios_Solicitacao_Produto.Click

        ' Still a frm_Rel_Compras passing 4, but the direction label is "Solicitação" instead of
        ' "Compras", and the title drops "de Compras". Only these strings distinguish a request
        ' report from a purchase report in this call.
        frm_Rel_Compras_Solicitacao_Produto = New frm_Rel_Compras

        '-----------------------------------------------------------------------------------------------------------------
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Solicitacao_Produto, "frm_Rel_Compras_Solicitacao_Produto", "Relatório de Solicitação Produto", "Solicitação", "Produto", 4)
        '-----------------------------------------------------------------------------------------------------------------

    End Sub

#End Region

End Class
