' Produces the files attached to an invoice launch: its XML, a DANFE or service-receipt PDF, and a
' bank slip PDF. The two PDF paths share GerarRelatorioPdf, which loads a Crystal Reports layout,
' applies the caller's selection formula and the database logon from global settings, and exports
' the PDF to disk. ObterLayoutRelatorio chooses the DANFE-path layout. It prefers a layout stored
' on the invoice series, then falls back to the municipal/module table or to a DANFE orientation.
' Every public method catches its own errors and shows a message box instead of throwing, so
' callers get no failure signal.
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio.Faturamentos

Public Class GeradorArquivosRelatorio
    ''' <summary>
    ''' Delegates to Abrir_XML with False as its second argument; any exception becomes an
    ''' information message and is not rethrown.
    ''' </summary>
    Public Function GerarXmlNotaDiretorio(ByVal codigoLancamento As Integer, ByVal numeroDocumento As String)
        Try
            Abrir_XML(codigoLancamento, False, numeroDocumento)
        Catch ex As Exception
            MsgBox("Ocorreu uma falha ao gerar o xml da nota no diretório.", MsgBoxStyle.Information, "Atenção")
        End Try
    End Function

    Public Function GerarDanfeNotaDiretorio(ByVal moduloSoftwareNota As String,
                                            ByVal codigoLancamento As Integer,
                                            ByVal layoutDanfeRetrato As String,
                                            ByVal formula As String,
                                            ByVal especieNota As Integer,
                                            ByVal nomeAnexo As String,
                                            ByVal origem As String)
        Try
            ' The layout is resolved before the PDF is built. The same caller formula and the
            ' fixed title are used whether the result is a service receipt or a DANFE layout.
            Dim layoutRelatorio As String = ObterLayoutRelatorio(layoutDanfeRetrato,
                                                                 moduloSoftwareNota,
                                                                 especieNota,
                                                                 origem,
                                                                 codigoLancamento)

            ' Failures inside GerarRelatorioPdf are handled there with their own message, so this
            ' Catch only sees errors raised while resolving the layout.
            GerarRelatorioPdf(layoutRelatorio, formula, "Relatório de RPS", codigoLancamento, nomeAnexo)
        Catch ex As Exception
            MsgBox("Ocorreu uma falha ao gerar a Danfe da nota no diretório.", MsgBoxStyle.Information, "Atenção")
        End Try
    End Function

    Public Function GerarBoletoNotaDiretorio(ByVal codigoLancamento As Integer, ByVal nomeAnexo As String, ByVal novo As Boolean)
        Try
            ' The series code is read only to find the species of that series, and the species
            ' later picks which slip layout and formula are used.
            Dim codigoSerieNota As Integer = retornarValorConsulta(Of Integer)(String.Format("SELECT CD_SERIE_NF FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {0}", codigoLancamento), 0, False)
            Dim especieNota As String = retornarValorConsulta(Of String)(String.Format("SELECT DS_ESPECIE_NF FROM TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = {0}", codigoSerieNota), Nothing, False)

            ' The agreement code is reached through the wallet recorded on the invoice. Whether it
            ' is greater than zero decides below if any slip is produced at all; otherwise the
            ' method ends silently.
            Dim codigoConvenio = retornarValorConsulta(Of Integer)(String.Format("SELECT CD_CONVENIO FROM TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = (SELECT CD_CARTEIRA FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {0})", codigoLancamento), 0, False)
            Dim numeroNossoNumeroInicial = retornarValorConsulta(Of String)(String.Format("SELECT NR_NOSSO_NUMERO_INI FROM TBL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = {0}", codigoConvenio), Nothing, False)

            'Caso a nota possua boleto relacionado - atualizado apenas quando o novo for true
            If codigoConvenio > 0 Then
                ' Passes the starting nosso-número read from the agreement, together with the
                ' launch code, the novo flag and the calling form's name.
                Call New jalneMex.Boleto(ConectarArquivos()).Gerar_Boleto_Bancario(codigoConvenio,
                                                                                                        numeroNossoNumeroInicial,
                                                                                                        1,
                                                                                                        novo,
                                                                                                        True,
                                                                                                        "frm_Notas_Faturamento",
                                                                                                        codigoLancamento,
                                                                                                        0,
                                                                                                        True,
                                                                                                        False,
                                                                                                        "")

                'Declara conexão
                Dim Cn As ADODB.Connection

                'Define conexão
                Cn = ConexaoBd.CnBanco

                ' The command text is built by concatenation, e.g. agreement 7 and user 3 give
                ' "SP_BOLETOS_AVALISTA_CEDENTE 7,3". It runs on the shared connection after the
                ' slip is generated and before the export.
                Cn.Execute("SP_BOLETOS_AVALISTA_CEDENTE " & codigoConvenio & "," & Codigo_Usuario)

                ' A species other than NFS, including Nothing when the series has none, uses the
                ' financial slip layout filtered on the current user's rows in TMP_BOLETOS. Only
                ' NFS uses the invoice slip layout filtered by launch code.
                GerarRelatorioPdf(nomeRelatorio:=If(especieNota <> "NFS", "rel_Financeiro_Boleto.lay", "rel_Notas_Faturamento_Boletos.lay"),
                                  formula:=If(especieNota <> "NFS", "{TMP_BOLETOS.CD_USUARIO} = " & Codigo_Usuario, "{SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & codigoLancamento),
                                  tituloRelatorio:="Emissão de Boleto Bancário",
                                  codigoLancamento:=codigoLancamento,
                                  nomeAnexo:=nomeAnexo)
            End If

        Catch ex As Exception
            MsgBox("Ocorreu uma falha ao gerar o Boleto da nota no diretório.", MsgBoxStyle.Information, "Atenção")
        End Try
    End Function

    Private Function ObterLayoutRelatorio(ByVal layoutDanfeRetrato As String,
                                          ByVal moduloSoftwareNota As String,
                                          ByVal especieNota As Integer,
                                          ByVal origem As String,
                                          ByVal codigoLancamento As Integer) As String
        ' A layout named on the launch's invoice series wins over every other rule, including the
        ' DANFE choice below.
        Dim layoutSerieNota As String = BuscarLayoutSerieLancamento(codigoLancamento)
        If (Not String.IsNullOrEmpty(layoutSerieNota)) Then
            Return layoutSerieNota
        End If
        ' Only a species other than 1 whose origin is exactly "Venda" is treated as a service
        ' receipt. Species 1, or any other origin, falls through to the DANFE layouts.
        If especieNota <> 1 AndAlso origem = "Venda" Then
            Dim layoutMunicipio As String = ""
            ' On a miss TryGetValue sets the variable to Nothing, and VB string comparison treats
            ' Nothing as equal to String.Empty, so the check below still catches it. Keys match
            ' case-sensitively: "AGILI BLUE" hits but "agili blue" does not.
            LayoutsMunicipio.TryGetValue(moduloSoftwareNota, layoutMunicipio)

            If layoutMunicipio = String.Empty Then
                If IsNumeric(moduloSoftwareNota) Then
                    layoutMunicipio = String.Format("rel_RPS_{0}.lay", moduloSoftwareNota)
                Else
                    ' Spaces become underscores and dashes and dots are dropped. For example,
                    ' "ABC-D E.F" gives rel_RPS_ABCD_EF.lay, while an unmapped numeric code
                    ' 1234567 gives rel_RPS_1234567.lay unchanged.
                    layoutMunicipio = String.Format("rel_RPS_{0}.lay", moduloSoftwareNota.Replace(" ", "_").Replace("-", "").Replace(".", ""))
                End If
            End If

            Return layoutMunicipio
        Else
            ' The string argument is converted to Boolean as the condition. A value converting to
            ' True yields the landscape layout; otherwise the portrait one is returned.
            moduloSoftwareNota = If(layoutDanfeRetrato, "rel_DanfePaisagem.lay", "rel_DanfeRetrato.lay")
            Return moduloSoftwareNota
        End If
    End Function

    Private Function BuscarLayoutSerieLancamento(ByVal codigoLancamento As Integer) As String
        ' Resolves a database context from the shared container and asks the billing service for
        ' the launch's series. No series yields an empty string, which ObterLayoutRelatorio treats
        ' as having no override.
        Dim contexto As BancoContexto = IoC.Kernel.Get(Of BancoContexto)()
        Dim faturamento = New BuscaFaturamentoServico(contexto)
        Dim serieNota As SerieNota = faturamento.ObterSerieNota(codigoLancamento)
        If (serieNota IsNot Nothing) Then
            Return serieNota.DescricaoNomeNotaVendas
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Builds one PDF per call at AnexosEdoc\&lt;nomeAnexo&gt;.pdf under the application folder,
    ''' replacing any file already there. Errors are reported by message box and not rethrown to the
    ''' public callers.
    ''' </summary>
    Private Sub GerarRelatorioPdf(nomeRelatorio As String, formula As String, tituloRelatorio As String, codigoLancamento As Integer, nomeAnexo As String)
        Dim Relatorio As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim Informacoes_Banco As CrystalDecisions.Shared.ConnectionInfo
        Dim Tabelas_Banco As CrystalDecisions.CrystalReports.Engine.Database
        Dim Tabela As CrystalDecisions.CrystalReports.Engine.Table
        Dim Conf_Login As CrystalDecisions.Shared.TableLogOnInfo


        Try
            ' Configura_Relatorio turns the layout name into the file loaded here. The title is
            ' then title-cased, e.g. "Emissão de Boleto Bancário" becomes "Emissão De Boleto
            ' Bancário".
            Relatorio.FileName = Configura_Relatorio(1, nomeRelatorio)
            tituloRelatorio = StrConv(tituloRelatorio, VbStrConv.ProperCase)

            'Acesso ao Banco de Dados
            Informacoes_Banco = New CrystalDecisions.Shared.ConnectionInfo

            ' Server, database and credentials come from global settings shared with the rest of
            ' the program. They are applied below both to each table and to the report as a whole.
            With Informacoes_Banco
                .IntegratedSecurity = False
                .ServerName = Ds_ServerName_Relatorio
                .DatabaseName = Ds_DatabaseName_Relatorio
                .UserID = User_DB
                .Password = Senha_DB
            End With

            'Prepara a fórmula com os parametros
            With Relatorio
                ' The formula arrives already built by the caller, e.g.
                ' "{SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = 15", and is assigned through both
                ' selection-formula properties.
                .DataDefinition.RecordSelectionFormula = formula
                .RecordSelectionFormula = formula
            End With

            'Parametros do Relatório
            With Relatorio.DataDefinition
                ' Formula fields take Crystal string literals, so the company name is wrapped in
                ' single quotes with any embedded quote doubled. The title is quoted without that
                ' doubling.
                .FormulaFields("Nome_Empresa").Text = "'" & frm_Principal.st_Empresa.Text.Replace("'", "''") & "'"
                .FormulaFields("Titulo_Relatorio").Text = "'" & tituloRelatorio & "'"
            End With

            'Autenticação do Acesso ao Banco de Dados
            Tabelas_Banco = Relatorio.Database

            Conf_Login = New CrystalDecisions.Shared.TableLogOnInfo

            ' Every table in the layout is pointed at the configured server and database, then
            ' SetDatabaseLogon repeats the credentials for the report as a whole.
            For Each Tabela In Tabelas_Banco.Tables
                Conf_Login = Tabela.LogOnInfo
                Conf_Login.ConnectionInfo = Informacoes_Banco
                Tabela.ApplyLogOnInfo(Conf_Login)
            Next

            Relatorio.SetDatabaseLogon(Informacoes_Banco.UserID, Informacoes_Banco.Password, Informacoes_Banco.ServerName, Informacoes_Banco.DatabaseName)

            ' An existing attachment with the same name is deleted first so the export writes a
            ' fresh file under that name.
            If IO.File.Exists(String.Format("{0}\AnexosEdoc\{1}.pdf", My.Application.Info.DirectoryPath, nomeAnexo)) Then
                IO.File.Delete(String.Format("{0}\AnexosEdoc\{1}.pdf", My.Application.Info.DirectoryPath, nomeAnexo))
            End If

            Relatorio.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, String.Format("{0}\AnexosEdoc\{1}.pdf", My.Application.Info.DirectoryPath, nomeAnexo))

            ' Clears the shared form-tracking globals only after a successful export; on failure
            ' they keep their previous values.
            frm_Chamou_Relatorio = String.Empty
            frm_Chamou = String.Empty

            Informacoes_Banco = Nothing
            Tabelas_Banco = Nothing
            Tabela = Nothing
            Conf_Login = Nothing
        Catch ex As Exception
            MsgBox("Ocorreu uma falha ao gerar o anexo do arquivo.", MsgBoxStyle.Information, "Atenção")
        Finally
            ' Runs on success and failure alike so the loaded report is closed and its resources
            ' released even when the export failed.
            If Relatorio IsNot Nothing Then
                Relatorio.Close()
                Relatorio.Dispose()
            End If

            Relatorio = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Maps a municipal code or module name to its receipt layout file. A new dictionary is built
    ''' on every call, and several keys share one layout, e.g. both AGILI BLUE entries.
    ''' </summary>
    Private Function LayoutsMunicipio() As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {
                            {"4300406", "rel_RPS_Alegrete_RS.lay"},
                            {"3506508", "rel_RPS_Birigui_SP.lay"},
                            {"4307005", "rel_RPS_Erechim_RS.lay"},
                            {"4108304", "rel_RPS_Foz_Iguacu_PR.lay"},
                            {"5208707", "rel_RPS_Goiania_GO.lay"},
                            {"3136702", "rel_RPS_Juiz_Fora.lay"},
                            {"4115200", "rel_RPS_Maringa_PR.lay"},
                            {"2408102", "rel_RPS_Natal_RN.lay"},
                            {"3534401", "rel_RPS_Osasco_SP.lay"},
                            {"3534708", "rel_RPS_Ourinhos_SP.lay"},
                            {"2611606", "rel_RPS_Recife_PE.lay"},
                            {"1600600", "rel_RPS_Santana_AP.lay"},
                            {"2927408", "rel_RPS_Salvador_BA.lay"},
                            {"4318705", "rel_RPS_Sao_Leopoldo_RS.lay"},
                            {"3205002", "rel_RPS_Serra_ES.lay"},
                            {"3550308", "rel_RPS_SAO_PAULO_SP.lay"},
                            {"ABACO", "rel_RPS_ABACO.lay"},
                            {"ABASE", "rel_RPS_Santo_Angelo_RS.lay"},
                            {"AGILI", "rel_RPS_AGILI.lay"},
                            {"AGILI BLUE", "rel_RPS_AGILI_BLUE.lay"},
                            {"AGILI BLUE - CORE", "rel_RPS_AGILI_BLUE.lay"},
                            {"BOA-NOTA", "rel_RPS_BOANOTA.lay"},
                            {"DSFNET", "rel_RPS_DSFNET.lay"},
                            {"DUETO", "rel_RPS_DUETO.lay"},
                            {"EQUIPLANO", "rel_RPS_EQUIPLANO.lay"},
                            {"FINTELISS", "rel_RPS_FINTELISS.lay"},
                            {"FLY-NOTA", "rel_RPS_FLYNOTA.lay"},
                            {"GINFES", "rel_RPS_GINFES.lay"},
                            {"GINFES-FORTALEZA", "rel_RPS_GINFES.lay"},
                            {"GOVBR", "rel_RPS_GOVBR.lay"},
                            {"GOV-DIGITAL", "rel_RPS_GOV_DIGITAL.lay"},
                            {"GOVERNA", "rel_RPS_GOVERNA.lay"},
                            {"INFISC", "rel_RPS_INFISC.lay"},
                            {"ISSINTEL", "rel_RPS_ISSINTEL.lay"},
                            {"ISSNET", "rel_RPS_ISSNET.lay"},
                            {"MGM", "rel_RPS_MGM.lay"},
                            {"MODERNA", "rel_RPS_MODERNO.lay"},
                            {"NOTACONTROL", "rel_RPS_NOTACONTROL.lay"},
                            {"NOTA LEGAL", "rel_RPS_NOTA_LEGAL.lay"},
                            {"BHSISS", "rel_RPS_NOTA_LEGAL.lay"},
                            {"PUBLICA", "rel_RPS_PUBLICA.lay"},
                            {"SIMPLISS", "rel_RPS_SIMPLISS.lay"},
                            {"WEBISS", "rel_RPS_WEBISS.lay"},
                            {"SIGISS", "rel_RPS_SIG_ISS.lay"},
                            {"THEMA", "rel_RPS_THEMA.lay"},
                            {"ELOTECH", "rel_RPS_ELOTECH.lay"},
                            {"FISS-LEX", "rel_RPS_FISS_LEX.lay"},
                            {"E-TRANSPARENCIA", "rel_rps_ETRANSPARENCIA.lay"}
                        }
    End Function

End Class

#Region "Rotina de Informações da Nota"

''' <summary>
''' Plain container with three public fields and no behaviour. It does no validation, so any
''' assigned value is kept as given.
''' </summary>
Public Class ConfiguracoesEmpresa

    Public layoutDanfeRetrato As Boolean
    Public cnpjEmpresa As String
    Public moduloSoftwareNota As String

End Class

#End Region
