' Centra_Relatorio loads a Crystal Reports layout, points its tables and subreports at the
' reporting database, fills formula fields chosen by the caller name held in the shared variables
' frm_Chamou and frm_Chamou_Relatorio, and shows the result in a frm_Relatorio_Padrao preview.
' After display it exports PDF copies under the application directory and can send the report
' straight to a printer, keeping a per-note printed flag in the database. It then runs
' caller-specific follow-ups that prepare DANFE, NFS-e, boleto and e-mail files. The caller must
' set module state before the call (frm_Chamou, Ds_Formula_Relatorio, Nr_Zoom, Imp_Destino,
' Sessao_ID and the date and option fields on frm_Principal), and on normal completion the two
' caller names are cleared. The ReportDocument lives as long as its preview: the Finally block
' releases it at once when no preview is visible, or from the preview's Disposed event otherwise.
Imports System.Data.SqlClient
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports GrupoMivorio.Classes.Adiantamentos_PorFornecedor
Imports GrupoMivorio.Classes.Classificacao_Financeira
Imports GrupoMivorio.Classes.Contas_Pagar
Imports GrupoMivorio.Classes.Contas_Receber
Imports GrupoMivorio.Classes.Servicos
Imports jalneMex

Partial Module Procedures

    ''' <summary>
    ''' Ds_Relatorio names the layout passed to Configura_Relatorio and is stored in the form Tag.
    ''' Ds_Titulo becomes the window caption, and Ds_Titulo_Relatorio becomes the Titulo_Relatorio
    ''' formula. Opcoes carries the display, modal, rapid-print, export-block and e-mail choices,
    ''' and a default Opcoes_Relatorio replaces it when it is omitted. A non-empty ReportName
    ''' replaces the session PDF name with that exact path. Cod_Lancamento is embedded in boleto
    ''' file names and handed to SalvarBoletoBancoDados.
    ''' </summary>
    Public Sub Centra_Relatorio(Ds_Relatorio As String, Ds_Titulo As String, Ds_Titulo_Relatorio As String, Optional Opcoes As Opcoes_Relatorio = Nothing, Optional ReportName As String = "", Optional Cod_Lancamento As Integer = 0)
        ' Stays Nothing until the preview form is built. This lets the Finally block tell an early
        ' exit, or an error before construction, apart from a created form, and decide whether the
        ' document can be disposed immediately.
        Dim frm_Relatorio As frm_Relatorio_Padrao = Nothing
        ' The document is created before the Try so the Finally block can close and dispose it,
        ' including on the early Exit Sub paths, unless an open preview still shows it.
        Dim CrystalReportDocument As New ReportDocument

        ' Any exception in this block goes to Trata_Erros with this method's name and is not
        ' rethrown. The caller gets no failure signal beyond that message, and the status label
        ' keeps whatever stage text it last showed.
        Try
            ' An omitted Opcoes is replaced here, so every later read of its flags
            ' (X_Configura_Relatorio, X_Modal, X_Impressao_Rapida, X_Exibir_Relatorio and the
            ' rest) works on a real instance with its default values.
            If Opcoes Is Nothing Then
                Opcoes = New Opcoes_Relatorio
            End If
            ' The status label text changes at each stage. Application.DoEvents after each change
            ' lets the label repaint before the next blocking step, because all of this work runs
            ' on the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Executando Relatório."
            Application.DoEvents()

            ' Mid(...,1,8) takes the first eight characters, so a caller such as "frm_Rel_Fiscal"
            ' matches "frm_Rel_". When frm_Principal also holds a non-blank Ds_Nome_Relatorio,
            ' that name replaces the layout that was passed in. Every other caller keeps its own
            ' Ds_Relatorio.
            If Mid(frm_Chamou_Relatorio, 1, 8) = "frm_Rel_" AndAlso Trim(frm_Principal.Ds_Nome_Relatorio) <> "" Then
                Ds_Relatorio = frm_Principal.Ds_Nome_Relatorio
            End If

            ' Nr_Zoom is kept as text. A blank or non-numeric value is reset to "120" here, so the
            ' CInt conversion used when zooming the viewer does not fail on it.
            If Not IsNumeric(Nr_Zoom) Then Nr_Zoom = "120"

            ' Configura_Relatorio resolves the layout file path from the print style and report
            ' name. An empty result counts as cancellation only when the options ask for style
            ' configuration; otherwise the empty path is still assigned to the document below.
            Dim Caminho_Relatorio As String = Configura_Relatorio(Imp_Estilo, Ds_Relatorio)

            'SETAR ESTILO RELATORIO RAPIDO POR ACAO DO USUARIO
            If Opcoes.X_Configura_Relatorio Then
                ' Leaving here runs the Finally block with frm_Relatorio still Nothing, so the
                ' unused document is closed and disposed there. frm_Chamou and
                ' frm_Chamou_Relatorio keep their values on this path.
                If Caminho_Relatorio = "" Then
                    frm_Principal.st_Status.Text = "Pronto. Impressão Cancelada."
                    ' Se der cancelar, sai do procedimento!
                    Exit Sub
                End If
            End If
            'INFORMAÇÕES DO RELATÓROIO
            Dim Conexao As ConnectionInfo
            ' Assigning FileName loads the layout. DataDefinition, Database, Subreports and
            ' PrintOptions, all used below, read from the loaded file, so this assignment has to
            ' come first.
            CrystalReportDocument.FileName = Caminho_Relatorio

            frm_Relatorio = New frm_Relatorio_Padrao
            ' Tag receives the final layout name, after any override from frm_Principal has been
            ' applied. The close action comes from the options.
            frm_Relatorio.Tag = Ds_Relatorio
            frm_Relatorio.AcaoFecharRelatorio = Opcoes.AcaoFecharRelatorio

            ' A non-blank Ds_Origem_Boleto is passed to the preview as the e-mail origin. Some
            ' post-print cases below overwrite frm_Chamou_Email with their own value.
            If Trim(Ds_Origem_Boleto) <> "" Then
                frm_Relatorio.frm_Chamou_Email = Ds_Origem_Boleto
            End If

            Dim ExibirPrint As Boolean
            ' ProperCase capitalises the first letter of each word and lowers the rest. For
            ' example, "CONTAS A PAGAR" becomes "Contas A Pagar" and the caption reads "Impressão
            ' - Contas A Pagar".
            Ds_Titulo = StrConv(Ds_Titulo, VbStrConv.ProperCase)
            frm_Relatorio.KeyPreview = True
            frm_Relatorio.btn_Grupo.Checked = False
            frm_Relatorio.Text = "Impressão - " + Ds_Titulo
            frm_Relatorio.Viewer.ShowGroupTreeButton = False

            frm_Principal.st_Status.Text = "Aguarde... Verificando Agrupamento Relatório."
            Application.DoEvents()
            ' The group tree toggle starts unchecked and is checked only when TBL_FORMULARIOS
            ' returns exactly the text "True" for the calling form. Any other value, including an
            ' empty one, leaves it off, and the pre-document callers below uncheck it again
            ' regardless.
            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, frm_Chamou_Relatorio, "X_EXIBIR_GRUPO_RELATORIOS", "TBL_FORMULARIOS", "DS_NOMEFORM = '" + frm_Chamou_Relatorio + "'", "", "") = "True" Then
                frm_Relatorio.btn_Grupo.Checked = True
            End If

            frm_Principal.st_Status.Text = "Aguarde... Executando Relatório."
            Application.DoEvents()

            ' For DAV, DANFE and pre-DANFE callers, the buttons that open or duplicate the layout
            ' file are disabled. All other callers keep the form's defaults.
            Select Case frm_Chamou
                Case "frm_Orcamentos_DAV", "frm_Ordem_Servico_DAV", "frm_Notas_Faturamento_Danfe", "frm_Notas_Faturamento_Pre_Danfe", "frm_Outras_Notas_Danfe",
                         "frm_Outras_Notas_Pre_Danfe", "frm_Pedidos_Faturamento_Agrupado_Danfe", "frm_Pedidos_Faturamento_Agrupado_Pre_Danfe", "frm_Notas_Faturamento_Dinamico_Danfe",
                         "frm_Notas_Faturamento_Dinamico_Pre_Danfe", "frm_Impressao_Coletiva_Notas_Fiscais_Danfe", "frm_Impressao_Coletiva_Notas_Fiscais_Pre_Danfe", "frm_Outras_Notas_Dinamico_Danfe",
                         "frm_Outras_Notas_Dinamico_Pre_Danfe"

                    frm_Relatorio.btn_Abrir_Relatorio_Crystal.Enabled = False
                    frm_Relatorio.btn_Duplicar_Relatorio_Crystal.Enabled = False

            End Select


            ' ExibirPrint starts True and drives four controls at once: the viewer's print and
            ' export buttons and the form's own print and export buttons. Each case below can only
            ' switch it to False.
            ExibirPrint = True
            Select Case frm_Chamou
                ' For budget DAVs, when PDV personalisation is on, a DAV already printed on the
                ' ECF (by the non-fiscal or the fiscal check) hides printing and exporting. The
                ' code comes from lbl_Cod of whichever budget form matches the caller. The third
                ' argument is False here, while the second check made after display passes True.
                Case "frm_Orcamentos_DAV", "frm_Orcamentos_Balcao_DAV"

                    Dim Cod_Ecf As String = ""

                    If frm_Chamou = "frm_Orcamentos_DAV" Then
                        Cod_Ecf = frm_Orcamentos.lbl_Cod.Text
                    ElseIf frm_Chamou = "frm_Orcamentos_Balcao_DAV" Then
                        Cod_Ecf = frm_Orcamentos_Balcao.lbl_Cod.Text
                    End If

                    If Get_Personalizacao_PDV() Then
                        frm_Principal.st_Status.Text = "Aguarde... Verificando Se DAV Já Foi Impresso."
                        Application.DoEvents()
                        If Verifica_Documento_ImpressoECF_NaoFiscal("frm_Orcamentos", Cod_Ecf, False) OrElse Verifica_Documento_ImpressoECF_Fiscal("frm_Orcamentos", Cod_Ecf, False) Then
                            ExibirPrint = False
                        End If
                    End If

                ' Service-order DAVs follow the same rule, reading the code from frm_Ordem_Servico
                ' or frm_Ordem_Servico_Simplificado and passing True as the third argument.
                ' Without PDV personalisation, ExibirPrint stays True.
                Case "frm_Ordem_Servico_DAV", "frm_Ordem_Servico_Simplificado_DAV"
                    If Get_Personalizacao_PDV() Then

                        frm_Principal.st_Status.Text = "Aguarde... Verificando se DAV-OS já foi Impresso."
                        Application.DoEvents()

                        Dim Cod_Ecf As String = ""

                        If frm_Chamou = "frm_Ordem_Servico_DAV" Then
                            Cod_Ecf = frm_Ordem_Servico.lbl_Cod.Text
                        ElseIf frm_Chamou = "frm_Ordem_Servico_Simplificado_DAV" Then
                            Cod_Ecf = frm_Ordem_Servico_Simplificado.lbl_Cod.Text
                        End If

                        If Verifica_Documento_ImpressoECF_NaoFiscal("frm_Ordem_Servico", Cod_Ecf, True) OrElse Verifica_Documento_ImpressoECF_Fiscal("frm_Ordem_Servico", Cod_Ecf, True) Then
                            ExibirPrint = False
                        End If

                    End If
                ' Pre-documents never open with the group tree checked, and print/export is
                ' available only when the options' _X_Bloqueia_Impressao_Exportacao flag is off.
                ' frm_Notas_Faturamento_Danfe follows the same flag but keeps the grouping read
                ' from TBL_FORMULARIOS.
                Case "frm_Pre_Venda", "frm_Notas_Faturamento_Pre_Nota",
                         "frm_Pedidos_Faturamento_Agrupado_Pre_Danfe", "frm_Notas_Faturamento_Pre_Danfe", "frm_Outras_Notas_Pre_Nota", "frm_Outras_Notas_Pre_Danfe", "frm_CTe_Pre_Dacte",
                         "frm_CTe_Pre_Conhecimento", "frm_Notas_Faturamento_Pre_RPS", "frm_Notas_Faturamento_Dinamico_Pre_Danfe", "frm_Notas_Faturamento_Dinamico_Pre_RPS",
                         "frm_Impressao_Coletiva_Notas_Fiscais_Pre_Danfe", "frm_Outras_Notas_Dinamico_Pre_Danfe", "frm_Notas_Faturamento_Simplificado_Pre_Danfe"
                    frm_Relatorio.btn_Grupo.Checked = False
                    ExibirPrint = Not Opcoes._X_Bloqueia_Impressao_Exportacao
                Case "frm_Notas_Faturamento_Danfe"
                    ExibirPrint = Not Opcoes._X_Bloqueia_Impressao_Exportacao
            End Select

            frm_Relatorio.Viewer.ShowPrintButton = ExibirPrint
            frm_Relatorio.Viewer.ShowExportButton = ExibirPrint
            frm_Relatorio.btn_Imprimir.Enabled = ExibirPrint
            frm_Relatorio.btn_Exportar.Enabled = ExibirPrint


            ' Logon data comes from the module's report server, database name, user and password.
            ' IntegratedSecurity set to False makes Crystal use that user and password rather than
            ' the Windows account.
            Conexao = New ConnectionInfo
            Conexao.IntegratedSecurity = False
            Conexao.ServerName = Variaveis.Ds_ServerName_Relatorio
            Conexao.DatabaseName = Variaveis.Ds_DatabaseName_Relatorio
            Conexao.UserID = User_DB
            Conexao.Password = Senha_DB

            ' A blank Ds_Formula_Relatorio leaves the selection formula saved in the layout
            ' untouched. Otherwise the same text is set on the data definition, the document and
            ' the viewer, so each later render uses it.
            If Trim(Ds_Formula_Relatorio) <> "" Then
                CrystalReportDocument.DataDefinition.RecordSelectionFormula = Ds_Formula_Relatorio
                CrystalReportDocument.RecordSelectionFormula = Ds_Formula_Relatorio
                frm_Relatorio.Viewer.SelectionFormula = Ds_Formula_Relatorio
            End If

            ' These two formula fields are written for every report, so each layout loaded here is
            ' expected to define Nome_Empresa and Titulo_Relatorio. Both values pass through
            ' Literal_Sql_Texto before becoming formula text.
            CrystalReportDocument.DataDefinition.FormulaFields.Item("Nome_Empresa").Text = Literal_Sql_Texto(frm_Principal.st_Empresa.Text)
            CrystalReportDocument.DataDefinition.FormulaFields.Item("Titulo_Relatorio").Text = Literal_Sql_Texto(Ds_Titulo_Relatorio)

            Dim Tabela As Table
            Dim TabelaInfoLogon As TableLogOnInfo
            Dim BaseDados As CrystalDecisions.CrystalReports.Engine.Database

            BaseDados = CrystalReportDocument.Database
            TabelaInfoLogon = New TableLogOnInfo

            ' Each table receives its own LogOnInfo carrying the shared ConnectionInfo, and
            ' SetDatabaseLogon then covers the whole document. Both happen before the viewer or
            ' any export reads data.
            For Each Tabela In BaseDados.Tables
                TabelaInfoLogon = Tabela.LogOnInfo
                TabelaInfoLogon.ConnectionInfo = Conexao
                Tabela.ApplyLogOnInfo(TabelaInfoLogon)
            Next

            CrystalReportDocument.SetDatabaseLogon(Conexao.UserID, Conexao.Password, Conexao.ServerName, Conexao.DatabaseName)
            ' Only DANFE callers load the branch decimal settings here. The values are used right
            ' below by the product subreport's NR_CASAS_DECIMAIS formulas.
            Select Case Variaveis.frm_Chamou
                Case "frm_Notas_Faturamento_Danfe", "frm_Notas_Faturamento_Pre_Danfe", "frm_Outras_Notas_Danfe",
                     "frm_Outras_Notas_Pre_Danfe", "frm_Pedidos_Faturamento_Agrupado_Danfe", "frm_Pedidos_Faturamento_Agrupado_Pre_Danfe", "frm_Notas_Faturamento_Dinamico_Danfe",
                     "frm_Notas_Faturamento_Dinamico_Pre_Danfe", "frm_Impressao_Coletiva_Notas_Fiscais_Danfe", "frm_Impressao_Coletiva_Notas_Fiscais_Pre_Danfe", "frm_Outras_Notas_Dinamico_Danfe",
                     "frm_Outras_Notas_Dinamico_Pre_Danfe"
                    Get_Configuracoes_Casas_Decimais_Filial()
            End Select

            frm_Principal.st_Status.Text = "Aguarde... Configurando Sub-Relatórios."
            Application.DoEvents()

            Select Case Variaveis.frm_Chamou
                Case "frm_Notas_Faturamento_Dinamico_Danfe", "frm_Notas_Faturamento_Dinamico_Pre_Danfe", "frm_Impressao_Coletiva_Notas_Fiscais_Danfe",
                     "frm_Impressao_Coletiva_Notas_Fiscais_Pre_Danfe", "frm_Notas_Faturamento_Danfe", "frm_Notas_Faturamento_Pre_Danfe",
                     "frm_Outras_Notas_Dinamico_Danfe", "frm_Outras_Notas_Dinamico_Pre_Danfe", "frm_Pedidos_Faturamento_Agrupado_Danfe",
                     "frm_Pedidos_Faturamento_Agrupado_Pre_Danfe", "frm_Outras_Notas_Danfe", "frm_Outras_Notas_Pre_Danfe"
                    ' DANFE layouts are expected to contain these five named subreports. The
                    ' product subreport also receives the quantity and unit-price decimal places
                    ' loaded just above.
                    CrystalReportDocument.Subreports("Sub_Report_Natureza_Operacao").SetDatabaseLogon(Conexao.UserID, Conexao.Password, Conexao.ServerName, Conexao.DatabaseName)
                    CrystalReportDocument.Subreports("Sub_Report_Parcelas.lay").SetDatabaseLogon(Conexao.UserID, Conexao.Password, Conexao.ServerName, Conexao.DatabaseName)
                    CrystalReportDocument.Subreports("Sub_Report_Produtos_Servicos").SetDatabaseLogon(Conexao.UserID, Conexao.Password, Conexao.ServerName, Conexao.DatabaseName)
                    CrystalReportDocument.Subreports("Sub_Report_Mensagens").SetDatabaseLogon(Conexao.UserID, Conexao.Password, Conexao.ServerName, Conexao.DatabaseName)
                    CrystalReportDocument.Subreports("Sub_Report_Dependentes").SetDatabaseLogon(Conexao.UserID, Conexao.Password, Conexao.ServerName, Conexao.DatabaseName)
                    CrystalReportDocument.Subreports("Sub_Report_Produtos_Servicos").DataDefinition.FormulaFields.Item("NR_CASAS_DECIMAIS_QUANTIDADE").Text = Numero_Casas_Decimais_Quantidade
                    CrystalReportDocument.Subreports("Sub_Report_Produtos_Servicos").DataDefinition.FormulaFields.Item("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Text = Numero_Casas_Decimais_Vl_Unitario
            End Select

            Dim Sub_Report As ReportDocument
            ' This loop logs on every subreport of any layout, including the five named above. For
            ' layouts outside the DANFE list, it is the only subreport logon.
            For Each Sub_Report In CrystalReportDocument.Subreports
                Sub_Report.SetDatabaseLogon(Conexao.UserID, Conexao.Password, Conexao.ServerName, Conexao.DatabaseName)
            Next

            frm_Principal.st_Status.Text = "Aguarde... Executando Relatório."
            Application.DoEvents()

            ' Sets the formula values specific to each caller. Text values are wrapped in single
            ' quotes so Crystal reads them as string literals: a Dt_Inicial_Relatorios of X
            ' becomes 'X'. NR_PAGINA and X_SINTETICO go in unquoted, and decimals go through
            ' TONUMBER with a period separator. Callers not listed get only the two common
            ' formulas.
            Select Case Variaveis.frm_Chamou

                Case "frm_Rel_Financeiro_Fluxo_Caixa_Posicao"
                    ' DT_POSICAO reads the position date straight from the text box of the
                    ' forecast cash-flow positions form held by frm_Principal, not from a shared
                    ' date field.
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("Dt_Inicial").Text = "'" + frm_Principal.Dt_Inicial_Relatorios + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("Dt_Final").Text = "'" + frm_Principal.Dt_Final_Relatorios + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("Dt_Posicao").Text = "'" + frm_Principal.frm_Rel_Financeiro_Fluxo_Caixa_Previsto_Posicoes.txtDataPosicao.Text + "'"
                Case "frm_Rel_Compras_Impostos_Retidos"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("Dt_Inicial").Text = "'" + frm_Principal.Dt_Inicial_Relatorios + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("Dt_Final").Text = "'" + frm_Principal.Dt_Final_Relatorios + "'"
                Case "frm_Receita_Realizar"
                    ' This caller supplies its own period from its text boxes instead of using
                    ' frm_Principal's shared report dates.
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_INICIAL").Text = "'" + frm_Receita_Realizar.txt_DtInicio.Text + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_FINAL").Text = "'" + frm_Receita_Realizar.txt_DtFim.Text + "'"
                    '
                Case "frm_Rel_Armamentos_Mapas"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_INICIAL").Text = "'" + frm_Principal.Dt_Inicial_Relatorios + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_FINAL").Text = "'" + frm_Principal.Dt_Final_Relatorios + "'"
                    ' Company, branch and user codes are joined with &, so numeric codes are
                    ' converted to text and quoted. For example, Codigo_Empresa 3 becomes the
                    ' formula text '3'.
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("CD_EMPRESA").Text = "'" & Codigo_Empresa & "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("CD_FILIAL").Text = "'" & Codigo_Filial & "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("CD_USUARIO").Text = "'" & Codigo_Usuario & "'"

                Case "frmRelatorioMateriaisEstoqueMovimentacaoArmamentoMapaSaida",
                    "frmRelatorioMateriaisEstoqueMovimentacaoArmamentoMapaEntrada"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_INICIAL").Text = "'" + frm_Principal.Dt_Inicial_Relatorios + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_FINAL").Text = "'" + frm_Principal.Dt_Final_Relatorios + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("CD_EMPRESA").Text = "'" & Codigo_Empresa & "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("CD_FILIAL").Text = "'" & Codigo_Filial & "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("CD_USUARIO").Text = "'" & Codigo_Usuario & "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("CD_CLASSIFICACAO_FILTRO").Text = "'" + frm_Principal.cd_Classificacao_Filtro + "'"

                Case "frmQuitacaoDebitos_Recebimentos"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_INICIAL").Text = "'" + frm_Principal.Dt_Inicial_Relatorios + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_FINAL").Text = "'" + frm_Principal.Dt_Final_Relatorios + "'"

                Case "frm_Montagem_Cargas", "frm_Montagem_Cargas_Detalhamento"
                    ' COD_USUARIO is written without quotes, so the layout formula receives it as
                    ' a number rather than a string.
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("COD_USUARIO").Text = CStr(Codigo_Usuario)

                Case "frm_Materiais_Conferencia_Estoque"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_INICIAL").Text = "'" + frm_Materiais_Conferencia_Estoque.txt_DtInicial.Text + "'"

                Case "frm_Historico_Clientes_Resumido"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DS_RISCO").Text = "'" + frm_Historico_Clientes_Resumido.lbl_Risco_Venda_Titulos_Vencidos.Text + "'"
                    '
                Case "frm_Notas_Faturamento_Danfe", "frm_Notas_Faturamento_Pre_Danfe", "frm_Outras_Notas_Danfe",
                      "frm_Outras_Notas_Pre_Danfe", "frm_Pedidos_Faturamento_Agrupado_Danfe", "frm_Pedidos_Faturamento_Agrupado_Pre_Danfe", "frm_Notas_Faturamento_Dinamico_Danfe",
                      "frm_Notas_Faturamento_Dinamico_Pre_Danfe", "frm_Impressao_Coletiva_Notas_Fiscais_Danfe", "frm_Impressao_Coletiva_Notas_Fiscais_Pre_Danfe", "frm_Outras_Notas_Dinamico_Danfe",
                      "frm_Outras_Notas_Dinamico_Pre_Danfe"
                    'CRIADO PARAMETRO PARA VISUALIZAR NA IMPRESSÃO SE ESTAMOS EM PRODUÇÃO OU HOMOLOGAÇÃO
                    Dim NotaFiscal As New nfe()
                    ' The environment value comes from a fresh nfe instance and is quoted into
                    ' NR_AMBIENTE_NFE.
                    Dim Ambiente As String
                    Ambiente = NotaFiscal.Ambiente_NFE()
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("NR_AMBIENTE_NFE").Text = "'" + Ambiente + "'"

                Case "frm_Rel_Materiais_Inventario"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_INICIAL").Text = "'" + frm_Principal.Dt_Inicial_Relatorios + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_FINAL").Text = "'" + frm_Principal.Dt_Final_Relatorios + "'"
                    ' DT_POSICAO reuses the initial date, so the inventory position date is the
                    ' start of the selected period. The book number and value filter are quoted;
                    ' the page number is not.
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_POSICAO").Text = "'" + frm_Principal.Dt_Inicial_Relatorios + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("NR_LIVRO").Text = "'" + frm_Principal.Nr_Livro_Inventario + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DS_FILTRO_VALOR_INVENTARIO").Text = "'" + frm_Principal.Ds_Valor_Filtro_Inventario + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("NR_PAGINA").Text = frm_Principal.Nr_Pagina_Relatorios
                Case "frm_Rel_Materiais_LMP_Encerramento", "frm_Rel_Materiais_LMP_Abertura", "frm_Rel_Materiais_LMP_Entradas"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_INICIAL").Text = "'" + frm_Principal.Dt_Inicial_Relatorios + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_FINAL").Text = "'" + frm_Principal.Dt_Final_Relatorios + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("NR_PAGINA").Text = frm_Principal.Nr_Pagina_Relatorios
                Case "frm_Rel_Materiais_LMP_Saidas"
                    ' InputBox returns an empty string on Cancel, which becomes the empty literal
                    ' ''. Single quotes typed by the user are doubled so the quoted formula string
                    ' stays intact: d'agua becomes 'd''agua'.
                    Dim Observacao As String = InputBox("Digite as Observações: ", "Observações LMP")
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_INICIAL").Text = "'" + frm_Principal.Dt_Inicial_Relatorios + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_FINAL").Text = "'" + frm_Principal.Dt_Final_Relatorios + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("NR_PAGINA").Text = frm_Principal.Nr_Pagina_Relatorios
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DS_OBSERVACOES").Text = "'" + Observacao.Replace("'", "''") + "'"
                Case "frm_Rel_Financeiro_Fluxo_Caixa_Previsto"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_INICIAL").Text = "'" + frm_Principal.Dt_Inicial_Relatorios + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_FINAL").Text = "'" + frm_Principal.Dt_Final_Relatorios + "'"
                    ' CDbl parses the text using the current culture, and joining the Double back
                    ' into a String uses that culture too. Under a comma-decimal culture, 2,5
                    ' therefore yields "2,5", and Replace turns it into TONUMBER(2.5). Non-numeric
                    ' text makes CDbl throw, which ends in the Catch.
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("NR_GRAU_INADIMPLENCIA").Text = "TONUMBER(" + Replace(CDbl(frm_Principal.Nr_Grau_Inadimplencia_Relatorios), ",", ".") + ")"

                Case "frm_Rel_Financeiro_Contas_AReceber_Juros", "frm_Rel_Financeiro_Contas_APagar_Juros"
                    ' Interest and fine percentages go through the same conversion, so "1,5"
                    ' becomes TONUMBER(1.5). X_SINTETICO is passed unquoted.
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("PR_JURO").Text = "TONUMBER(" + Replace(CDbl(frm_Principal.Pr_Juros_Relatorios), ",", ".") + ")"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("PR_MULTA").Text = "TONUMBER(" + Replace(CDbl(frm_Principal.Pr_Multa_Relatorios), ",", ".") + ")"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_INICIAL").Text = "'" + frm_Principal.Dt_Inicial_Relatorios + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_FINAL").Text = "'" + frm_Principal.Dt_Final_Relatorios + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("X_SINTETICO").Text = frm_Principal.X_Sintetico_Relatorios
                Case "frm_Rel_Faturamento_Faturamento_Curva_ABC"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_INICIAL").Text = "'" + frm_Principal.Dt_Inicial_Relatorios + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_FINAL").Text = "'" + frm_Principal.Dt_Final_Relatorios + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("X_SINTETICO").Text = frm_Principal.X_Sintetico_Relatorios

                    ' These "0" defaults remain when the system configuration returns no table or
                    ' no row, and the three ABC percentages then become TONUMBER(0).
                    Dim Pr_Curva_ABC_A As String = "0"
                    Dim Pr_Curva_ABC_B As String = "0"
                    Dim Pr_Curva_ABC_C As String = "0"
                    '
                    ' VERIFICAR OS PERCENTUAIS
                    '
                    Dim Ds_Dataset_Padrao_Sistema As New DataSet
                    ' Only the first row of the first table in the system configuration is read
                    ' for the three percentage columns.
                    Ds_Dataset_Padrao_Sistema = Funcoes.Get_Configuracoes_Padrao_Sistema()
                    If Ds_Dataset_Padrao_Sistema.Tables.Count > 0 Then
                        If Ds_Dataset_Padrao_Sistema.Tables(0).Rows.Count > 0 Then
                            Pr_Curva_ABC_A = Ds_Dataset_Padrao_Sistema.Tables(0).Rows(0).Item("PR_CURVA_ABC_A").ToString
                            Pr_Curva_ABC_B = Ds_Dataset_Padrao_Sistema.Tables(0).Rows(0).Item("PR_CURVA_ABC_B").ToString
                            Pr_Curva_ABC_C = Ds_Dataset_Padrao_Sistema.Tables(0).Rows(0).Item("PR_CURVA_ABC_C").ToString
                        End If
                    End If
                    '
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("PR_CURVA_ABC_A").Text = "TONUMBER(" + Replace(CDbl(Pr_Curva_ABC_A), ",", ".") + ")"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("PR_CURVA_ABC_B").Text = "TONUMBER(" + Replace(CDbl(Pr_Curva_ABC_B), ",", ".") + ")"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("PR_CURVA_ABC_C").Text = "TONUMBER(" + Replace(CDbl(Pr_Curva_ABC_C), ",", ".") + ")"
                    '
                Case "frm_Rel_Financeiro_Extrato_Conta_Corrente", "frm_Rel_Financeiro_Fluxo_Caixa_Realizado", "frm_Rel_Financeiro_Extrato_Conferencia_Caixa"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_INICIAL").Text = "'" + frm_Principal.Dt_Inicial_Relatorios + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_FINAL").Text = "'" + frm_Principal.Dt_Final_Relatorios + "'"

                    ' NR_BOLETIM is written only when the text is numeric; otherwise the layout
                    ' keeps its own value for that formula.
                    If IsNumeric(frm_Principal.Nr_Boletim) Then
                        CrystalReportDocument.DataDefinition.FormulaFields.Item("NR_BOLETIM").Text = frm_Principal.Nr_Boletim
                    End If

                Case "frm_Financeiro_Boletos_Arquivo_Remessa", "frm_Rel_Financeiro_Balancete_Gerencial", "frm_Rel_Financeiro_Projecoes",
                     "frm_Rel_Contabil_CustosOrcados", "frm_Rel_Materiais_Lotes", "frm_Rel_Contabil_ReceitaRealizar"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_INICIAL").Text = "'" + frm_Principal.Dt_Inicial_Relatorios + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_FINAL").Text = "'" + frm_Principal.Dt_Final_Relatorios + "'"

                Case "frm_Rel_Materiais_Ordem_Producao"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_INICIAL").Text = "'" + frm_Principal.Dt_Inicial_Relatorios + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_FINAL").Text = "'" + frm_Principal.Dt_Final_Relatorios + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("X_SINTETICO").Text = frm_Principal.X_Sintetico_Relatorios
                    ' X_EXIBIR_CUSTO_AGREGADO comes from frm_Rel_Materiais.geraCustos, not from
                    ' frm_Principal like the other values in this case.
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("X_EXIBIR_CUSTO_AGREGADO").Text = frm_Rel_Materiais.geraCustos

                ' This large group of report screens shares the standard period plus the
                ' X_SINTETICO flag. A new report that uses exactly these three formulas only needs
                ' its form name added to this list.
                Case "frm_Rel_Faturamento_Faturamento_Sugestao_Compra",
                     "frm_Rel_Faturamento_Pedidos",
                     "frm_Rel_Faturamento_Contratos",
                     "frm_Rel_Faturamento_Orcamentos",
                     "frm_Rel_Faturamento_Pre_Vendas",
                     "frm_Rel_Faturamento_Comissoes",
                     "frm_Rel_Faturamento_Comissoes_Faturamento_X_Recebimento",
                     "frm_Rel_Faturamento_Mapas_Faturamento",
                     "frm_Rel_Compras_Outras_Entradas",
                     "frm_Rel_Compras",
                     "frm_Rel_Compras_Cotacao",
                     "frm_Rel_Compras_Solicitacao",
                     "frm_Rel_Compras_Ordem_Compra",
                     "frm_Rel_Fiscal",
                     "frm_Rel_Materiais_Kardex_Lotes",
                     "frm_Rel_Materiais_Requisicao",
                     "frm_Rel_Materiais_Fracionamento",
                     "frm_Rel_Faturamento_Faturamento_Carteira_Forma_Pagamento",
                     "frm_Rel_Contabil_Lctos_Contabeis",
                     "frm_Rel_Contabil_Balancete",
                     "frm_Rel_Materiais_Estoque_Geral",
                     "frm_Rel_Faturamento_Faturamento",
                     "frm_Rel_Contabil_Razao",
                     "frm_Rel_Financeiro_Adiantamentos",
                     "frm_Rel_Financeiro_Contas_APagar",
                     "frm_Rel_Financeiro_Contas_AReceber",
                     "frm_Rel_Financeiro_Contas_APagar_Posicao",
                     "frm_Rel_Financeiro_Contas_AReceber_Posicao",
                     "frm_Rel_Financeiro_Contas_AReceber_Carteira",
                     "frm_Rel_Financeiro_Contas_APagar_Parcelas_Carteira",
                     "frm_Rel_Financeiro_Contas_AReceber_Forma_Pagto",
                     "frm_Rel_Financeiro_Contas_AReceber_Data",
                     "frm_Rel_Financeiro_Contas_AReceber_Cheques_Emitidos",
                     "frm_Rel_Financeiro_Contas_AReceber_Cheques_Recebidos",
                     "frm_Rel_Financeiro_Pagamentos",
                     "frm_Rel_Financeiro_Recebimentos",
                     "frm_Rel_Financeiro_Extrato_Bancario",
                     "frm_Rel_Financeiro_Pagamentos_Recebimentos",
                     "frm_Rel_Materiais_Kardex",
                     "frm_Rel_Materiais_Kardex_Sem_Movimento",
                     "frm_Rel_Faturamento_Confirmacao_NF",
                     "frm_Rel_Metas_Venda_Metas",
                     "frm_Rel_Faturamento_Metas",
                     "frm_Rel_Faturamento_Montagem_Carga",
                     "frm_Rel_Cadastros_Entidades",
                     "frm_Rel_Cadastros_Entidades_Aniversario",
                     "frm_Rel_Cadastros_Usuarios",
                     "frm_Rel_Financeiro_Cheques_Recebidos",
                     "frm_Rel_Faturamento_Historico_Movimentacao",
                     "frm_Rel_Faturamento_Ordem_Servico",
                     "frm_Rel_Financeiro_Cheques_Emitidos",
                     "frm_Rel_CTE",
                     "frm_Rel_Materiais_Cadastro_Historico_Preco_Markup",
                     "frm_Rel_Materiais_Cadastro_Historico_Preco_Venda",
                     "frm_Rel_Materiais_Promocao",
                     "frm_Rel_Materiais_Transferencia_Almoxarifado",
                     "frm_Rel_Financeiro_Duplicatas_AReceber",
                     "frm_Rel_Financeiro_Duplicatas_APagar",
                     "frm_Rel_Financeiro_Razao_Duplicatas_APagar",
                     "frm_Rel_Financeiro_Razao_Duplicatas_AReceb",
                     "frm_Rel_Materiais_Controle_Entrega",
                     "frm_Rel_NFe_NFe",
                     "frm_Rel_NFe_Inutilizadas",
                     "frm_Rel_NFe_Carta_Correcao",
                     "frm_Rel_Materiais_Cadastro_Material_Agregado",
                     "frm_Rel_Contabil_DRE",
                     "frm_Rel_Faturamento_Faturamento_Marca",
                     "frmConferenciaLancamentoTimeSheet",
                     "frmFaturamentoContratoTimeSheet",
                     "frm_Rel_Materiais_Ficha_Tecnica",
                     "frm_Rel_Contabil_Custos_Orcado_Versus_Realizado_Acumulado",
                     "frm_Rel_Materiais_Estoque_Geral_Compras_Faturamento"
                    '
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_INICIAL").Text = "'" + frm_Principal.Dt_Inicial_Relatorios + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_FINAL").Text = "'" + frm_Principal.Dt_Final_Relatorios + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("X_SINTETICO").Text = frm_Principal.X_Sintetico_Relatorios

                Case "frm_Rel_Contabil_Custos"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_INICIAL").Text = "'" + frm_Principal.Dt_Inicial_Relatorios + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_FINAL").Text = "'" + frm_Principal.Dt_Final_Relatorios + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("X_SINTETICO").Text = frm_Principal.X_Sintetico_Relatorios

                    ' A single ParameterValues list holding Dt_Competencia_Custo is applied to
                    ' both header parameters, so both carry the same competence date.
                    Dim ParameterDateTimeValue As New ParameterValues
                    ' Inserindo os dados para o Cabeçalho
                    ParameterDateTimeValue.AddValue(frm_Principal.Dt_Competencia_Custo)
                    CrystalReportDocument.DataDefinition.ParameterFields("DT_COMPETENCIA_CABECALHO").ApplyCurrentValues(ParameterDateTimeValue)

                    CrystalReportDocument.DataDefinition.ParameterFields("DT_COMPETENCIA_CABECALHO_PAGAMENTO").ApplyCurrentValues(ParameterDateTimeValue)
                    ' DS_FILTRO_UTILIZADO is written only when Ds_Filtro_Relatorio is non-blank;
                    ' otherwise the layout keeps its own value.
                    If Trim(Ds_Filtro_Relatorio) <> "" Then
                        CrystalReportDocument.DataDefinition.FormulaFields.Item("DS_FILTRO_UTILIZADO").Text = "'" + Ds_Filtro_Relatorio + "'"
                    End If
                Case "frm_Notas_Faturamento_Duplicata"
                    ' X_OCULTA_PRODUTOS starts at 0 and changes only when
                    ' TBL_FINANCEIRO_CONFIGURACOES has a row for the current company. In that case
                    ' X_EXIBIR_PRODUTOS_DUPLICATA True writes 1 and False writes 0. The Integer is
                    ' converted implicitly to formula text.
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("X_OCULTA_PRODUTOS").Text = 0

                    If Busca_Count("TBL_FINANCEIRO_CONFIGURACOES", "CD_EMPRESA = " & Variaveis.Codigo_Empresa) > 0 Then
                        Dim X_Exibir_Produtos As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_EXIBIR_PRODUTOS_DUPLICATA", "TBL_FINANCEIRO_CONFIGURACOES", "CD_EMPRESA = " & Variaveis.Codigo_Empresa, "", "")
                        CrystalReportDocument.DataDefinition.FormulaFields.Item("X_OCULTA_PRODUTOS").Text = If(CBool(X_Exibir_Produtos) = True, 1, 0)
                    End If
                Case "frm_Financeiro_Conciliacao", "frm_Financeiro_Conciliacao_Extrato_Manual"
                    ' Balance and conciliation amounts are parsed from the form's labels with CDbl
                    ' and written as TONUMBER with a period separator, as in the cash-flow case.
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("VL_SALDO").Text = "TONUMBER(" + Replace(CDbl(frm_Financeiro_Conciliacao.lbl_VlSaldo.Text), ",", ".") + ")"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("VL_CONCILIAR_ENTRADA").Text = "TONUMBER(" + Replace(CDbl(frm_Financeiro_Conciliacao.lbl_VlConciliar_Restante.Text), ",", ".") + ")"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("VL_CONCILIAR_SAIDA").Text = "TONUMBER(" + Replace(CDbl(frm_Financeiro_Conciliacao.lbl_VlConciliado.Text), ",", ".") + ")"

                    ' DT_SALDO is chosen in this order: the final date box when it holds a valid
                    ' date, then DT_LANCAMENTO of the first grid row, then the server date from
                    ' Busca_DataHora_Servidor(1) when the grid is empty.
                    If IsDate(frm_Financeiro_Conciliacao.txt_DtFinal.Text) Then
                        CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_SALDO").Text = "'" & frm_Financeiro_Conciliacao.txt_DtFinal.Text & "'"
                    Else
                        If frm_Financeiro_Conciliacao.dgv_Lancamentos.RowCount > 0 Then
                            CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_SALDO").Text = "'" & frm_Financeiro_Conciliacao.dgv_Lancamentos.Rows(0).Cells("DT_LANCAMENTO").Value & "'"
                        Else
                            CrystalReportDocument.DataDefinition.FormulaFields.Item("DT_SALDO").Text = "'" & Busca_DataHora_Servidor(1) & "'"
                        End If
                    End If
                Case "frmRelatorioEstoqueLotesSuspensaoTributos"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("Dt_Inicial").Text = "'" + frm_Principal.Dt_Inicial_Relatorios + "'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("Dt_Final").Text = "'" + frm_Principal.Dt_Final_Relatorios + "'"

                Case "frm_Notas_Faturamento_Conferencia"
                    ' Interpolated strings give the same quoted form as the other cases; user 12
                    ' becomes '12'.
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("CD_USUARIO").Text = $"'{Variaveis.Codigo_Usuario}'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("CD_EMPRESA").Text = $"'{Variaveis.Codigo_Empresa}'"
                    CrystalReportDocument.DataDefinition.FormulaFields.Item("CD_FILIAL").Text = $"'{Variaveis.Codigo_Filial}'"

            End Select


            '
            frm_Principal.st_Status.Text = "Aguarde... Executando Relatório."
            Application.DoEvents()


            '
            ' ============================================================
            ' APAGAR ARQUIVOS TEMPORÁRIOS DE RELATÓRIOS ANTERIORES
            ' ============================================================

            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Relatorio_Extra_" & Sessao_ID & ".pdf") Then
                ' Extra-report and laudo PDFs left by an earlier run in this session are removed
                ' before the new report is produced. File names carry Sessao_ID, so files of other
                ' sessions are not touched.
                System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Relatorio_Extra_" & Sessao_ID & ".pdf")
            End If

            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Laudo_" & Sessao_ID & ".pdf") Then
                System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Laudo_" & Sessao_ID & ".pdf")
            End If

            ' ============================================================

            frm_Relatorio.Viewer.ReportSource = CrystalReportDocument

            ' CInt relies on the numeric check made at the start. ReportSource was set just
            ' before, so the zoom applies to this document.
            frm_Relatorio.Viewer.Zoom(CInt(Nr_Zoom))

            ' When the options turn display off, the form is configured but never shown, and the
            ' Finally block disposes it together with the document.
            If Opcoes.X_Exibir_Relatorio Then

                Dim EncontrouCrystal As Boolean = False
                ' The first control whose type name is CrystalReportViewer renames the preview
                ' after the calling report, or after the caller when no report name is set. For
                ' example, "frm_Rel_Fiscal" gives "frm_Rel_Fiscal_CrystalReportViewer", and this
                ' name is used to find earlier previews.
                For Each Controle In frm_Relatorio.Controls
                    If TypeName(Controle) = "CrystalReportViewer" Then
                        If Variaveis.frm_Chamou_Relatorio <> "" Then
                            frm_Relatorio.Name = Variaveis.frm_Chamou_Relatorio & "_" & "CrystalReportViewer"
                        Else
                            frm_Relatorio.Name = Variaveis.frm_Chamou & "_" & "CrystalReportViewer"
                        End If

                        EncontrouCrystal = True
                        Exit For
                    End If
                Next

                If EncontrouCrystal = True Then
                    ' An MDI child with the same name that holds a viewer is an earlier preview
                    ' from the same caller. It is disposed so only one preview per caller stays
                    ' open, and its own Disposed handler releases its document. Errors during that
                    ' disposal are ignored.
                    For Each Child In frm_Principal.MdiChildren
                        If Child.Name <> "" Then
                            If Child.Name = frm_Relatorio.Name Then
                                For Each Controle In Child.Controls
                                    If TypeName(Controle) = "CrystalReportViewer" Then
                                        Try
                                            Child.Dispose()
                                            Exit For
                                        Catch ex As Exception
                                            Exit For
                                        End Try
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If

                ' Non-modal previews become MDI children of frm_Principal. With X_Modal set, the
                ' form gets no MDI parent.
                If Opcoes.X_Modal = False Then
                    frm_Relatorio.MdiParent = frm_Principal
                End If

                '
                frm_Relatorio.WindowState = FormWindowState.Maximized

                ' Without rapid printing, the form is shown here. For the accounts-receivable
                ' settlement caller, ShowDialog blocks and the method leaves when the dialog
                ' closes. The Finally block then finds the form hidden and disposes both document
                ' and form, while the rest of the method, including clearing frm_Chamou, is
                ' skipped.
                If Opcoes.X_Impressao_Rapida = False Then

                    If Variaveis.frm_Chamou = "frm_Financeiro_Baixa_Titulos_Contas_AReceber" Then
                        frm_Relatorio.ShowDialog()
                        Exit Sub
                    Else
                        ' Show returns at once, so the export, print and post-print steps below
                        ' run while the preview is already visible. The Finally block then defers
                        ' disposal to the form's Disposed event.
                        frm_Relatorio.Show()

                        For Each Parameter As ParameterField In DirectCast(frm_Relatorio.Viewer.ReportSource, ReportDocument).ParameterFields
                            If Not IsNothing(CrystalReportDocument.ParameterFields(Parameter.Name)) Then
                                CrystalReportDocument.ParameterFields(Parameter.Name).CurrentValues = Parameter.CurrentValues
                            End If
                        Next
                        '
                    End If
                End If
            End If

#Region "Margens"
            ' Top and bottom margins are zeroed and 20 is added to the current left margin, so a
            ' left margin of 360 becomes 380. The change applies before the exports and printing
            ' below.
            Dim pageMargins As PageMargins


            pageMargins = New PageMargins
            pageMargins = CrystalReportDocument.PrintOptions.PageMargins
            pageMargins.topMargin = 0
            pageMargins.bottomMargin = 0
            pageMargins.leftMargin = pageMargins.leftMargin + 20
            CrystalReportDocument.PrintOptions.ApplyPageMargins(pageMargins)
#End Region

            ' Loading_Inicia and Loading_Fim bracket the PDF export steps.
            Loading_Inicia(False)

            ' Layouts whose name contains "Boleto" or "boleto" export to the Arquivos folder with
            ' the launch code in the name: Cod_Lancamento 57 and Sessao_ID A1 give
            ' \Arquivos\Boleto_57_A1.pdf. Every other layout gives
            ' \RelatoriosPDF\Relatorio_A1.pdf.
            Dim Nome As String = "\RelatoriosPDF\Relatorio_"

            If Ds_Relatorio.Contains("Boleto") Or Ds_Relatorio.Contains("boleto") Then
                Nome = String.Format("\Arquivos\Boleto_{0}_", Cod_Lancamento)
            End If

            ' Only the RelatoriosPDF folder is created here; the Arquivos folder used for boleto
            ' names is expected to exist.
            If Not IO.Directory.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF") Then
                IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\RelatoriosPDF")
            End If

            Dim strFinalPath As String

            ' With no ReportName, the PDF goes to the session file. A supplied ReportName is
            ' written as given, after any existing file at that path is deleted.
            If String.IsNullOrEmpty(ReportName) Then

                ' The NFSE_ copy is deleted only when the main session file existed and the name
                ' is not a boleto name. A fresh NFSE_ copy is exported below under the name
                ' condition alone.
                If IO.File.Exists(My.Application.Info.DirectoryPath & Nome & Variaveis.Sessao_ID & ".pdf") Then
                    IO.File.Delete(My.Application.Info.DirectoryPath & Nome & Variaveis.Sessao_ID & ".pdf")

                    If IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\NFSE_" & Sessao_ID & ".pdf") AndAlso Nome.Contains("Relatorio") Then
                        IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\NFSE_" & Sessao_ID & ".pdf")
                    End If
                End If

                strFinalPath = $"{My.Application.Info.DirectoryPath}{Nome}{Sessao_ID}.pdf"
                ' ExportToDisk renders the report and writes it. This happens even when the
                ' preview stays hidden or rapid printing follows.
                CrystalReportDocument.ExportToDisk(ExportFormatType.PortableDocFormat, strFinalPath)

                ' SalvarBoletoBancoDados receives the options' DadosBoleto and the exported path
                ' on every export through this branch, not only for boleto layouts.
                SalvarBoletoBancoDados(Opcoes.DadosBoleto, strFinalPath, Cod_Lancamento)

                ' Non-boleto reports get a second, identical PDF named NFSE_{Sessao_ID}.pdf. The
                ' NFS-e follow-up below may overwrite it.
                If Nome.Contains("Relatorio") Then
                    CrystalReportDocument.ExportToDisk(ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\RelatoriosPDF\NFSE_" & Sessao_ID & ".pdf")
                End If
            Else

                If IO.File.Exists(ReportName) Then
                    IO.File.Delete(ReportName)
                End If
                ' The caller owns this path. SalvarBoletoBancoDados and the NFSE_ copy are not
                ' produced on this branch.
                CrystalReportDocument.ExportToDisk(ExportFormatType.PortableDocFormat, ReportName)

            End If

            Loading_Fim(False)

            ' CarregarImagemBotoes sets the preview's button images, and Activate and Focus then
            ' bring the form to the front.
            CarregarImagemBotoes(frm_Relatorio)

            frm_Relatorio.Activate()
            frm_Relatorio.Focus()

            ' Rapid printing hands the same document to Centra_Relatorio_Rapido and skips the
            ' whole post-print section below. The form was not shown, so the Finally block
            ' disposes the document after that call returns.
            If Opcoes.X_Impressao_Rapida Then
                Centra_Relatorio_Rapido(CrystalReportDocument)
            Else

                ' ExibirRelatorio repeats the ECF check after display and drives the same four
                ' print/export controls as ExibirPrint.
                Dim ExibirRelatorio As Boolean = True
                Select Case frm_Chamou
                    ' For DAV callers with PDV personalisation, Imp_Destino is forced to 2. The
                    ' form's print and export buttons are disabled first and re-enabled only when
                    ' the ECF check finds no earlier print. Without PDV personalisation, a DAV
                    ' follows the direct-print logic below.
                    Case "frm_Orcamentos_DAV", "frm_Orcamentos_Balcao_DAV", "frm_Ordem_Servico_DAV", "frm_Ordem_Servico_Simplificado_DAV"
                        If Get_Personalizacao_PDV() Then

                            Imp_Destino = 2
                            frm_Relatorio.btn_Imprimir.Enabled = False
                            frm_Relatorio.btn_Exportar.Enabled = False

                            Dim Cod_Ecf As String = ""

                            Select Case frm_Chamou
                                Case "frm_Orcamentos_Balcao_DAV", "frm_Orcamentos_DAV"
                                    frm_Principal.st_Status.Text = "Aguarde... Verificando se DAV já foi Impresso."
                                    Application.DoEvents()

                                    Cod_Ecf = ""
                                    If frm_Chamou = "frm_Orcamentos_DAV" Then
                                        Cod_Ecf = frm_Orcamentos.lbl_Cod.Text
                                    ElseIf frm_Chamou = "frm_Orcamentos_Balcao_DAV" Then
                                        Cod_Ecf = frm_Orcamentos_Balcao.lbl_Cod.Text
                                    End If

                                    If Verifica_Documento_ImpressoECF_NaoFiscal("frm_Orcamentos", Cod_Ecf, True) OrElse Verifica_Documento_ImpressoECF_Fiscal("frm_Orcamentos", Cod_Ecf, True) Then
                                        ExibirRelatorio = False
                                    End If
                                Case "frm_Ordem_Servico_DAV", "frm_Ordem_Servico_Simplificado_DAV"
                                    frm_Principal.st_Status.Text = "Aguarde... Verificando se DAV-OS já foi Impresso."
                                    Application.DoEvents()
                                    Cod_Ecf = ""

                                    If frm_Chamou = "frm_Ordem_Servico_DAV" Then
                                        Cod_Ecf = frm_Ordem_Servico.lbl_Cod.Text
                                    ElseIf frm_Chamou = "frm_Ordem_Servico_Simplificado_DAV" Then
                                        Cod_Ecf = frm_Ordem_Servico_Simplificado.lbl_Cod.Text
                                    End If

                                    If Verifica_Documento_ImpressoECF_NaoFiscal("frm_Ordem_Servico", Cod_Ecf, True) OrElse Verifica_Documento_ImpressoECF_Fiscal("frm_Ordem_Servico", Cod_Ecf, True) Then
                                        ExibirRelatorio = False
                                    End If
                            End Select

                            frm_Relatorio.Viewer.ShowPrintButton = ExibirRelatorio
                            frm_Relatorio.Viewer.ShowExportButton = ExibirRelatorio
                            frm_Relatorio.btn_Imprimir.Enabled = ExibirRelatorio
                            frm_Relatorio.btn_Exportar.Enabled = ExibirRelatorio

                        Else
                            ' Imp_Destino 1 selects direct printing through PrintToPrinter. Any
                            ' other value uses the viewer's own print command.
                            If Imp_Destino = 1 Then
                                Dim Mudou_Cor_DAV As Boolean = False
                                ' With X_Controla_Impressao on, the note's X_NOTA_FISCAL_IMPRESSA
                                ' column is read first. A True value means the note was printed
                                ' before.
                                If X_Controla_Impressao = True Then
                                    Select Case Variaveis.frm_Chamou
                                        Case "frm_Notas_Faturamento_Danfe"
                                            Mudou_Cor_DAV = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_NOTA_FISCAL_IMPRESSA", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " + frm_Notas_Faturamento.lbl_Cod.Text, "", "")
                                        Case "frm_Outras_Notas_Danfe"
                                            Mudou_Cor_DAV = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_NOTA_FISCAL_IMPRESSA", "TBL_NOTAS_EMITIDAS", "CD_NOTA = " + frm_Outras_Notas.lbl_Cod.Text, "", "")
                                    End Select

                                    ' For a document printed before, the X_IMPRESSO formula is set
                                    ' to 1 and the viewer reloaded so the preview reflects it.
                                    ' Users without X_Permitir_Reimpressao_Danfe get only the
                                    ' warning. Others get the warning and then the viewer's print
                                    ' command, which does not write the printed flag again.
                                    If Mudou_Cor_DAV = True Then
                                        CrystalReportDocument.DataDefinition.FormulaFields.Item("X_IMPRESSO").Text = 1
                                        frm_Relatorio.Viewer.ReportSource = CrystalReportDocument
                                        Application.DoEvents()

                                        If Not Variaveis.X_Permitir_Reimpressao_Danfe Then
                                            MsgBox("Documento Atual já foi Impresso Anteriormente!" & vbCrLf & "Usuário Atual sem Permissão para Reimpressão.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                        Else
                                            MsgBox("Documento Atual já foi Impresso Anteriormente!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                            frm_Relatorio.Viewer.PrintReport()
                                        End If
                                    Else
                                        ' Direct printing uses a configured default printer when
                                        ' its name appears among the installed printers; otherwise
                                        ' the PrintDialog chooses the printer.
                                        Dim ImpressoraLaserInstalada As Boolean = False
                                        Dim ImpressoraChequeInstalada As Boolean = False
                                        Dim ImprimiuDocumento As Boolean = False
                                        Select Case Variaveis.frm_Chamou
                                            Case "frm_Notas_Faturamento_Danfe", "frm_Outras_Notas_Danfe"
                                                'Se tiver impressora Laser Instalada muda origem dos dados
                                                If Variaveis.Ds_Impressora_Padrao <> "" Then
                                                    ' The match is exact string equality against each
                                                    ' installed printer name. A configured name that
                                                    ' differs in any character leaves the flag False.
                                                    For Each sPrinters As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                                                        If sPrinters = Variaveis.Ds_Impressora_Padrao Then
                                                            ImpressoraLaserInstalada = True
                                                        End If
                                                    Next
                                                End If
                                        End Select

                                        Select Case Variaveis.frm_Chamou
                                            Case "frm_Financeiro_Cheques_Emitidos", "frm_Financeiro_Cheques_Impressao_Coletiva"

                                                'Se tiver impressora de cheque Instalada muda origem dos dados
                                                If Variaveis.Ds_Impressora_Padrao_Cheque <> "" Then
                                                    For Each sPrinters As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                                                        If sPrinters = Variaveis.Ds_Impressora_Padrao_Cheque Then
                                                            ImpressoraChequeInstalada = True
                                                        End If
                                                    Next
                                                End If
                                        End Select

                                        ' The dialog allows printing the current page or a page
                                        ' range, and its PrinterSettings supply copies, FromPage
                                        ' and ToPage to PrintToPrinter. When a configured printer
                                        ' is used, the dialog is never shown and its default
                                        ' settings give the copies and range.
                                        Dim pd As New System.Windows.Forms.PrintDialog()
                                        pd.AllowCurrentPage = True
                                        pd.AllowSomePages = True

                                        Dim dr As Windows.Forms.DialogResult

                                        ' DANFE callers with the laser printer found use that
                                        ' printer, and cheque callers use the cheque printer when
                                        ' it is found. Every other combination shows the dialog
                                        ' and copies its printer name whether or not the user
                                        ' confirms; printing itself waits for OK.
                                        If ImpressoraLaserInstalada Then
                                            Select Case Variaveis.frm_Chamou
                                                Case "frm_Notas_Faturamento_Danfe", "frm_Outras_Notas_Danfe"
                                                    CrystalReportDocument.PrintOptions.PrinterName = Variaveis.Ds_Impressora_Padrao
                                                Case Else
                                                    Select Case Variaveis.frm_Chamou
                                                        Case "frm_Financeiro_Cheques_Emitidos", "frm_Financeiro_Cheques_Impressao_Coletiva"
                                                            If ImpressoraChequeInstalada Then
                                                                CrystalReportDocument.PrintOptions.PrinterName = Variaveis.Ds_Impressora_Padrao_Cheque
                                                            Else
                                                                dr = pd.ShowDialog()
                                                                CrystalReportDocument.PrintOptions.PrinterName = pd.PrinterSettings.PrinterName
                                                            End If
                                                        Case Else
                                                            dr = pd.ShowDialog()
                                                            CrystalReportDocument.PrintOptions.PrinterName = pd.PrinterSettings.PrinterName
                                                    End Select
                                            End Select
                                        Else
                                            Select Case Variaveis.frm_Chamou
                                                Case "frm_Financeiro_Cheques_Emitidos", "frm_Financeiro_Cheques_Impressao_Coletiva"
                                                    If ImpressoraChequeInstalada Then
                                                        CrystalReportDocument.PrintOptions.PrinterName = Variaveis.Ds_Impressora_Padrao_Cheque
                                                    Else
                                                        dr = pd.ShowDialog()
                                                        CrystalReportDocument.PrintOptions.PrinterName = pd.PrinterSettings.PrinterName
                                                    End If
                                                Case Else
                                                    dr = pd.ShowDialog()
                                                    CrystalReportDocument.PrintOptions.PrinterName = pd.PrinterSettings.PrinterName
                                            End Select
                                        End If

                                        ' Margins are read back from PrintOptions after the
                                        ' printer name is set, and the same adjustment is applied
                                        ' before printing.
                                        pageMargins = New PageMargins
                                        pageMargins = CrystalReportDocument.PrintOptions.PageMargins
                                        pageMargins.topMargin = 0
                                        pageMargins.bottomMargin = 0
                                        pageMargins.leftMargin = pageMargins.leftMargin + 20
                                        CrystalReportDocument.PrintOptions.ApplyPageMargins(pageMargins)

                                        ' A print exception is shown to the user. ImprimiuDocumento
                                        ' stays False and the printed flag is not written.
                                        Try
                                            ' A found laser or cheque printer prints without any
                                            ' confirmation. Otherwise printing happens only when
                                            ' the dialog returned OK. Collation is passed as
                                            ' False.
                                            If ImpressoraLaserInstalada Then
                                                CrystalReportDocument.PrintToPrinter(CInt(pd.PrinterSettings.Copies), False, pd.PrinterSettings.FromPage, pd.PrinterSettings.ToPage)
                                                ImprimiuDocumento = True
                                            ElseIf ImpressoraChequeInstalada Then
                                                CrystalReportDocument.PrintToPrinter(CInt(pd.PrinterSettings.Copies), False, pd.PrinterSettings.FromPage, pd.PrinterSettings.ToPage)
                                                ImprimiuDocumento = True
                                            Else
                                                If dr = Windows.Forms.DialogResult.OK Then
                                                    CrystalReportDocument.PrintToPrinter(CInt(pd.PrinterSettings.Copies), False, pd.PrinterSettings.FromPage, pd.PrinterSettings.ToPage)
                                                    ImprimiuDocumento = True
                                                End If
                                            End If
                                        Catch ex As Exception
                                            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                        End Try

                                        ' Only a completed print under printed-flag control writes
                                        ' X_NOTA_FISCAL_IMPRESSA = 1 through CnBanco. GravarMD5
                                        ' then runs with the same key condition on the same table.
                                        ' CLng throws into the Catch when the code label is not
                                        ' numeric.
                                        If ImprimiuDocumento = True Then
                                            If X_Controla_Impressao = True Then
                                                Select Case Variaveis.frm_Chamou
                                                    Case "frm_Notas_Faturamento_Danfe"
                                                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Impressão Danfe."
                                                        Application.DoEvents()
                                                        Dim cn As ADODB.Connection = CnBanco
                                                        cn.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET X_NOTA_FISCAL_IMPRESSA = 1 WHERE CD_LANCAMENTO = " & CLng(frm_Notas_Faturamento.lbl_Cod.Text))

                                                        GravarMD5(String.Format("CD_LANCAMENTO = {0}", frm_Notas_Faturamento.lbl_Cod.Text), "TBL_NOTAS_FATURAMENTO", "")
                                                    Case "frm_Outras_Notas_Danfe"
                                                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Impressão Danfe."
                                                        Application.DoEvents()
                                                        Dim cn As ADODB.Connection = CnBanco
                                                        cn.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET X_NOTA_FISCAL_IMPRESSA = 1 WHERE CD_NOTA = " & CLng(frm_Outras_Notas.lbl_Cod.Text))

                                                        GravarMD5(String.Format("CD_NOTA = {0}", frm_Outras_Notas.lbl_Cod.Text), "TBL_NOTAS_EMITIDAS", "")
                                                End Select
                                            End If
                                        End If

                                    End If
                                Else
                                    frm_Relatorio.Viewer.PrintReport()
                                End If
                            End If
                        End If
                    ' Handles every caller not matched above with the same printing logic. It adds
                    ' a status message before the printed-flag lookup and lets the simplified
                    ' DANFE caller use the laser printer too.
                    Case Else
                        If Imp_Destino = 1 Then
                            Dim Mudou_Cor_DAV As Boolean = False
                            If X_Controla_Impressao = True Then
                                frm_Principal.st_Status.Text = "Aguarde... Verificando se Danfe foi Impressa."
                                Application.DoEvents()
                                Select Case Variaveis.frm_Chamou
                                    Case "frm_Notas_Faturamento_Danfe"
                                        Mudou_Cor_DAV = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_NOTA_FISCAL_IMPRESSA", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " + frm_Notas_Faturamento.lbl_Cod.Text, "", "")
                                    Case "frm_Outras_Notas_Danfe"
                                        Mudou_Cor_DAV = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_NOTA_FISCAL_IMPRESSA", "TBL_NOTAS_EMITIDAS", "CD_NOTA = " + frm_Outras_Notas.lbl_Cod.Text, "", "")
                                End Select

                                If Mudou_Cor_DAV = True Then
                                    CrystalReportDocument.DataDefinition.FormulaFields.Item("X_IMPRESSO").Text = 1
                                    frm_Relatorio.Viewer.ReportSource = CrystalReportDocument
                                    Application.DoEvents()

                                    If Not Variaveis.X_Permitir_Reimpressao_Danfe Then
                                        MsgBox("Documento Atual já foi Impresso Anteriormente!" & vbCrLf & "Usuário Atual sem Permissão para Reimpressão.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                    Else
                                        MsgBox("Documento Atual já foi Impresso Anteriormente!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                        frm_Relatorio.Viewer.PrintReport()
                                    End If

                                Else
                                    Dim ImpressoraLaserInstalada As Boolean = False
                                    Dim ImpressoraChequeInstalada As Boolean = False
                                    Dim ImprimiuDocumento As Boolean = False
                                    Select Case Variaveis.frm_Chamou
                                        Case "frm_Notas_Faturamento_Danfe", "frm_Outras_Notas_Danfe", "frm_Notas_Faturamento_Simplificado_Danfe"
                                            'Se tiver impressora Laser Instalada muda origem dos dados
                                            If Variaveis.Ds_Impressora_Padrao <> "" Then
                                                ' The brackets are stripped from the configured
                                                ' printer name before comparing, and the shared
                                                ' Ds_Impressora_Padrao keeps the stripped value: "[
                                                ' Printer1 ]" becomes "Printer1".
                                                Variaveis.Ds_Impressora_Padrao = Variaveis.Ds_Impressora_Padrao.Replace("[ ", "").Replace(" ]", "")
                                                For Each sPrinters As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                                                    If sPrinters = Variaveis.Ds_Impressora_Padrao Then
                                                        ImpressoraLaserInstalada = True
                                                    End If
                                                Next
                                            End If
                                    End Select

                                    Select Case Variaveis.frm_Chamou
                                        Case "frm_Financeiro_Cheques_Emitidos", "frm_Financeiro_Cheques_Impressao_Coletiva"

                                            'Se tiver impressora de cheque Instalada muda origem dos dados
                                            If Variaveis.Ds_Impressora_Padrao_Cheque <> "" Then
                                                For Each sPrinters As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                                                    If sPrinters = Variaveis.Ds_Impressora_Padrao_Cheque Then
                                                        ImpressoraChequeInstalada = True
                                                    End If
                                                Next
                                            End If
                                    End Select

                                    Dim pd As New System.Windows.Forms.PrintDialog()
                                    pd.AllowCurrentPage = True
                                    pd.AllowSomePages = True

                                    Dim dr As Windows.Forms.DialogResult

                                    If ImpressoraLaserInstalada Then
                                        Select Case Variaveis.frm_Chamou
                                            Case "frm_Notas_Faturamento_Danfe", "frm_Outras_Notas_Danfe", "frm_Notas_Faturamento_Simplificado_Danfe"
                                                CrystalReportDocument.PrintOptions.PrinterName = Variaveis.Ds_Impressora_Padrao
                                            Case Else
                                                Select Case Variaveis.frm_Chamou
                                                    Case "frm_Financeiro_Cheques_Emitidos", "frm_Financeiro_Cheques_Impressao_Coletiva"
                                                        If ImpressoraChequeInstalada Then
                                                            CrystalReportDocument.PrintOptions.PrinterName = Variaveis.Ds_Impressora_Padrao_Cheque
                                                        Else
                                                            dr = pd.ShowDialog()
                                                            CrystalReportDocument.PrintOptions.PrinterName = pd.PrinterSettings.PrinterName
                                                        End If
                                                    Case Else
                                                        dr = pd.ShowDialog()
                                                        CrystalReportDocument.PrintOptions.PrinterName = pd.PrinterSettings.PrinterName
                                                End Select
                                        End Select
                                    Else
                                        Select Case Variaveis.frm_Chamou
                                            Case "frm_Financeiro_Cheques_Emitidos", "frm_Financeiro_Cheques_Impressao_Coletiva"
                                                If ImpressoraChequeInstalada Then
                                                    CrystalReportDocument.PrintOptions.PrinterName = Variaveis.Ds_Impressora_Padrao_Cheque
                                                    ' When the cheque printer is set here, the document
                                                    ' is refreshed before printing; the other printer
                                                    ' selections do not refresh.
                                                    CrystalReportDocument.Refresh()
                                                Else
                                                    dr = pd.ShowDialog()
                                                    CrystalReportDocument.PrintOptions.PrinterName = pd.PrinterSettings.PrinterName
                                                End If
                                            Case Else
                                                dr = pd.ShowDialog()
                                                CrystalReportDocument.PrintOptions.PrinterName = pd.PrinterSettings.PrinterName
                                        End Select
                                    End If

                                    pageMargins = New PageMargins
                                    pageMargins = CrystalReportDocument.PrintOptions.PageMargins
                                    pageMargins.topMargin = 0
                                    pageMargins.bottomMargin = 0
                                    pageMargins.leftMargin = pageMargins.leftMargin + 20
                                    CrystalReportDocument.PrintOptions.ApplyPageMargins(pageMargins)

                                    Try
                                        If ImpressoraLaserInstalada Then
                                            CrystalReportDocument.PrintToPrinter(CInt(pd.PrinterSettings.Copies), False, pd.PrinterSettings.FromPage, pd.PrinterSettings.ToPage)
                                            ImprimiuDocumento = True
                                        ElseIf ImpressoraChequeInstalada Then
                                            CrystalReportDocument.PrintToPrinter(CInt(pd.PrinterSettings.Copies), False, pd.PrinterSettings.FromPage, pd.PrinterSettings.ToPage)
                                            ImprimiuDocumento = True
                                        Else
                                            If dr = Windows.Forms.DialogResult.OK Then
                                                CrystalReportDocument.PrintToPrinter(CInt(pd.PrinterSettings.Copies), False, pd.PrinterSettings.FromPage, pd.PrinterSettings.ToPage)
                                                ImprimiuDocumento = True
                                            End If
                                        End If
                                    Catch ex As Exception
                                        MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                                    End Try

                                    If ImprimiuDocumento = True Then
                                        If X_Controla_Impressao = True Then
                                            Select Case Variaveis.frm_Chamou
                                                Case "frm_Notas_Faturamento_Danfe"
                                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Impressão Danfe."
                                                    Application.DoEvents()
                                                    Dim cn As ADODB.Connection = CnBanco
                                                    cn.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET X_NOTA_FISCAL_IMPRESSA = 1 WHERE CD_LANCAMENTO = " & CLng(frm_Notas_Faturamento.lbl_Cod.Text))

                                                    GravarMD5(String.Format("CD_LANCAMENTO = {0}", frm_Notas_Faturamento.lbl_Cod.Text), "TBL_NOTAS_FATURAMENTO", "")
                                                Case "frm_Outras_Notas_Danfe"
                                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Impressão Danfe."
                                                    Application.DoEvents()
                                                    Dim cn As ADODB.Connection = CnBanco
                                                    cn.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET X_NOTA_FISCAL_IMPRESSA = 1 WHERE CD_NOTA = " & CLng(frm_Outras_Notas.lbl_Cod.Text))

                                                    GravarMD5(String.Format("CD_NOTA = {0}", frm_Outras_Notas.lbl_Cod.Text), "TBL_NOTAS_EMITIDAS", "")
                                            End Select
                                        End If
                                    End If
                                End If
                            Else
                                frm_Relatorio.Viewer.PrintReport()
                            End If
                        End If
                End Select

                ' Imp_Destino returns to 2 after the print stage, so direct printing happens again
                ' only when a caller sets it back to 1.
                Imp_Destino = 2

                ' This is the follow-up per caller after display: removing earlier session PDFs,
                ' exporting the files an e-mail may attach, attaching boletos and offering the
                ' e-mail form. Callers not listed only pass an e-mail origin to the preview.
                Select Case Variaveis.frm_Chamou
                    Case "frm_Notas_Faturamento_RPS", "frm_Notas_Faturamento_NFSe", "frm_Notas_Faturamento_NFSe_RPS", "frm_Notas_Faturamento_Dinamico_RPS", "frm_Notas_Faturamento_Dinamico_NFSe", "frm_Notas_Faturamento_Dinamico_NF"
                        ' The nfse object needs a context filled from the main form's status bar,
                        ' user, period and state labels, the module's connections and the company,
                        ' branch and user codes.
                        Dim ConexaoNFSE As New jalneMex.Conexao
                        ConexaoNFSE.Ds_Usuario = frm_Principal.st_Usuario.Text
                        ConexaoNFSE.Ds_Periodo = frm_Principal.st_Periodo.Text
                        ConexaoNFSE.Ds_UF = frm_Principal.st_UF.Text
                        ConexaoNFSE.st_Status_Principal = frm_Principal.st_Status
                        ConexaoNFSE.Tag_Exportacao = ""
                        ConexaoNFSE.frm_Pai_Principal = frm_Principal
                        ConexaoNFSE.CnBanco_Principal = CnBanco
                        ConexaoNFSE.CnBanco_Log_Principal = CnBanco_Log
                        ConexaoNFSE.X_Database_Log_Principal = X_Database_Log
                        ConexaoNFSE.Codigo_Empresa_Principal = Codigo_Empresa
                        ConexaoNFSE.Codigo_Filial_Principal = Codigo_Filial
                        ConexaoNFSE.Codigo_Usuario_Principal = Codigo_Usuario
                        ConexaoNFSE.ErrorProvider_Principal = frm_Principal.ErrorProvider
                        ConexaoNFSE.img_Menus_Principal = frm_Principal.img_Menus
                        ConexaoNFSE.sta_Menu_Principal = frm_Principal.sta_Menu
                        Dim NotaServico = New nfse(ConexaoNFSE)

                        Dim Ds_Software As String
                        ' DS_SOFTWARE_NFSE for the current company and branch selects the PDF rule
                        ' below. The RPS print URL is read for the environment reported by
                        ' NotaServico.Ambiente_NFSE().
                        Ds_Software = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "DS_SOFTWARE_NFSE", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " And CD_EMPRESA = " & Codigo_Empresa, "", "")

                        Dim Ds_Url_Rps As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "DS_URL", "TBL_NFSE_WEBSERVICE", "DS_SERVICO = '" + "Link Impressão RPS" + "' AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial & " AND NR_AMBIENTE  = " & NotaServico.Ambiente_NFSE(), "", "")

                        frm_Principal.st_Status.Text = "Aguarde... Verificando se Envia Boleto."
                        Application.DoEvents()

                        Select Case Variaveis.frm_Chamou
                            Case "frm_Notas_Faturamento_RPS"
                                ' A boleto is attached only when the client entity has
                                ' X_ENVIAR_BOLETO_PDF set. The note code comes from the form, or
                                ' from the current grid row, that matches the caller.
                                If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_ENVIAR_BOLETO_PDF", "TBL_ENTIDADES", "CD_ENTIDADE = " & Val(frm_Notas_Faturamento.txt_Cliente.Text), "", "") Then
                                    Abrir_Imagem_Boleto("TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " + frm_Notas_Faturamento.lbl_Cod.Text, frm_Notas_Faturamento.lbl_Cod.Text)
                                End If
                            Case "frm_Notas_Faturamento_NFSe_RPS", "frm_Notas_Faturamento_NFSe"
                                If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_ENVIAR_BOLETO_PDF", "TBL_ENTIDADES", "CD_ENTIDADE = " & Val(frm_Notas_Faturamento_NFSe.txt_Cliente.Text), "", "") Then
                                    Abrir_Imagem_Boleto("TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " + frm_Notas_Faturamento_NFSe.lbl_Cod.Text, frm_Notas_Faturamento_NFSe.lbl_Cod.Text)
                                End If
                            Case "frm_Notas_Faturamento_Dinamico_RPS", "frm_Notas_Faturamento_Dinamico_NFSe", "frm_Notas_Faturamento_Dinamico_NF"
                                If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_ENVIAR_BOLETO_PDF", "TBL_ENTIDADES", "CD_ENTIDADE = " & frm_Notas_Faturamento_Dinamico.dgv_Nota.CurrentRow.Cells("CD_CLIENTE").Value, "", "") Then
                                    Abrir_Imagem_Boleto("TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value, frm_Notas_Faturamento_Dinamico.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value)
                                End If
                        End Select

                        frm_Principal.st_Status.Text = "Aguarde... Exportando Relatório PDF."
                        Application.DoEvents()
                        ' For these providers, the session NFSE_ PDF is replaced with this report.
                        ' For BOA-NOTA, the old file is removed and a new one is written only when
                        ' the branch CNPJ, stripped of dots, slash and dash, is not numeric, or
                        ' when no RPS print URL is configured. Other provider names keep the NFSE_
                        ' copy exported earlier.
                        Select Case Ds_Software
                            Case "AGILI", "DBSELLER", "DUETO", "DSFNET", "ELOTECH", "EQUIPLANO", "FLY-NOTA", "FINTELISS", "GINFES", "GOV-DIGITAL", "GOVBR", "INFISC", "IPM WS", "ISSINTEL", "ISSNET", "NOTACONTROL",
                                 "NOTA LEGAL", "BHSISS", "PUBLICA", "WEBISS", "SIGISS", "THEMA", "ISS ONLINE", "GEFISCO", "SMARAPD"
                                If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\NFSE_" & Sessao_ID & ".pdf") Then
                                    System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\NFSE_" & Sessao_ID & ".pdf")
                                End If
                                CrystalReportDocument.ExportToDisk(ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\RelatoriosPDF\NFSE_" & Sessao_ID & ".pdf")
                            Case "BOA-NOTA"
                                frm_Principal.st_Status.Text = "Aguarde... Buscando CNPJ Empresa."
                                Application.DoEvents()
                                Dim Empr_CNPJ = Replace(Replace(Replace(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "NR_CPFCNPJ", "SEL_EMPRESAS_FILIAIS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", ""), ".", ""), "/", ""), "-", "")

                                If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\NFSE_" & Sessao_ID & ".pdf") Then
                                    System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\NFSE_" & Sessao_ID & ".pdf")
                                End If

                                If Not IsNumeric(Empr_CNPJ) OrElse Trim(Ds_Url_Rps) = "" Then
                                    CrystalReportDocument.ExportToDisk(ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\RelatoriosPDF\NFSE_" & Sessao_ID & ".pdf")
                                End If
                            Case "PRÓPRIO DO MUNICÍPIO"
                                Dim Ds_Municipio_Cod_Rais As String = NotaServico.Cod_Rais_Municipio
                                ' Under the municipality's own system, the PDF is regenerated only
                                ' for the five listed municipality codes. Any other code keeps the
                                ' earlier copy.
                                If Ds_Municipio_Cod_Rais = "4108304" Or Ds_Municipio_Cod_Rais = "4318705" Or Ds_Municipio_Cod_Rais = "2927408" Or Ds_Municipio_Cod_Rais = "3136702" Or Ds_Municipio_Cod_Rais = "3550308" Then
                                    If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\NFSE_" & Sessao_ID & ".pdf") Then
                                        System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\NFSE_" & Sessao_ID & ".pdf")
                                    End If
                                    CrystalReportDocument.ExportToDisk(ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\RelatoriosPDF\NFSE_" & Sessao_ID & ".pdf")
                                End If
                        End Select

                        ' The dynamic NFS-e and NF callers skip the e-mail question; the others
                        ' offer to open frm_Email.
                        Select Case Variaveis.frm_Chamou
                            Case "frm_Notas_Faturamento_Dinamico_NFSe", "frm_Notas_Faturamento_Dinamico_NF"
                            Case Else
                                If MsgBox("Enviar Informações para o Destinatário/Cliente?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                    Centra_Pesquisa_Sem_Maximizar(frm_Email)
                                End If
                        End Select
                    ' Clears the session attachment files, including Relatorio_, which the earlier
                    ' export wrote when the layout was not a boleto. That file exists afterwards
                    ' only if the client's X_ENVIAR_DANFE_PDF flag re-exports it. Attachments are
                    ' prepared only when ed_Status reads "2".
                    Case "frm_Notas_Faturamento"

                        frm_Principal.st_Status.Text = "Aguarde... Excluindo Arquivos Temporários."
                        Application.DoEvents()

                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf")
                        End If

                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", Cod_Lancamento) & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", Cod_Lancamento) & Sessao_ID & ".pdf")
                        End If

                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & ".pdf")
                        End If
                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf")
                        End If

                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_ONLINE_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_ONLINE_" & Sessao_ID & ".pdf")
                        End If

                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Relatorio_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Relatorio_" & Sessao_ID & ".pdf")
                        End If

                        If frm_Notas_Faturamento.ed_Status.Text = "2" Then

                            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_ENVIAR_DANFE_PDF", "TBL_ENTIDADES", "CD_ENTIDADE = " & Val(frm_Notas_Faturamento.txt_Cliente.Text), "", "") Then
                                CrystalReportDocument.ExportToDisk(ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\RelatoriosPDF\Relatorio_" & Sessao_ID & ".pdf")
                            End If

                            ' verificaGeracaoBoleto gates the boleto attachment. When it returns
                            ' False, the user is told grouped installments were found and no
                            ' boletos go to the e-mail. Otherwise a boleto is attached only when
                            ' both the wallet's X_IMPRIME_BOLETO and the client's
                            ' X_ENVIAR_BOLETO_PDF are set.
                            If verificaGeracaoBoleto(CInt(frm_Notas_Faturamento.lbl_Cod.Text)) Then
                                frm_Principal.st_Status.Text = "Aguarde... Verificando se Envia Boleto."
                                Application.DoEvents()
                                If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_IMPRIME_BOLETO", "TBL_FINANCEIRO_CARTEIRA", "(CD_CARTEIRA = " & Val(frm_Notas_Faturamento.txt_Carteira.Text) & ")", "", "") Then
                                    If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_ENVIAR_BOLETO_PDF", "TBL_ENTIDADES", "CD_ENTIDADE = " & Val(frm_Notas_Faturamento.txt_Cliente.Text), "", "") Then
                                        Abrir_Imagem_Boleto("TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " + frm_Notas_Faturamento.lbl_Cod.Text, frm_Notas_Faturamento.lbl_Cod.Text)
                                    End If
                                End If
                            Else
                                MsgBox("Atenção! Foram encontradas parcelas agrupadas, os boletos não serão anexados ao e-mail!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
                            End If
                        End If

                    ' Performs the same cleanup as the note screen and also removes Danfe_ONLINE.
                    ' Everything after the cleanup depends on the NFe status check that follows.
                    Case "frm_Notas_Faturamento_Danfe"
                        frm_Principal.st_Status.Text = "Aguarde... Excluindo Arquivos Temporários."
                        Application.DoEvents()

                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf")
                        End If

                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", Cod_Lancamento) & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", Cod_Lancamento) & Sessao_ID & ".pdf")
                        End If

                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & ".pdf")
                        End If
                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf")
                        End If

                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_ONLINE_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_ONLINE_" & Sessao_ID & ".pdf")
                        End If

                        ' Mid compares the first three characters of ed_Status_NFE with "100". Any
                        ' other text skips all exports and the e-mail step for this note.
                        If Mid(frm_Notas_Faturamento.ed_Status_NFE.Text, 1, 3) = "100" Then

                            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_ENVIAR_DANFE_PDF", "TBL_ENTIDADES", "CD_ENTIDADE = " & Val(frm_Notas_Faturamento.txt_Cliente.Text), "", "") Then
                                CrystalReportDocument.ExportToDisk(ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf")
                            End If

                            If verificaGeracaoBoleto(CInt(frm_Notas_Faturamento.lbl_Cod.Text)) Then
                                frm_Principal.st_Status.Text = "Aguarde... Verificando se Envia Boleto."
                                Application.DoEvents()
                                If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_IMPRIME_BOLETO", "TBL_FINANCEIRO_CARTEIRA", "(CD_CARTEIRA = " & Val(frm_Notas_Faturamento.txt_Carteira.Text) & ")", "", "") Then
                                    If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_ENVIAR_BOLETO_PDF", "TBL_ENTIDADES", "CD_ENTIDADE = " & Val(frm_Notas_Faturamento.txt_Cliente.Text), "", "") Then
                                        Abrir_Imagem_Boleto("TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " + frm_Notas_Faturamento.lbl_Cod.Text, frm_Notas_Faturamento.lbl_Cod.Text)
                                    End If
                                End If
                            Else
                                MsgBox("Atenção! Foram encontradas parcelas agrupadas, os boletos não serão anexados ao e-mail!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
                            End If

                            frm_Principal.st_Status.Text = "Aguarde... Exportando Relatório PDF."
                            Application.DoEvents()
                            ' Danfe_ONLINE is exported for every note that passes the status
                            ' check, independent of the client's PDF flag.
                            CrystalReportDocument.ExportToDisk(ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_ONLINE_" & Sessao_ID & ".pdf")

                            ' X_Armazena_XML is compared as text with "True", not as a Boolean.
                            If Variaveis.X_Armazena_XML = "True" Then
                                Armazena_XML_WCF(0, frm_Notas_Faturamento.ed_NFE.Text, frm_Notas_Faturamento.txt_Cliente.Text, frm_Notas_Faturamento.lbl_Cod.Text, Nothing)
                            End If
                            ' When the options ask for confirmation, Yes opens frm_Email for the
                            ' note's client. In every other case, including a No answer, the
                            ' ElseIf query runs. If the system configuration enables note e-mails,
                            ' the client wants DANFE PDFs and the client has a non-blank e-mail, a
                            ' hidden frm_Email instance loads, sends and is disposed without
                            ' further questions.
                            If Opcoes.X_Solicitar_Envio_Email AndAlso MsgBox("Enviar Informações para o Destinatário/Cliente?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                frm_Email._cdEntidade = frm_Notas_Faturamento.txt_Cliente.Text
                                Centra_Pesquisa_Sem_Maximizar(frm_Email)
                            ElseIf Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Boolean)($"SELECT CASE WHEN C.X_ENVIAR_EMAIL_NOTAS_FATURAMENTO = 1 AND E.X_ENVIAR_DANFE_PDF = 1 AND ISNULL(LTRIM(RTRIM(E.DS_EMAIL)), '') <> '' THEN CAST(1 AS bit) ELSE CAST(0 AS bit) END AS RESULTADO FROM TBL_CONFIGURACOES_PADRAO_SISTEMA C CROSS JOIN TBL_ENTIDADES E WHERE E.CD_ENTIDADE = {Val(frm_Notas_Faturamento.txt_Cliente.Text)}") Then
                                Dim FormularioEmail = New frm_Email() With {._cdEntidade = frm_Notas_Faturamento.txt_Cliente.Text}

                                FormularioEmail.FormLoad()
                                FormularioEmail.FormShow()
                                FormularioEmail.Executar_Envio_Email()
                                FormularioEmail.Dispose()
                            End If
                        End If

                    Case "frm_Outras_Notas_Danfe"
                        frm_Principal.st_Status.Text = "Aguarde... Excluindo Arquivos Temporários."
                        Application.DoEvents()

                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf")
                        End If

                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", Cod_Lancamento) & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", Cod_Lancamento) & Sessao_ID & ".pdf")
                        End If

                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & ".pdf")
                        End If
                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf")
                        End If

                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_ONLINE_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_ONLINE_" & Sessao_ID & ".pdf")
                        End If

                        ' Here the Danfe_ PDF follows only the entity flag and Danfe_ONLINE is
                        ' always written, with no status check. Only the e-mail question requires
                        ' a status starting with "100".
                        If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_ENVIAR_DANFE_PDF", "TBL_ENTIDADES", "CD_ENTIDADE = " & Val(frm_Outras_Notas.txt_Entidade.Text), "", "") Then
                            CrystalReportDocument.ExportToDisk(ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf")
                        End If

                        frm_Principal.st_Status.Text = "Aguarde... Verificando Exportando Relatório PDF."
                        Application.DoEvents()
                        CrystalReportDocument.ExportToDisk(ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_ONLINE_" & Sessao_ID & ".pdf")

                        If Variaveis.X_Armazena_XML = "True" Then
                            Armazena_XML_WCF(1, frm_Outras_Notas.ed_NFE.Text, frm_Outras_Notas.txt_Entidade.Text, frm_Outras_Notas.lbl_Cod.Text, Nothing)
                        End If
                        If Mid(frm_Outras_Notas.ed_Status_NFE.Text, 1, 3) = "100" AndAlso MsgBox("Enviar Informações para o Destinatário/Cliente?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Centra_Pesquisa_Sem_Maximizar(frm_Email)
                        End If

                    Case "frm_Pedidos_Faturamento_Agrupado_Danfe"
                        frm_Principal.st_Status.Text = "Aguarde... Excluindo Arquivos Temporários."
                        Application.DoEvents()
                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf")
                        End If
                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", Cod_Lancamento) & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", Cod_Lancamento) & Sessao_ID & ".pdf")
                        End If
                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & ".pdf")
                        End If
                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf")
                        End If

                        ' A grid value of "100" in CD_STATUS_NFE_RETORNO gates everything.
                        ' EnviarEmail is True without asking when the options do not request
                        ' confirmation; otherwise it is True for any answer other than No.
                        If frm_Pedidos_Faturamento_Agrupado.dgv_Nota.CurrentRow.Cells("CD_STATUS_NFE_RETORNO").Value = "100" Then
                            Dim EnviarEmail As Boolean = Not Opcoes.X_Solicitar_Envio_Email OrElse MsgBox("Enviar Informações para o Destinatário/Cliente?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) <> MsgBoxResult.No
                            If EnviarEmail Then
                                frm_Principal.st_Status.Text = "Aguarde... Verificando se Envia Danfe."
                                Application.DoEvents()
                                If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_ENVIAR_DANFE_PDF", "TBL_ENTIDADES", "CD_ENTIDADE = " & frm_Pedidos_Faturamento_Agrupado.dgv_Nota.CurrentRow.Cells("CD_CLIENTE_NOTA").Value, "", "") Then
                                    CrystalReportDocument.ExportToDisk(ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf")
                                End If

                                ' Only notes whose DS_ORIGEM_NF is "NFV" get a boleto attached.
                                If frm_Pedidos_Faturamento_Agrupado.dgv_Nota.CurrentRow.Cells("DS_ORIGEM_NF").Value = "NFV" Then
                                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Envia Boleto."
                                    Application.DoEvents()
                                    If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_ENVIAR_BOLETO_PDF", "TBL_ENTIDADES", "CD_ENTIDADE = " & frm_Pedidos_Faturamento_Agrupado.dgv_Nota.CurrentRow.Cells("CD_CLIENTE_NOTA").Value, "", "") Then
                                        Abrir_Imagem_Boleto("TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value, frm_Pedidos_Faturamento_Agrupado.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value)
                                    End If
                                End If
                            End If
                            ' When confirmation was not requested, the attachments are prepared
                            ' but frm_Email is not opened, because leaving the Select here skips
                            ' that call.
                            If Not Opcoes.X_Solicitar_Envio_Email Then Exit Select
                            If EnviarEmail Then Centra_Pesquisa_Sem_Maximizar(frm_Email)
                        End If

                    ' Follows the same flow as the grouped-order case, but the boleto check does
                    ' not depend on DS_ORIGEM_NF.
                    Case "frm_Notas_Faturamento_Dinamico_Danfe"
                        frm_Principal.st_Status.Text = "Aguarde... Excluindo Arquivos Temporários."
                        Application.DoEvents()

                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf")
                        End If

                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", Cod_Lancamento) & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", Cod_Lancamento) & Sessao_ID & ".pdf")
                        End If

                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & ".pdf")
                        End If
                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf")
                        End If

                        If frm_Notas_Faturamento_Dinamico.dgv_Nota.CurrentRow.Cells("CD_STATUS_NFE_RETORNO").Value = "100" Then
                            Dim EnviarEmail As Boolean = Not Opcoes.X_Solicitar_Envio_Email OrElse MsgBox("Enviar Informações para o Destinatário/Cliente?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) <> MsgBoxResult.No
                            If EnviarEmail Then
                                frm_Principal.st_Status.Text = "Aguarde... Verificando se Envia Danfe."
                                Application.DoEvents()

                                If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_ENVIAR_DANFE_PDF", "TBL_ENTIDADES", "CD_ENTIDADE = " & frm_Notas_Faturamento_Dinamico.dgv_Nota.CurrentRow.Cells("CD_CLIENTE").Value, "", "") Then
                                    CrystalReportDocument.ExportToDisk(ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf")
                                End If

                                frm_Principal.st_Status.Text = "Aguarde... Verificando se Envia Boleto."
                                Application.DoEvents()

                                If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_ENVIAR_BOLETO_PDF", "TBL_ENTIDADES", "CD_ENTIDADE = " & frm_Notas_Faturamento_Dinamico.dgv_Nota.CurrentRow.Cells("CD_CLIENTE").Value, "", "") Then
                                    Abrir_Imagem_Boleto("TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value, frm_Notas_Faturamento_Dinamico.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value)
                                End If

                            End If
                            If Not Opcoes.X_Solicitar_Envio_Email Then Exit Select
                            If EnviarEmail Then Centra_Pesquisa_Sem_Maximizar(frm_Email)
                        End If

                    ' Follows the same flow as the dynamic notes case, reading the current row of
                    ' frm_Outras_Notas_Dinamico.
                    Case "frm_Outras_Notas_Dinamico_Danfe"
                        frm_Principal.st_Status.Text = "Aguarde... Excluindo Arquivos Temporários."
                        Application.DoEvents()
                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf")
                        End If
                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", Cod_Lancamento) & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", Cod_Lancamento) & Sessao_ID & ".pdf")
                        End If
                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & ".pdf")
                        End If
                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf")
                        End If

                        If frm_Outras_Notas_Dinamico.dgv_Nota.CurrentRow.Cells("CD_STATUS_NFE_RETORNO").Value = "100" Then
                            Dim EnviarEmail As Boolean = Not Opcoes.X_Solicitar_Envio_Email OrElse MsgBox("Enviar Informações para o Destinatário/Cliente?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) <> MsgBoxResult.No
                            If EnviarEmail Then
                                frm_Principal.st_Status.Text = "Aguarde... Verificando se Envia Danfe."
                                Application.DoEvents()

                                If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_ENVIAR_DANFE_PDF", "TBL_ENTIDADES", "CD_ENTIDADE = " & frm_Outras_Notas_Dinamico.dgv_Nota.CurrentRow.Cells("CD_CLIENTE").Value, "", "") Then
                                    CrystalReportDocument.ExportToDisk(ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf")
                                End If

                                frm_Principal.st_Status.Text = "Aguarde... Verificando se Envia Boleto."
                                Application.DoEvents()

                                If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_ENVIAR_BOLETO_PDF", "TBL_ENTIDADES", "CD_ENTIDADE = " & frm_Outras_Notas_Dinamico.dgv_Nota.CurrentRow.Cells("CD_CLIENTE").Value, "", "") Then
                                    Abrir_Imagem_Boleto("TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & frm_Outras_Notas_Dinamico.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value, frm_Outras_Notas_Dinamico.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value)
                                End If
                            End If
                            If Not Opcoes.X_Solicitar_Envio_Email Then Exit Select
                            If EnviarEmail Then Centra_Pesquisa_Sem_Maximizar(frm_Email)
                        End If

                    ' Follows the same flow as the grouped-order case, reading the current row of
                    ' the collective printing grid.
                    Case "frm_Impressao_Coletiva_Notas_Fiscais_Danfe"
                        frm_Principal.st_Status.Text = "Aguarde... Excluindo Arquivos Temporários."
                        Application.DoEvents()
                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf")
                        End If
                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", Cod_Lancamento) & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", Cod_Lancamento) & Sessao_ID & ".pdf")
                        End If
                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & ".pdf")
                        End If
                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf")
                        End If

                        If frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("CD_STATUS_NFE_RETORNO").Value = "100" Then
                            Dim EnviarEmail As Boolean = Not Opcoes.X_Solicitar_Envio_Email OrElse MsgBox("Enviar Informações para o Destinatário/Cliente?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) <> MsgBoxResult.No
                            If EnviarEmail Then
                                frm_Principal.st_Status.Text = "Aguarde... Verificando se Envia Danfe."
                                Application.DoEvents()
                                If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_ENVIAR_DANFE_PDF", "TBL_ENTIDADES", "CD_ENTIDADE = " & frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("CD_CLIENTE").Value, "", "") Then
                                    CrystalReportDocument.ExportToDisk(ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf")
                                End If
                                If frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("DS_ORIGEM_NF").Value = "NFV" Then
                                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Envia Boleto."
                                    Application.DoEvents()
                                    If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_ENVIAR_BOLETO_PDF", "TBL_ENTIDADES", "CD_ENTIDADE = " & frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("CD_CLIENTE").Value, "", "") Then
                                        Abrir_Imagem_Boleto("TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value, frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value)
                                    End If
                                End If
                            End If
                            If Not Opcoes.X_Solicitar_Envio_Email Then Exit Select
                            If EnviarEmail Then Centra_Pesquisa_Sem_Maximizar(frm_Email)
                        End If

                    Case "frm_Financeiro_Boletos"
                        frm_Principal.st_Status.Text = "Aguarde... Excluindo Arquivos Temporários."
                        Application.DoEvents()

                        ' The cleanup names here carry an optional code suffix: Sessao_ID A1 with
                        ' Cod_Lancamento 57 gives Danfe_A1_57.pdf, and with 0 gives Danfe_A1.pdf.
                        ' The \Arquivos boleto name uses the code as elsewhere in the method.
                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & If(Cod_Lancamento <> 0, $"_{Cod_Lancamento}", "") & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & If(Cod_Lancamento <> 0, $"_{Cod_Lancamento}", "") & ".pdf")
                        End If

                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", Cod_Lancamento) & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", Cod_Lancamento) & Sessao_ID & ".pdf")
                        End If

                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & If(Cod_Lancamento <> 0, $"_{Cod_Lancamento}", "") & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & If(Cod_Lancamento <> 0, $"_{Cod_Lancamento}", "") & ".pdf")
                        End If

                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & If(Cod_Lancamento <> 0, $"_{Cod_Lancamento}", "") & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & If(Cod_Lancamento <> 0, $"_{Cod_Lancamento}", "") & ".pdf")
                        End If

                        frm_Principal.st_Status.Text = "Aguarde... Exportando Relatório PDF."
                        Application.DoEvents()

                        ' The boleto PDF is written to RelatoriosPDF\Boleto_{Sessao_ID}.pdf
                        ' without the code suffix, then handed to SalvarBoletoBancoDados with the
                        ' launch code.
                        Dim _PathArquivo As String = $"{My.Application.Info.DirectoryPath}\RelatoriosPDF\Boleto_{Sessao_ID}.pdf"

                        CrystalReportDocument.ExportToDisk(ExportFormatType.PortableDocFormat, _PathArquivo)
                        SalvarBoletoBancoDados(Opcoes.DadosBoleto, _PathArquivo, Cod_Lancamento)
                        ' The Tag of frm_Financeiro_Boletos tells which screen opened it. From
                        ' notes, the boleto image is stored on the note row; from receivable
                        ' titles, the preview receives the Tag as its e-mail origin.
                        Select Case frm_Financeiro_Boletos.Tag
                            Case "frm_Notas_Faturamento"
                                Grava_Imagem_Boleto("TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " + frm_Notas_Faturamento.lbl_Cod.Text)
                            Case "frm_Financeiro_Titulos_AReceber"
                                frm_Relatorio.frm_Chamou_Email = frm_Financeiro_Boletos.Tag
                        End Select

                    Case "frm_Financeiro_Agrupamento_Fatura"

                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", Cod_Lancamento) & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", Cod_Lancamento) & Sessao_ID & ".pdf")
                        End If

                        ' The grouped invoice boleto is written to
                        ' \Arquivos\Boleto_{Sessao_ID}.pdf and handed to SalvarBoletoBancoDados
                        ' with the launch code.
                        Dim _PathArquivo As String = $"{My.Application.Info.DirectoryPath}\Arquivos\Boleto_{Sessao_ID}.pdf"
                        CrystalReportDocument.ExportToDisk(ExportFormatType.PortableDocFormat, _PathArquivo)
                        SalvarBoletoBancoDados(Opcoes.DadosBoleto, _PathArquivo, Cod_Lancamento)
                    Case "frm_Orcamentos", "frm_Orcamentos_DAV", "frm_Orcamentos_Balcao"

                        frm_Principal.st_Status.Text = "Aguarde... Excluindo Arquivos Temporários."
                        Application.DoEvents()

                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf")
                        End If

                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", Cod_Lancamento) & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", Cod_Lancamento) & Sessao_ID & ".pdf")
                        End If

                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & ".pdf")
                        End If
                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf")
                        End If
                        ' For budgets, the PDF is exported as Relatorio_ only when the user
                        ' accepts sending, and frm_Email then opens.
                        If MsgBox("Enviar Orçamento para o Cliente?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            CrystalReportDocument.ExportToDisk(ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\RelatoriosPDF\Relatorio_" & Sessao_ID & ".pdf")
                            Centra_Pesquisa_Sem_Maximizar(frm_Email)
                        End If

                    Case "frm_Pedidos", "frm_Pedidos_Balcao", "frm_Pedidos_Modelo2", "frm_Pedidos_Modelo3", "frm_Pedidos_Rapido",
                         "frm_Pedidos_Rapido_Modelo3", "frm_Pedidos_Rapido_Modelo2", "frm_Pedidos_Rapido_PD_Interno", "frm_Pedidos_Balcao_Modelo2", "frm_Pedidos_Balcao_Modelo3"
                        frm_Principal.st_Status.Text = "Aguarde... Excluindo Arquivos Temporários."
                        Application.DoEvents()
                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf")
                        End If
                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", Cod_Lancamento) & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", Cod_Lancamento) & Sessao_ID & ".pdf")
                        End If
                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & ".pdf")
                        End If
                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf")
                        End If
                        '
                        frm_Principal.st_Status.Text = "Aguarde... Verificando se Envia Email."
                        Application.DoEvents()
                        ' For orders, the question is asked only when TBL_CONFIGURACOES_PEDIDOS
                        ' has X_ENVIAR_EMAIL set for the company and branch; AndAlso skips the
                        ' prompt otherwise.
                        If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_ENVIAR_EMAIL", "TBL_CONFIGURACOES_PEDIDOS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "") AndAlso MsgBox("Enviar Pedido para o Cliente?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            CrystalReportDocument.ExportToDisk(ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\RelatoriosPDF\Relatorio_" & Sessao_ID & ".pdf")
                            Centra_Pesquisa_Sem_Maximizar(frm_Email)
                        End If

                    Case "frm_Compras_Cotacao"
                        ' The quotation screen's Tag becomes the preview's e-mail origin.
                        frm_Relatorio.frm_Chamou_Email = frm_Compras_Cotacao.Tag
                    Case Else

                        ' Among the remaining callers, only the commissions report passes its own
                        ' name to the preview as the e-mail origin.
                        Select Case Variaveis.frm_Chamou_Relatorio
                            Case "frm_Rel_Faturamento_Comissoes_Faturamento"
                                frm_Relatorio.frm_Chamou_Email = Variaveis.frm_Chamou_Relatorio
                        End Select

                End Select
            End If

            ' Clearing both caller names makes the next call start without stale routing. This
            ' line runs only on normal completion, not after an Exit Sub or an exception.
            Variaveis.frm_Chamou_Relatorio = String.Empty
            Variaveis.frm_Chamou = String.Empty

            ' Drops the local references to the logon objects; the document itself is handled in
            ' the Finally block.
            Conexao = Nothing

            BaseDados = Nothing
            TabelaInfoLogon = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception

            ' The message names this method as the event's nature. The partly built form and the
            ' document are still handled in the Finally block.
            Trata_Erros(EX.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)

        Finally
            ' Close and Dispose run on every path, including both Exit Sub statements and the
            ' Catch. While an open preview still shows the document, they run when that preview
            ' is disposed (closed, or replaced by the next preview of the same caller).
            If frm_Relatorio Is Nothing OrElse Not frm_Relatorio.Visible Then
                ' Reached when no form exists or the form is not visible: display off, rapid
                ' printing, or a modal dialog already closed. The document is released now, and a
                ' form that was created is disposed as well.
                CrystalReportDocument.Close()
                CrystalReportDocument.Dispose()
                CrystalReportDocument = Nothing
                If frm_Relatorio IsNot Nothing Then frm_Relatorio.Dispose()
            Else
                ' The handler captures Documento_Preview, a local, so it keeps its own reference
                ' to this call's document until the preview is disposed.
                Dim Documento_Preview As ReportDocument = CrystalReportDocument
                AddHandler frm_Relatorio.Disposed, Sub()
                                                       Documento_Preview.Close()
                                                       Documento_Preview.Dispose()
                                                   End Sub
            End If
        End Try

    End Sub


End Module
