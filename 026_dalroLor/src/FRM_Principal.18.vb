' Handles menu and toolbar clicks on the main window, opening each screen as an MDI child through
' CentraMDIFilho. Report entries first create a fresh report form, then pass it to
' CentraMDIFilho_Relatorio with its variable name, a title and two captions. The service-order,
' order and pre-sale buttons first read a setting for the current company and branch
' (Codigo_Empresa, Codigo_Filial), which picks between variants of the screen. Get_Codigo_Revenda
' reads the company's CNPJ/CPF, looks up a personalization row by it through an ADODB recordset on
' CnBanco, and transforms the stored reseller code. Guarded methods send failures to Trata_Erros,
' tagged with the failing method's name.
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports Mivorio.Empresarial.IntegracaoDUIMP
Imports Mivorio.Empresarial.TalsaRo
Imports calviFen.IntegracaoContabil
Imports nMivorio.Feed
Imports nMivorio.ServicosBancarios

Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both the service-order button and btnPraticagemManobras run this handler, so both open the
    ''' same screen chosen by NR_TELA_ORDEM_SERVICO_ABRIR. On every path, txt_Codigo gets focus and
    ''' frm_Chamou is set to the name of the very form then passed to CentraMDIFilho. A setting of 1
    ''' picks the simplified form. Any other number, or a blank or non-numeric result, opens the
    ''' full form.
    ''' </summary>
    Private Sub btn_OS_Click(sender As System.Object, e As System.EventArgs) Handles btn_OS.Click, btnPraticagemManobras.Click

        Try

            ' The wait message is written before the lookup, so the user sees it while the
            ' configuration query runs.
            st_Status.Text = "Aguarde... Verificando Tela de Ordem Serviço Padrão."
            ' DoEvents lets the status bar repaint with the new text before the synchronous
            ' database read blocks the UI thread.
            Application.DoEvents()

            ' Nr_Empresa receives the NR_TELA_ORDEM_SERVICO_ABRIR value from
            ' TBL_CONFIGURACOES_ORDEM_SERVICO. The row is chosen by a where clause built by
            ' concatenating the current company and branch codes.
            Dim Nr_Empresa As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_TELA_ORDEM_SERVICO_ABRIR", "TBL_CONFIGURACOES_ORDEM_SERVICO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

            ' IsNumeric guards the numeric Select Case below. A textual value such as "abc"
            ' compared against Case 0 would raise a conversion error, but here it skips to the
            ' Else branch instead.
            If IsNumeric(Nr_Empresa) Then
                ' The string is compared to numeric cases, so "0" and "00" both match Case 0. A
                ' numeric value other than 0 or 1 opens the full screen, as Case 0 does.
                Select Case Nr_Empresa
                    Case 0
                        frm_Ordem_Servico.txt_Codigo.Focus()
                        ' frm_Chamou always names the same form that CentraMDIFilho opens on the
                        ' next line, so the two must be changed together.
                        frm_Chamou = "frm_Ordem_Servico"
                        CentraMDIFilho(Me, frm_Ordem_Servico, 1)
                    Case 1
                        frm_Ordem_Servico_Simplificado.txt_Codigo.Focus()
                        frm_Chamou = "frm_Ordem_Servico_Simplificado"
                        CentraMDIFilho(Me, frm_Ordem_Servico_Simplificado, 1)
                    Case Else
                        frm_Ordem_Servico.txt_Codigo.Focus()
                        frm_Chamou = "frm_Ordem_Servico"
                        CentraMDIFilho(Me, frm_Ordem_Servico, 1)
                End Select
            Else
                ' A blank or non-numeric setting gives the same result as Case 0. Here frm_Chamou
                ' is assigned before the focus call rather than after; both still precede
                ' CentraMDIFilho.
                frm_Chamou = "frm_Ordem_Servico"
                frm_Ordem_Servico.txt_Codigo.Focus()
                CentraMDIFilho(Me, frm_Ordem_Servico, 1)
            End If

        Catch ex As Exception
            ' GetCurrentMethod.Name yields the enclosing method's name (btn_OS_Click here), so the
            ' message handed to Trata_Erros records which handler failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Chooses the order screen from NR_TELA_PEDIDO_PENDENTE_ABRIR in TBL_CONFIGURACOES_PEDIDOS for
    ''' the current company and branch. 0 opens frm_Pedidos, 1 opens frm_Pedidos_Balcao and 2 opens
    ''' frm_Pedidos_Rapido.
    ''' </summary>
    Private Sub btn_Pedido_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pedido.Click

        Try

            st_Status.Text = "Aguarde... Verificando Tela de Pedido Padrão."
            Application.DoEvents()

            Dim Nr_Empresa As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_TELA_PEDIDO_PENDENTE_ABRIR", "TBL_CONFIGURACOES_PEDIDOS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

            ' The same IsNumeric guard as the service-order handler: a non-numeric value never
            ' reaches the numeric comparisons.
            If IsNumeric(Nr_Empresa) Then
                ' This Select Case has no Case Else. A numeric value outside 0 to 2, for example
                ' "3", matches nothing, and the handler ends without opening a screen. Unlike the
                ' service-order handler, frm_Chamou is not touched here.
                Select Case Nr_Empresa
                    Case 0
                        CentraMDIFilho(Me, frm_Pedidos, 1)
                    Case 1
                        CentraMDIFilho(Me, frm_Pedidos_Balcao, 1)
                    Case 2
                        CentraMDIFilho(Me, frm_Pedidos_Rapido, 1)
                End Select
            Else
                ' A blank or non-numeric setting defaults to frm_Pedidos, the same screen as value
                ' 0.
                CentraMDIFilho(Me, frm_Pedidos, 1)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Every purchasing entry in this file passes 4 as the last CentraMDIFilho argument. Billing,
    ''' order and service screens pass 1, finance 2, stock 3, accounting 6 and the NF-e file screen
    ''' 7, so a new entry should follow its group's value.
    ''' </summary>
    Private Sub btn_Cotacao_Compra_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cotacao_Compra.Click
        CentraMDIFilho(Me, frm_Compras_Cotacao, 4)
    End Sub

    ''' <summary>
    ''' Purchase orders use the same group value 4 as the quotation screen above.
    ''' </summary>
    Private Sub btn_Ordem_Compra_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ordem_Compra.Click
        CentraMDIFilho(Me, frm_Compras_Ordem_Compra, 4)
    End Sub

    ''' <summary>
    ''' Materials screen in the stock group, hence 3.
    ''' </summary>
    Private Sub GênerosToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles GênerosToolStripMenuItem.Click
        CentraMDIFilho(Me, frm_Materiais_Genero, 3)
    End Sub

    ''' <summary>
    ''' Opens the collective printing screen for production orders under the stock group (3).
    ''' </summary>
    Private Sub mnu_Estoque_Industria_Ordem_Producao_Impressao_Coletiva_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Industria_Ordem_Producao_Impressao_Coletiva.Click
        CentraMDIFilho(Me, frm_Ordem_Producao_Impressao_Coletiva, 3)
    End Sub

    ''' <summary>
    ''' Load assembly and route registration both belong to the billing group and pass 1.
    ''' </summary>
    Private Sub mnu_Faturamento_Cargas_Rotas_Montagem_Cargas_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Cargas_Rotas_Montagem_Cargas.Click
        CentraMDIFilho(Me, frm_Montagem_Cargas, 1)
    End Sub

    Private Sub mnu_Faturamento_Cargas_Rotas_Cadastro_Rotas_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Cargas_Rotas_Cadastro_Rotas.Click
        CentraMDIFilho(Me, frm_Rotas, 1)
    End Sub

    Private Sub mnu_Estoque_Relatorios_Requisicoes_Funcionario_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_Requisicoes_Funcionario.Click
        ' A new frm_Rel_Materiais is assigned on every click, so each opening starts from a fresh
        ' instance instead of whatever frm_Rel_Materiais_Requisicoes_Funcionario held before.
        frm_Rel_Materiais_Requisicoes_Funcionario = New frm_Rel_Materiais
        ' Several report variables share the frm_Rel_Materiais class. The only things that tell
        ' this report apart are the name string (a copy of the variable's name), the title and the
        ' two captions "Requisições" and "Funcionário".
        CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Requisicoes_Funcionario, "frm_Rel_Materiais_Requisicoes_Funcionario", "Relatório de Requisições por Funcionário", "Requisições", "Funcionário", 3)
    End Sub

    Private Sub mnu_Estoque_Relatorios_Requisicoes_Status_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_Requisicoes_Status.Click
        ' Same class and pattern as the previous handler. Only the stored variable, the name
        ' string and the caption "Status" differ.
        frm_Rel_Materiais_Requisicoes_Status = New frm_Rel_Materiais
        CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Requisicoes_Status, "frm_Rel_Materiais_Requisicoes_Status", "Relatório de Requisições por Status", "Requisições", "Status", 3)
    End Sub

    Private Sub mnu_NFE_Disponibilizar_Arquivos_OnLine_Click(sender As System.Object, e As System.EventArgs) Handles mnu_NFE_Disponibilizar_Arquivos_OnLine.Click
        ' The NF-e XML storage screen is the only entry here that passes 7.
        CentraMDIFilho(Me, frm_NFe_Armazena_XML, 7)
    End Sub

    Private Sub mnu_Financeiro_Cadastros_Portador_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Cadastros_Portador.Click
        ' Finance registration screen, so group 2.
        CentraMDIFilho(Me, frm_Financeiro_Portador, 2)
    End Sub

    Private Sub mnu_Estoque_Relatorios_Cadastros_Material_Fornecedor_Detalhamento_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_Cadastros_Material_Fornecedor_Detalhamento.Click
        ' Another frm_Rel_Materiais report. The name string passed below must match this
        ' variable's name exactly, as in the other report handlers.
        frm_Rel_Materiais_Cadastros_Material_Fornecedor_Detalhamento = New frm_Rel_Materiais
        CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Cadastros_Material_Fornecedor_Detalhamento, "frm_Rel_Materiais_Cadastros_Material_Fornecedor_Detalhamento", "Relatório de Cadastro de Materiais por Fornecedor Detalhamento", "Cadastros", "Material - Fornecedor Detalhado", 3)
    End Sub

    Private Sub mnu_Financeiro_Relatorios_Adiantamentos_Entidade_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_Adiantamentos_Entidade.Click
        ' Finance reports are built on frm_Rel_Financeiro and pass 2 as the last argument.
        frm_Rel_Financeiro_Adiantamentos_Entidade = New frm_Rel_Financeiro
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Adiantamentos_Entidade, "frm_Rel_Financeiro_Adiantamentos_Entidade", "Relatório de Adiantamento por Entidade", "Adiantamentos", "Entidade", 2)
    End Sub

    ''' <summary>
    ''' The method name differs from the menu item it handles,
    ''' mnu_Financeiro_Arquivos_Exportar_Serasa, so search by the Handles clause when tracing it.
    ''' </summary>
    Private Sub mnu_Arquivos_Exportar_Serasa_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Arquivos_Exportar_Serasa.Click
        ' Export screens are opened through Get_Exportacao_Arquivos, by a form-name string plus a
        ' flag, instead of through CentraMDIFilho.
        Get_Exportacao_Arquivos("frm_Exportar_SERASA", True)
    End Sub

    Private Sub mnu_Compras_Relatorios_Compras_Peso_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Compras_Relatorios_Compras_Peso.Click
        ' Purchase reports share the frm_Rel_Compras class and the group value 4. Here "Peso" is
        ' the caption that separates this report from its siblings.
        frm_Rel_Compras_Peso = New frm_Rel_Compras
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Peso, "frm_Rel_Compras_Peso", "Relatório de Compras por Peso", "Compras", "Peso", 4)
    End Sub

    Private Sub mnu_Compras_Relatorios_Compras_Tipo_Item_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Compras_Relatorios_Compras_Tipo_Item.Click
        ' Same frm_Rel_Compras pattern, with "Tipo Item" as the second caption.
        frm_Rel_Compras_Tipo_Item = New frm_Rel_Compras
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Tipo_Item, "frm_Rel_Compras_Tipo_Item", "Relatório de Compras por Tipo Item", "Compras", "Tipo Item", 4)
    End Sub

    Private Sub mnu_Faturamento_OS_Agrupamento_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_OS_Agrupamento.Click
        ' Service-order grouping sits with the billing screens and passes 1.
        CentraMDIFilho(Me, frm_Ordem_Servico_Agrupamento, 1)
    End Sub

    Private Sub mnu_Estoque_Requisicoes_Emissao_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Requisicoes_Emissao.Click
        ' Requisition issue and requisition settings both open stock-group screens with 3.
        CentraMDIFilho(Me, frm_Requisicao, 3)
    End Sub

    Private Sub mnu_Estoque_Requisicoes_Configuracoes_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Requisicoes_Configuracoes.Click
        CentraMDIFilho(Me, frm_Requisicao_Configuracoes, 3)
    End Sub

    Private Sub mnu_Estoque_Cadastros_Tabela_Consumo_Ficha_Tecnica_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Cadastros_Tabela_Consumo_Ficha_Tecnica.Click
        ' Consumption-table screen for technical sheets, stock group 3.
        CentraMDIFilho(Me, frm_Materiais_Ficha_Tecnica_Tabela_Consumo, 3)
    End Sub

    ''' <summary>
    ''' The five contract entries (frm_Contratos_Gestao and its fixed-value, variable-value, invoice
    ''' and index screens) all pass the billing group value 1.
    ''' </summary>
    Private Sub mnu_Faturamento_Contratos_Cadastro_Contratos_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Contratos_Cadastro_Contratos.Click
        CentraMDIFilho(Me, frm_Contratos_Gestao, 1)
    End Sub

    Private Sub mnu_Faturamento_Contratos_Valores_Fixos_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Contratos_Valores_Fixos.Click
        CentraMDIFilho(Me, frm_Contratos_Gestao_Valores_Fixos, 1)
    End Sub

    Private Sub mnu_Faturamento_Contratos_Valores_Variaveis_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Contratos_Valores_Variaveis.Click
        CentraMDIFilho(Me, frm_Contratos_Gestao_Valores_Variaveis, 1)
    End Sub

    Private Sub mnu_Faturamento_Contratos_GerarNF_Servico_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Contratos_GerarNF_Servico.Click
        ' Invoice generation for contracts opens as an ordinary MDI child, like the other contract
        ' screens.
        CentraMDIFilho(Me, frm_Contratos_Gestao_Gerar_Nota_Fiscal, 1)
    End Sub

    Private Sub mnu_Faturamento_Contratos_Indices_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Contratos_Indices.Click
        CentraMDIFilho(Me, frm_Contratos_Gestao_Indices, 1)
    End Sub

    Private Sub mnu_Contabilidade_Relatorios_Fiscais_Saidas_Policia_Civil_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Contabilidade_Relatorios_Fiscais_Saidas_Policia_Civil.Click
        ' Fiscal reports use frm_Rel_Fiscal and the accounting group value 6.
        frm_Rel_Fiscal_Saidas_Policia_Civil = New frm_Rel_Fiscal
        CentraMDIFilho_Relatorio(Me, frm_Rel_Fiscal_Saidas_Policia_Civil, "frm_Rel_Fiscal_Saidas_Policia_Civil", "Relatório Fiscal de Saídas - Polícia Civil", "Saidas", "Polícia Civil", 6)
    End Sub

    ''' <summary>
    ''' Reads the company's CNPJ/CPF from TBL_EMPRESAS, then the matching row of
    ''' TBL_CONFIGURACOES_PERSONALIZACAO, filling Revenda with the last three characters of the
    ''' transformed code and Nome_Revenda with DS_REVENDA. Any error, including a DBNull field, goes
    ''' to Trata_Erros. In that case the locals keep their empty initial values.
    ''' </summary>
    Private Sub Get_Codigo_Revenda()

        Try

            st_Status.Text = "Aguarde... Buscando Dados da Empresa."
            Application.DoEvents()

            ' The CNPJ/CPF is read by company only, with no branch filter, and is used below as a
            ' quoted string key.
            Dim Cnpj_Empresa As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_CNPJCPF", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "")
            ' Chave supplies clsCrypto, which turns the stored CD_REVENDA_MIVORIO value into the
            ' text trimmed below.
            Dim Chave As New Cryptografia
            Dim Revenda As String = String.Empty
            Dim Nome_Revenda As String = String.Empty

            st_Status.Text = "Aguarde... Verificando Personalização - Chamados Técnicos."
            Application.DoEvents()

            ' The recordset runs on the shared connection CnBanco and is closed in the inner
            ' Finally, whether or not reading its fields throws.
            Dim Rst_Personalizacao As New ADODB.Recordset
            Dim Sql As String = ""

            With Rst_Personalizacao
                .ActiveConnection = CnBanco
                ' 3 selects an ADO client-side cursor, under which RecordCount reports the real
                ' number of rows. Under a server-side cursor it can be -1, and the > 0 test below
                ' would then skip the data.
                .CursorLocation = 3
                ' Single quotes in the CNPJ are doubled so the value stays inside the SQL literal;
                ' for example 12'3 becomes '12''3'.
                Sql = "SELECT CD_REVENDA_MIVORIO, DS_REVENDA FROM DBO.TBL_CONFIGURACOES_PERSONALIZACAO WHERE NR_CNPJCPF = '" & Replace(Cnpj_Empresa, "'", "''") & "'"

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Personalizacao, Sql)
                Sql = String.Empty

                Try
                    ' Only the current (first) row is read, even if several personalization rows
                    ' share the same CNPJ/CPF.
                    If .RecordCount > 0 Then
                        ' Strings.Right keeps the last three characters of clsCrypto's result:
                        ' "ABCDE" gives "CDE", and a result shorter than three characters is kept
                        ' whole. CStr on a DBNull field throws, and the outer Catch reports it.
                        Revenda = Strings.Right(Chave.clsCrypto(CStr(.Fields("CD_REVENDA_MIVORIO").Value), False), 3)
                        Nome_Revenda = CStr(.Fields("DS_REVENDA").Value)
                    End If

                Finally
                    ' Fecha o Objeto Recordset
                    If .State = 1 Then .Close()
                End Try
            End With

            ' Reached only when nothing was thrown. On an error, the Finally has already closed
            ' the recordset and control passes straight to the Catch.
            Rst_Personalizacao = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the technical-call screen with 99 as the last argument, inside its own Try. The method
    ''' has no Handles clause, so it runs only when attached to an event with AddHandler.
    ''' </summary>
    Private Sub mnu_Ajuda_Chamados_Tecnicos_Click(sender As System.Object, e As System.EventArgs)

        Try
            CentraMDIFilho(Me, frm_Chamada_Tecnica, 99)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub mnu_Compras_Relatorios_OrdemDeCompra_Prazo_Entrega_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Compras_Relatorios_OrdemDeCompra_Prazo_Entrega.Click
        ' Delivery-deadline and expected-date purchase-order reports both use frm_Rel_Compras with
        ' "Ordem de Compra" as the first caption. They are told apart by the second caption.
        frm_Rel_Compras_Ordem_de_Compra_Prazo_Entrega = New frm_Rel_Compras
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Ordem_de_Compra_Prazo_Entrega, "frm_Rel_Compras_Ordem_de_Compra_Prazo_Entrega", "Relatório de Ordem de Compra por Prazo de Entrega", "Ordem de Compra", "Prazo de Entrega", 4)
    End Sub

    Private Sub mnu_Compras_Relatorios_OrdemDeCompra_Data_Prevista_Entrega_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Compras_Relatorios_OrdemDeCompra_Data_Prevista_Entrega.Click
        frm_Rel_Compras_Ordem_de_Compra_Data_Prevista = New frm_Rel_Compras
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Ordem_de_Compra_Data_Prevista, "frm_Rel_Compras_Ordem_de_Compra_Data_Prevista", "Relatório de Ordem de Compra por Data Prevista de Entrega", "Ordem de Compra", "Data Prevista", 4)
    End Sub

    Private Sub mnu_Financeiro_Relatorios_ContasAReceber_Carteira_Parcela_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_ContasAReceber_Carteira_Parcela.Click
        ' Receivables report on frm_Rel_Financeiro. The Modelo2 handler below uses the same class
        ' and differs only in its variable, name string, title and caption.
        frm_Rel_Financeiro_Contas_Receber_Carteira_Parcela = New frm_Rel_Financeiro
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Receber_Carteira_Parcela, "frm_Rel_Financeiro_Contas_Receber_Carteira_Parcela", "Relatório de Contas a Receber por Carteira Parcela", "Contas a Receber", "Carteira Parc.", 2)
    End Sub

    Private Sub mnu_Financeiro_Relatorios_ContasAReceber_Carteira_Parcela_Modelo2_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_ContasAReceber_Carteira_Parcela_Modelo2.Click
        ' The Modelo2 variant gets its own variable, so it can be open at the same time as the
        ' first model.
        frm_Rel_Financeiro_Contas_Receber_Carteira_Parcela_Modelo2 = New frm_Rel_Financeiro
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Contas_Receber_Carteira_Parcela_Modelo2, "frm_Rel_Financeiro_Contas_Receber_Carteira_Parcela_Modelo2", "Relatório de Contas a Receber por Carteira Parcela Modelo 2", "Contas a Receber", "Carteira Parc. Mod2", 2)
    End Sub

    ''' <summary>
    ''' Picks the pre-sale screen from NR_TELA_PREVENDA_ABRIR in TBL_CONFIGURACOES_PDV_PRE_VENDA: 0
    ''' opens frm_Pre_Venda and 1 opens frm_Pre_Venda_Simplificado.
    ''' </summary>
    Private Sub btn_Pre_Venda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pre_Venda.Click

        Try

            st_Status.Text = "Aguarde... Verificando Tela de Pré Venda Padrão."
            Application.DoEvents()

            Dim Nr_Empresa As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_TELA_PREVENDA_ABRIR", "TBL_CONFIGURACOES_PDV_PRE_VENDA", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

            If IsNumeric(Nr_Empresa) Then
                ' With no Case Else, a numeric setting such as 2 opens nothing. A blank or
                ' non-numeric setting falls to frm_Pre_Venda below.
                Select Case Nr_Empresa
                    Case 0
                        CentraMDIFilho(Me, frm_Pre_Venda, 1)
                    Case 1
                        CentraMDIFilho(Me, frm_Pre_Venda_Simplificado, 1)
                End Select
            Else
                CentraMDIFilho(Me, frm_Pre_Venda, 1)
            End If


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub mnu_Contabilidade_Relatorios_Contabeis_Custos_CentroDeCustos_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Contabilidade_Relatorios_Contabeis_Custos_CentroDeCustos.Click
        ' The cost reports all create a new frm_Rel_Contabil, pass "Custos" as the first caption
        ' and use group 6. There are four base reports, a MOD2 variant of each, and the
        ' budgeted-versus-actual map.
        frm_Rel_Contabil_Custos_Centro_Custos = New frm_Rel_Contabil
        CentraMDIFilho_Relatorio(Me, frm_Rel_Contabil_Custos_Centro_Custos, "frm_Rel_Contabil_Custos_Centro_Custos", "Relatório de Custos por Centro de Custo", "Custos", "Centro de Custos", 6)
    End Sub

    Private Sub mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial.Click
        frm_Rel_Contabil_Custos_Conta_Gerencial = New frm_Rel_Contabil
        CentraMDIFilho_Relatorio(Me, frm_Rel_Contabil_Custos_Conta_Gerencial, "frm_Rel_Contabil_Custos_Conta_Gerencial", "Relatório de Custos Conta Gerencial", "Custos", "Conta Gerencial", 6)
    End Sub

    Private Sub mnu_Contabilidade_Relatorios_Contabeis_Custos_MapaGerencial_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Contabilidade_Relatorios_Contabeis_Custos_MapaGerencial.Click
        frm_Rel_Contabil_Custos_Mapa_Gerencial = New frm_Rel_Contabil
        CentraMDIFilho_Relatorio(Me, frm_Rel_Contabil_Custos_Mapa_Gerencial, "frm_Rel_Contabil_Custos_Mapa_Gerencial", "Relatório de Custos Mapa Gerencial", "Custos", "Mapa Gerencial", 6)
    End Sub

    Private Sub mnu_Contabilidade_Relatorios_Contabeis_Custos_Classificacao_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Contabilidade_Relatorios_Contabeis_Custos_Classificacao.Click
        frm_Rel_Contabil_Custos_Centro_Classificacao = New frm_Rel_Contabil
        CentraMDIFilho_Relatorio(Me, frm_Rel_Contabil_Custos_Centro_Classificacao, "frm_Rel_Contabil_Custos_Centro_Classificacao", "Relatório de Custos Centro por Classificação", "Custos", "Classificação", 6)
    End Sub

    Private Sub mnu_Contabilidade_Relatorios_Contabeis_Custos_Centro_Custos_MOD2_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Contabilidade_Relatorios_Contabeis_Custos_Centro_Custos_MOD2.Click
        ' Each MOD2 variant reuses the frm_Rel_Contabil class and differs from its base report
        ' only in its variable, name string, title and a caption ending in "Mod2".
        frm_Rel_Contabil_Custos_Centro_Custos_MOD2 = New frm_Rel_Contabil
        CentraMDIFilho_Relatorio(Me, frm_Rel_Contabil_Custos_Centro_Custos_MOD2, "frm_Rel_Contabil_Custos_Centro_Custos_MOD2", "Relatório de Custos por Centro de Custo - Modelo 2", "Custos", "Centro de Custos Mod2", 6)
    End Sub

    Private Sub mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial_MOD2_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Contabilidade_Relatorios_Contabeis_Custos_ContaGerencial_MOD2.Click
        frm_Rel_Contabil_Custos_Conta_Gerencial_MOD2 = New frm_Rel_Contabil
        CentraMDIFilho_Relatorio(Me, frm_Rel_Contabil_Custos_Conta_Gerencial_MOD2, "frm_Rel_Contabil_Custos_Conta_Gerencial_MOD2", "Relatório de Custos Conta Gerencial - Modelo 2", "Custos", "Conta Gerencial Mod2", 6)
    End Sub

    Private Sub mnu_Contabilidade_Relatorios_Contabeis_Custos_MapaGerencial_MOD2_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Contabilidade_Relatorios_Contabeis_Custos_MapaGerencial_MOD2.Click
        frm_Rel_Contabil_Custos_Mapa_Gerencial_MOD2 = New frm_Rel_Contabil
        CentraMDIFilho_Relatorio(Me, frm_Rel_Contabil_Custos_Mapa_Gerencial_MOD2, "frm_Rel_Contabil_Custos_Mapa_Gerencial_MOD2", "Relatório de Custos Mapa Gerencial - Modelo 2", "Custos", "Mapa Gerencial Mod2", 6)
    End Sub

    Private Sub MapaOrçadoXRealizadoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MapaOrçadoXRealizadoToolStripMenuItem.Click
        ' The handler keeps the designer's default method name, but the report follows the same
        ' pattern as the other cost reports, with caption "Orçado Realizado".
        frm_Rel_Contabil_Custos_Orcado_Versus_Realizado = New frm_Rel_Contabil
        CentraMDIFilho_Relatorio(Me, frm_Rel_Contabil_Custos_Orcado_Versus_Realizado, "frm_Rel_Contabil_Custos_Orcado_Versus_Realizado", "Relatório de Mapa Orçado x Realizado", "Custos", "Orçado Realizado", 6)
    End Sub

    Private Sub mnu_Contabilidade_Relatorios_Contabeis_Custos_Classificacao_MOD2_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Contabilidade_Relatorios_Contabeis_Custos_Classificacao_MOD2.Click
        frm_Rel_Contabil_Custos_Centro_Classificacao_MOD2 = New frm_Rel_Contabil
        CentraMDIFilho_Relatorio(Me, frm_Rel_Contabil_Custos_Centro_Classificacao_MOD2, "frm_Rel_Contabil_Custos_Centro_Classificacao_MOD2", "Relatório de Custos Centro por Classificação - Modelo 2", "Custos", "Classificação Mod2", 6)
    End Sub

    Private Sub mnu_Ajuda_Sobre_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Ajuda_Sobre.Click
        ' ShowDialog opens the about box modally and blocks the main window until it closes,
        ' unlike the MDI child screens opened in the rest of this file.
        frm_Sobre.ShowDialog()
    End Sub

    Private Sub mnu_Estoque_Relatorios_Fracionamento_Producao_Conferencia_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Relatorios_Fracionamento_Producao_Conferencia.Click
        ' Fractioning check report on frm_Rel_Materiais in the stock group (3). The fractioning
        ' settings screen below uses the same group value.
        frm_Rel_Materiais_Fracionamento_Conferencia = New frm_Rel_Materiais
        CentraMDIFilho_Relatorio(Me, frm_Rel_Materiais_Fracionamento_Conferencia, "frm_Rel_Materiais_Fracionamento_Conferencia", "Relatório de Fracionamento - Conferência", "Fracionamento", "Conferência", 3)
    End Sub

    Private Sub mnu_Estoque_Industria_Fracionamento_Producao_Configuracoes_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Industria_Fracionamento_Producao_Configuracoes.Click
        CentraMDIFilho(Me, frm_Fracionamento_Configuracoes, 3)
    End Sub

    Private Sub mnu_Compras_Relatorios_Compras_Comparativo_Copmras_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Compras_Relatorios_Compras_Comparativo_Copmras.Click
        ' The handler and menu item names contain "Copmras" as written, so any rename must update
        ' the Handles clause and the designer together.
        frm_Rel_Compras_Comparativo = New frm_Rel_Compras
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Comparativo, "frm_Rel_Compras_Comparativo", "Relatório de Compras - Comparativo de Compras", "Compras", "Comparativo", 4)
    End Sub

    Private Sub mnu_Compras_Solicitacao_Pendente_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Compras_Solicitacao_Pendente.Click
        ' Pending purchase requests open in a search screen rather than an editing form, still
        ' with group 4.
        CentraMDIFilho(Me, frm_Busca_Compras_Solicitacoes_Pendentes, 4)
    End Sub

    Private Sub mnu_Faturamento_Conferencia_Entrega_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Conferencia_Entrega.Click
        ' Delivery check for invoices and, two handlers below, for PDV sales, both in the billing
        ' group (1).
        CentraMDIFilho(Me, frm_Notas_Faturamento_Conferencia_Entrega, 1)
    End Sub

    Private Sub mnu_Financeiro_Relatorios_Recebimentos_Regiao_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_Recebimentos_Regiao.Click
        frm_Rel_Financeiro_Recebimentos_Regiao = New frm_Rel_Financeiro
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Recebimentos_Regiao, "frm_Rel_Financeiro_Recebimentos_Regiao", "Relatório de Recebimentos por Região", "Recebimentos", "Região", 2)
    End Sub

    Private Sub mnu_Compras_Relatorios_Compras_Centro_Custo_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Compras_Relatorios_Compras_Centro_Custo.Click
        ' Purchases by cost center, another frm_Rel_Compras report with group 4.
        frm_Rel_Compras_Centro_Custo = New frm_Rel_Compras
        CentraMDIFilho_Relatorio(Me, frm_Rel_Compras_Centro_Custo, "frm_Rel_Compras_Centro_Custo", "Relatório de Compras por Centro de Custo", "Compras", "Centro de Custo", 4)
    End Sub

    Private Sub mnu_Estoque_Industria_Ordem_Producao_Configuracoes_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Industria_Ordem_Producao_Configuracoes.Click
        CentraMDIFilho(Me, frm_Ordem_Producao_Configuracoes, 3)
    End Sub

    Private Sub mnu_Arquivos_Exportar_NF_Paulista_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Arquivos_Exportar_NF_Paulista.Click
        ' Like the SERASA export, this goes through Get_Exportacao_Arquivos with a form-name
        ' string and True.
        Get_Exportacao_Arquivos("frm_Exportar_Nota_Paulista", True)
    End Sub

    Private Sub mnu_Estoque_Simulador_Venda_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_Simulador_Venda.Click
        ' Sales simulator, opened under the stock group (3).
        CentraMDIFilho(Me, frm_Simulador_Venda, 3)
    End Sub

    Private Sub mnu_Faturamento_Conferencia_Entrega_PDV_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Conferencia_Entrega_PDV.Click
        CentraMDIFilho(Me, frm_PDV_Conferencia_Entrega, 1)
    End Sub

    Private Sub mnu_Financeiro_Relatorios_Projecoes_Previsto_Realizado_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Financeiro_Relatorios_Projecoes_Previsto_Realizado.Click
        ' Finance projection report comparing planned and actual figures, group 2.
        frm_Rel_Financeiro_Projecoes_Previsto_Realizado = New frm_Rel_Financeiro
        CentraMDIFilho_Relatorio(Me, frm_Rel_Financeiro_Projecoes_Previsto_Realizado, "frm_Rel_Financeiro_Projecoes_Previsto_Realizado", "Relatório de Projeções - Previsto x Realizado", "Projeções", "Previsto x Realizado", 2)
    End Sub

    Private Sub mnu_Faturamento_Orcamentos_Simplificado_Emissao_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Faturamento_Orcamentos_Simplificado_Emissao.Click
        ' Simplified budget issue opens frm_Orcamentos_Balcao in the billing group.
        CentraMDIFilho(Me, frm_Orcamentos_Balcao, 1)
    End Sub

    Private Sub mnu_Compras_Solicitacao_Transferencias_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Compras_Solicitacao_Transferencias.Click
        ' Transfer requests and pending transfer requests both open purchasing screens with 4.
        CentraMDIFilho(Me, frm_Compras_Solicitacao_Transferencias, 4)
    End Sub

    Private Sub mnu_Compras_Solicitacao_Transferencias_Pendentes_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Compras_Solicitacao_Transferencias_Pendentes.Click
        CentraMDIFilho(Me, frm_Busca_Compras_Solicitacoes_Transferencias_Pendentes, 4)
    End Sub

    Private Sub mnu_Estoque_ProdutosEmPromocao_Nome_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estoque_ProdutosEmPromocao_Nome.Click
        ' Products on promotion by name, stock group 3.
        CentraMDIFilho(Me, frm_Materiais_Promocao_Nome, 3)
    End Sub

End Class
