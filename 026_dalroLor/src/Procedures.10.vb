' Exports a Crystal report to a PDF file under the application's Arquivos folder.
' Gera_PDF_Relatorio resolves the report file, points the report and its tables at the configured
' SQL Server login, and fills formula fields. Which subreports, decimal settings and export file
' name it uses depends on the shared frm_Chamou value. For the NF-e callers, the selected grid row
' supplies the file name and the entity whose X_ENVIAR_DANFE_PDF flag decides whether anything is
' exported. The shared caller values, frm_Chamou and Ds_Formula_Relatorio, must be set before the
' call, and they are cleared after a successful export.
Imports System.Data.SqlClient
Imports System.IO.File
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports VelmeZa
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresaria.DBO
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Core.ConverterXMLEmPDF
Imports System.Xml.Serialization
Imports IntegradorTerceiroDocFiscal
Imports System.Drawing.Printing
Imports System.Reflection
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.SuporteOnline
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports System.Runtime.InteropServices.ComTypes
Imports IntegradorTerceiroDocFiscal.EntitiesDocFiscal
Imports calviFen.DeclaracaoImportacao
Imports Mivorio.ViaCep.Dtos

Partial Module Procedures

    Public Sub Gera_PDF_Relatorio(ByVal Ds_Relatorio As String, ByVal Ds_Titulo As String, ByVal Ds_Titulo_Relatorio As String)
        Dim Cryrpt As ReportDocument
        Cryrpt = New ReportDocument
        Try
            ' The status text is set and DoEvents is called so the status bar repaints before the
            ' slow report loading starts.
            frm_Principal.st_Status.Text = "Aguarde... Gerando PDV dos Relatórios."
            Application.DoEvents()

            ' A non-numeric zoom value is reset to the default "120". For example, an empty or
            ' "abc" value becomes "120".
            If Not IsNumeric(Nr_Zoom) Then
                Nr_Zoom = "120"
            End If

            ' The print style is forced to 1 before the report path is resolved, so
            ' Configura_Relatorio always receives style 1 here.
            Imp_Estilo = 1

            ' Configura_Relatorio is called twice: once to test for an empty result and once to
            ' take the path. An empty string is treated as a cancelled print. The Exit Sub still
            ' runs the Finally block, so the report document is closed and disposed on that path
            ' too.
            If Configura_Relatorio(Imp_Estilo, Ds_Relatorio) <> "" Then
                Cryrpt.FileName = Configura_Relatorio(Imp_Estilo, Ds_Relatorio)
            Else
                frm_Principal.st_Status.Text = "Pronto. Impressão Cancelada."
                Exit Sub
            End If

            ' The loading indicator starts only after a report path was found, so the cancelled
            ' path never needs to close it.
            Loading_Inicia(False)

            Dim frmVisualizaRelatorio As New frm_Relatorio_Padrao
            ' ProperCase capitalises the first letter of each word, so "DANFE NOTA" becomes "Danfe
            ' Nota" in the window caption.
            Ds_Titulo = StrConv(Ds_Titulo, VbStrConv.ProperCase)
            frmVisualizaRelatorio.KeyPreview = True
            frmVisualizaRelatorio.btn_Grupo.Checked = True
            frmVisualizaRelatorio.Text = "Impressão - " & Ds_Titulo

            'REALIZA CONEXAO COM O BANCO DE DADOS
            Dim crdb2 As ConnectionInfo
            ' One SQL login (not integrated security) is built from the shared server, database,
            ' user and password values. It is reused for the main report, every table and the
            ' subreports below.
            crdb2 = New ConnectionInfo

            With crdb2
                .IntegratedSecurity = False
                .ServerName = Ds_ServerName_Relatorio
                .DatabaseName = Ds_DatabaseName_Relatorio
                .UserID = User_DB
                .Password = Senha_DB
            End With
            ' A blank or whitespace-only formula leaves the selection formula stored in the report
            ' file unchanged. A non-blank one is applied to the data definition, the document and
            ' the viewer alike.
            If Trim(Ds_Formula_Relatorio) <> "" Then
                Cryrpt.DataDefinition.RecordSelectionFormula = Ds_Formula_Relatorio
                Cryrpt.RecordSelectionFormula = Ds_Formula_Relatorio
                frmVisualizaRelatorio.Viewer.SelectionFormula = Ds_Formula_Relatorio
            End If

            ' The company name comes from the main form's status bar, and the title comes from the
            ' parameter. Both pass through Literal_Sql_Texto before they become formula text, and
            ' the report must define both formula names.
            Cryrpt.DataDefinition.FormulaFields.Item("Nome_Empresa").Text = Literal_Sql_Texto(frm_Principal.st_Empresa.Text)
            Cryrpt.DataDefinition.FormulaFields.Item("Titulo_Relatorio").Text = Literal_Sql_Texto(Ds_Titulo_Relatorio)

            'CONECTA COM AS TABELAS FISICAS DO BANCO
            Dim dbTables As Database
            Dim dbTable As Table
            Dim logOnInfo As TableLogOnInfo
            dbTables = Cryrpt.Database
            ' This new instance is replaced on the first loop pass by each table's own LogOnInfo.
            logOnInfo = New TableLogOnInfo

            ' Each table keeps its own LogOnInfo with only the connection swapped, and the change
            ' takes effect only through ApplyLogOnInfo. SetDatabaseLogon then sets the same
            ' credentials on the whole document.
            For Each dbTable In dbTables.Tables
                logOnInfo = dbTable.LogOnInfo
                logOnInfo.ConnectionInfo = crdb2
                dbTable.ApplyLogOnInfo(logOnInfo)
            Next
            Cryrpt.SetDatabaseLogon(crdb2.UserID, crdb2.Password, crdb2.ServerName, crdb2.DatabaseName)
            'Carrega Parametros das casas decimais 

            Select Case frm_Chamou
                ' Decimal-place settings are reloaded here only for the two Gerenciamento callers.
                ' The Armazena_XML callers below also write the decimal formula fields, using
                ' whatever values Numero_Casas_Decimais_Quantidade and
                ' Numero_Casas_Decimais_Vl_Unitario already hold.
                Case "frm_NFe_Gerenciamento_Faturamento", "frm_NFe_Gerenciamento_Outras"
                    Call Get_Configuracoes_Casas_Decimais_Filial()
            End Select

            frm_Principal.st_Status.Text = "Aguarde... Configurando Sub-Relatórios."
            Application.DoEvents()

            ' Each of the four NF-e callers logs the same five subreports on with the shared
            ' credentials. They also push the quantity and unit-value decimal counts into the
            ' products subreport. The subreport and formula names must match those in the report
            ' file, including the ".lay" suffix on the installments subreport.
            Select Case frm_Chamou
                Case "frm_NFe_Gerenciamento_Faturamento"
                    Cryrpt.Subreports.Item("Sub_Report_Natureza_Operacao").SetDatabaseLogon(crdb2.UserID, crdb2.Password, crdb2.ServerName, crdb2.DatabaseName)
                    Cryrpt.Subreports.Item("Sub_Report_Parcelas.lay").SetDatabaseLogon(crdb2.UserID, crdb2.Password, crdb2.ServerName, crdb2.DatabaseName)
                    Cryrpt.Subreports.Item("Sub_Report_Produtos_Servicos").SetDatabaseLogon(crdb2.UserID, crdb2.Password, crdb2.ServerName, crdb2.DatabaseName)
                    Cryrpt.Subreports.Item("Sub_Report_Mensagens").SetDatabaseLogon(crdb2.UserID, crdb2.Password, crdb2.ServerName, crdb2.DatabaseName)
                    Cryrpt.Subreports.Item("Sub_Report_Dependentes").SetDatabaseLogon(crdb2.UserID, crdb2.Password, crdb2.ServerName, crdb2.DatabaseName)
                    'Carrega Parametros das casas decimais 
                    Cryrpt.Subreports.Item("Sub_Report_Produtos_Servicos").DataDefinition.FormulaFields.Item("NR_CASAS_DECIMAIS_QUANTIDADE").Text = Numero_Casas_Decimais_Quantidade
                    Cryrpt.Subreports.Item("Sub_Report_Produtos_Servicos").DataDefinition.FormulaFields.Item("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Text = Numero_Casas_Decimais_Vl_Unitario
                Case "frm_NFe_Gerenciamento_Outras"
                    Cryrpt.Subreports.Item("Sub_Report_Natureza_Operacao").SetDatabaseLogon(crdb2.UserID, crdb2.Password, crdb2.ServerName, crdb2.DatabaseName)
                    Cryrpt.Subreports.Item("Sub_Report_Parcelas.lay").SetDatabaseLogon(crdb2.UserID, crdb2.Password, crdb2.ServerName, crdb2.DatabaseName)
                    Cryrpt.Subreports.Item("Sub_Report_Produtos_Servicos").SetDatabaseLogon(crdb2.UserID, crdb2.Password, crdb2.ServerName, crdb2.DatabaseName)
                    Cryrpt.Subreports.Item("Sub_Report_Mensagens").SetDatabaseLogon(crdb2.UserID, crdb2.Password, crdb2.ServerName, crdb2.DatabaseName)
                    Cryrpt.Subreports.Item("Sub_Report_Dependentes").SetDatabaseLogon(crdb2.UserID, crdb2.Password, crdb2.ServerName, crdb2.DatabaseName)
                    'Carrega Parametros das casas decimais 
                    Cryrpt.Subreports.Item("Sub_Report_Produtos_Servicos").DataDefinition.FormulaFields.Item("NR_CASAS_DECIMAIS_QUANTIDADE").Text = Numero_Casas_Decimais_Quantidade
                    Cryrpt.Subreports.Item("Sub_Report_Produtos_Servicos").DataDefinition.FormulaFields.Item("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Text = Numero_Casas_Decimais_Vl_Unitario
                Case "frm_NFe_Armazena_XML_Faturamento"
                    Cryrpt.Subreports.Item("Sub_Report_Natureza_Operacao").SetDatabaseLogon(crdb2.UserID, crdb2.Password, crdb2.ServerName, crdb2.DatabaseName)
                    Cryrpt.Subreports.Item("Sub_Report_Parcelas.lay").SetDatabaseLogon(crdb2.UserID, crdb2.Password, crdb2.ServerName, crdb2.DatabaseName)
                    Cryrpt.Subreports.Item("Sub_Report_Produtos_Servicos").SetDatabaseLogon(crdb2.UserID, crdb2.Password, crdb2.ServerName, crdb2.DatabaseName)
                    Cryrpt.Subreports.Item("Sub_Report_Mensagens").SetDatabaseLogon(crdb2.UserID, crdb2.Password, crdb2.ServerName, crdb2.DatabaseName)
                    Cryrpt.Subreports.Item("Sub_Report_Dependentes").SetDatabaseLogon(crdb2.UserID, crdb2.Password, crdb2.ServerName, crdb2.DatabaseName)
                    'Carrega Parametros das casas decimais 
                    Cryrpt.Subreports.Item("Sub_Report_Produtos_Servicos").DataDefinition.FormulaFields.Item("NR_CASAS_DECIMAIS_QUANTIDADE").Text = Numero_Casas_Decimais_Quantidade
                    Cryrpt.Subreports.Item("Sub_Report_Produtos_Servicos").DataDefinition.FormulaFields.Item("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Text = Numero_Casas_Decimais_Vl_Unitario
                Case "frm_NFe_Armazena_XML_Outras"
                    Cryrpt.Subreports.Item("Sub_Report_Natureza_Operacao").SetDatabaseLogon(crdb2.UserID, crdb2.Password, crdb2.ServerName, crdb2.DatabaseName)
                    Cryrpt.Subreports.Item("Sub_Report_Parcelas.lay").SetDatabaseLogon(crdb2.UserID, crdb2.Password, crdb2.ServerName, crdb2.DatabaseName)
                    Cryrpt.Subreports.Item("Sub_Report_Produtos_Servicos").SetDatabaseLogon(crdb2.UserID, crdb2.Password, crdb2.ServerName, crdb2.DatabaseName)
                    Cryrpt.Subreports.Item("Sub_Report_Mensagens").SetDatabaseLogon(crdb2.UserID, crdb2.Password, crdb2.ServerName, crdb2.DatabaseName)
                    Cryrpt.Subreports.Item("Sub_Report_Dependentes").SetDatabaseLogon(crdb2.UserID, crdb2.Password, crdb2.ServerName, crdb2.DatabaseName)
                    'Carrega Parametros das casas decimais 
                    Cryrpt.Subreports.Item("Sub_Report_Produtos_Servicos").DataDefinition.FormulaFields.Item("NR_CASAS_DECIMAIS_QUANTIDADE").Text = Numero_Casas_Decimais_Quantidade
                    Cryrpt.Subreports.Item("Sub_Report_Produtos_Servicos").DataDefinition.FormulaFields.Item("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Text = Numero_Casas_Decimais_Vl_Unitario
            End Select



            ' The environment value is wrapped in single quotes so the formula reads it as a
            ' string literal. For example, a value of 1 becomes the text '1'. Any other caller
            ' leaves NR_AMBIENTE_NFE as the report file defines it.
            Select Case frm_Chamou
                Case "frm_NFe_Gerenciamento_Faturamento", "frm_NFe_Armazena_XML_Faturamento"
                    Dim objNFe As New nfe
                    Dim Ds_Ambiente_Nfe As String
                    Ds_Ambiente_Nfe = objNFe.Ambiente_NFE
                    Cryrpt.DataDefinition.FormulaFields.Item("NR_AMBIENTE_NFE").Text = "'" & Ds_Ambiente_Nfe & "'"
                Case "frm_NFe_Gerenciamento_Outras", "frm_NFe_Armazena_XML_Outras"
                    Dim objNFe As New nfe
                    Dim Ds_Ambiente_Nfe As String
                    Ds_Ambiente_Nfe = objNFe.Ambiente_NFE
                    Cryrpt.DataDefinition.FormulaFields.Item("NR_AMBIENTE_NFE").Text = "'" & Ds_Ambiente_Nfe & "'"
            End Select

            frm_Principal.st_Status.Text = "Aguarde... Gerando PDV dos Relatórios."
            Application.DoEvents()

            ' The loading indicator closes before the export and file work below. That work
            ' happens after the indicator is gone.
            Loading_Fim(False)

            ' The export target depends on the caller. The NF-e callers export only when the
            ' entity flag is true. All other callers always export to Relatorio_<session>.pdf.
            Select Case frm_Chamou
                Case "frm_NFe_Gerenciamento_Faturamento"
                    'Verifica antes de gerar o PDV se existe arquivo de nota fiscal na maquina.
                    If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\Arquivos\" & frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("NR_CHAVE_NFE").Value & ".pdf") Then
                        System.IO.File.Delete(My.Application.Info.DirectoryPath & "\Arquivos\" & frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("NR_CHAVE_NFE").Value & ".pdf")
                    End If
                    ' The WHERE clause is built from the current row's CD_ENTIDADE. The returned
                    ' X_ENVIAR_DANFE_PDF value is used as a Boolean, so a false flag skips the
                    ' export entirely after the old file was already deleted.
                    If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, "", "X_ENVIAR_DANFE_PDF", "TBL_ENTIDADES", "CD_ENTIDADE = " & frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("CD_ENTIDADE").Value, "", "") Then
                        ' The file name follows the name-combo index. Index 0 uses the receipt
                        ' number, falling back to the access key when the receipt is DBNull. Index
                        ' 1 uses the access key, and index 2 uses the document number. Any other
                        ' index exports nothing. For example, with index 0 and a null
                        ' NR_RECIBO_NFE, the file is <chave>.pdf.
                        Select Case frm_NFe_Gerenciamento.cmb_Nome_Arquivos.SelectedIndex
                            Case 0
                                If Not IsDBNull(frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("NR_RECIBO_NFE").Value) Then
                                    Cryrpt.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\Arquivos\" & frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("NR_RECIBO_NFE").Value & ".pdf")
                                Else
                                    Cryrpt.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\Arquivos\" & frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("NR_CHAVE_NFE").Value & ".pdf")
                                End If
                            Case 1
                                Cryrpt.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\Arquivos\" & frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("NR_CHAVE_NFE").Value & ".pdf")
                            Case 2
                                Cryrpt.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\Arquivos\" & frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("NR_DOCUMENTO").Value & ".pdf")
                        End Select
                    End If
                Case "frm_NFe_Gerenciamento_Outras"
                    'Verifica antes de gerar o PDV se existe arquivo de nota fiscal na maquina.
                    If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\Arquivos\" & frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("NR_CHAVE_NFE").Value & ".pdf") Then
                        System.IO.File.Delete(My.Application.Info.DirectoryPath & "\Arquivos\" & frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("NR_CHAVE_NFE").Value & ".pdf")
                    End If
                    If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, "", "X_ENVIAR_DANFE_PDF", "TBL_ENTIDADES", "CD_ENTIDADE = " & frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("CD_ENTIDADE").Value, "", "") Then
                        Select Case frm_NFe_Gerenciamento.cmb_Nome_Arquivos.SelectedIndex
                            Case 0
                                If Not IsDBNull(frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("NR_RECIBO_NFE").Value) Then
                                    Cryrpt.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\Arquivos\" & frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("NR_RECIBO_NFE").Value & ".pdf")
                                Else
                                    Cryrpt.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\Arquivos\" & frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("NR_CHAVE_NFE").Value & ".pdf")
                                End If
                            Case 1
                                Cryrpt.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\Arquivos\" & frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("NR_CHAVE_NFE").Value & ".pdf")
                            Case 2
                                Cryrpt.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\Arquivos\" & frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("NR_DOCUMENTO").Value & ".pdf")
                        End Select
                    End If
                Case "frm_NFe_Armazena_XML_Faturamento"
                    ' The XML-storage callers use one fixed name per session,
                    ' Danfe_ONLINE_<Sessao_ID>.pdf. Each run first deletes the previous file, so
                    ' only the latest export for the session remains.
                    If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\Arquivos\" & "Danfe_ONLINE_" & Variaveis.Sessao_ID & ".pdf") Then
                        System.IO.File.Delete(My.Application.Info.DirectoryPath & "\Arquivos\" & "Danfe_ONLINE_" & Variaveis.Sessao_ID & ".pdf")
                    End If
                    ' The entity comes from the current row of frm_NFe_Armazena_XML, not from the
                    ' management grid used by the branches above.
                    If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, "", "X_ENVIAR_DANFE_PDF", "TBL_ENTIDADES", "CD_ENTIDADE = " & frm_NFe_Armazena_XML.dgv_Pesquisa.Rows(frm_NFe_Armazena_XML.dgv_Pesquisa.CurrentRow.Index).Cells("CD_ENTIDADE").Value, "", "") Then
                        Cryrpt.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\Arquivos\" & "Danfe_ONLINE_" & Variaveis.Sessao_ID & ".pdf")
                    End If
                Case "frm_NFe_Armazena_XML_Outras"
                    ' This branch repeats the Faturamento storage rules for the "Outras" caller,
                    ' with the same session-based file name. As a result, the two storage callers
                    ' overwrite each other's output within one session.
                    If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\Arquivos\" & "Danfe_ONLINE_" & Variaveis.Sessao_ID & ".pdf") Then
                        System.IO.File.Delete(My.Application.Info.DirectoryPath & "\Arquivos\" & "Danfe_ONLINE_" & Variaveis.Sessao_ID & ".pdf")
                    End If
                    If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, "", "X_ENVIAR_DANFE_PDF", "TBL_ENTIDADES", "CD_ENTIDADE = " & frm_NFe_Armazena_XML.dgv_Pesquisa.Rows(frm_NFe_Armazena_XML.dgv_Pesquisa.CurrentRow.Index).Cells("CD_ENTIDADE").Value, "", "") Then
                        Cryrpt.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\Arquivos\" & "Danfe_ONLINE_" & Variaveis.Sessao_ID & ".pdf")
                    End If
                Case Else
                    ' Non-NF-e callers export unconditionally to Relatorio_<Sessao_ID>.pdf. No
                    ' earlier file is deleted first.
                    Cryrpt.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\Arquivos\Relatorio_" & Variaveis.Sessao_ID & ".pdf")
            End Select

            ' The caller markers and the selection formula are cleared so the next report does not
            ' inherit a branch or a filter. This runs only on the success path, so after an
            ' exception these shared values stay set.
            Variaveis.frm_Chamou_Relatorio = String.Empty
            Variaveis.frm_Chamou = String.Empty
            Variaveis.Ds_Formula_Relatorio = String.Empty

            ' These local references are dropped before the status returns to "Pronto.". The
            ' report document itself is released in Finally.
            crdb2 = Nothing
            dbTables = Nothing
            logOnInfo = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The error message is reported with this method's name appended. The status bar is
            ' not reset here, so it keeps the last progress text.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        Finally
            ' Close and Dispose run on every exit path, including a cancelled print, a normal
            ' export or an exception. This releases the report file and its database connections.
            Cryrpt.Close()
            Cryrpt.Dispose()
            Cryrpt = Nothing
        End Try
    End Sub


End Module
