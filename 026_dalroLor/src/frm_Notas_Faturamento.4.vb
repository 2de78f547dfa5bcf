' Builds company-specific defaults and prints the billing-note reports, saving the record first
' when needed. Every print routine follows the same order: make sure lbl_Cod holds a saved launch
' code, set frm_Chamou, show frm_Configuracoes_Impressao, set Ds_Formula_Relatorio, then call
' Centra_Relatorio. Those globals are shared, so the report setup reads whatever was assigned just
' before each call. For the fiscal note, a bank slip is generated first through Boleto. Numeric
' text bound for SQL filters passes through ValorNumericoFiltro.
Imports System.Reflection
Imports System.Text
Imports ADODB
Imports Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports jalneMex

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

#Region "Declaração de Variáveis Específicas"
#End Region

#Region "Rotinas do Formulário"

    ''' <summary>
    ''' Joins the company to its billing configuration for the current company and branch. When the
    ''' company type is 13 and the destination-operation flag is set, the second destination item is
    ''' preselected; otherwise the combo is left unchanged.
    ''' </summary>
    Private Sub ValidarRamoAtividade()

        Dim sQuery As StringBuilder = New StringBuilder()
        sQuery.AppendLine($"SELECT NR_TIPO_EMPRESA as NumeroTipoEmpresa, X_UTILIZA_DESTINO_OPERACAO as UtilizaDestinoOperacao")
        sQuery.AppendLine($"FROM TBL_EMPRESAS  ")
        sQuery.AppendLine(
            $"INNER JOIN  TBL_NOTAS_FATURAMENTO_CONFIGURACOES ON TBL_NOTAS_FATURAMENTO_CONFIGURACOES.CD_EMPRESA = TBL_EMPRESAS.CD_EMPRESA ")

        sQuery.AppendLine(
            $"WHERE TBL_EMPRESAS.CD_EMPRESA = {Codigo_Empresa} AND  TBL_NOTAS_FATURAMENTO_CONFIGURACOES.CD_FILIAL = {Codigo_Filial}")


        ' The result is read through properties named like the SQL aliases NumeroTipoEmpresa and
        ' UtilizaDestinoOperacao, so renaming an alias breaks these reads.
        Dim resultRamoAtividade = ObterInstancia.BuscarPorQuery(sQuery.ToString)

        If resultRamoAtividade.NumeroTipoEmpresa = 13 AndAlso
           resultRamoAtividade.UtilizaDestinoOperacao = True Then

            ' Index 1 is the second entry, so the combo must already hold at least two items or
            ' WinForms throws ArgumentOutOfRangeException.
            cmb_Nr_Destino_Operacao.SelectedIndex = 1
        End If

    End Sub
    ''' <summary>
    ''' Prints the non-fiscal conference copy of the current launch after saving or offering to save
    ''' it.
    ''' </summary>
    Private Sub Relatorio_Conferencia()
        Try
            ' A non-numeric code means the launch was never stored, so Gravar(0) runs first. If
            ' the code is still not a number afterwards, nothing is printed.
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            Else
                'Antes de Imprimir e preciso Verifica se há alteracao, se tiver Salvar Primeiro.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' A saved record is only offered a save when the user holds X_ALTERAR and
                    ' btn_Editar is disabled; answering No prints without saving.
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            ' DoEvents lets the status text repaint before the slower report configuration starts.
            Application.DoEvents()

            'Configuracoes da Impressao
            frm_Chamou = Me.Name & "_Conferencia"
            ' frm_Chamou must be set before this call so the configuration form receives the
            ' "_Conferencia" suffix.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' lbl_Cod is numeric at this point, so a code of 152 yields
            ' "{SEL_NOTAS_FATURAMENTO.CD_LANCAMENTO} = 152".
            Ds_Formula_Relatorio = "{SEL_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & lbl_Cod.Text

            Call Centra_Relatorio("rel_Notas_Faturamento_Conferencia.lay", "NOTA DE VENDA.",
                                  "Espelho da Nota Fiscal de Venda - SEM VALOR FISCAL")

        Catch ex As Exception
            ' The method name is appended so the error message shows which print routine failed.
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Same save-then-print sequence as the conference copy, differing only in the "_Fatura"
    ''' suffix, the layout file and the titles.
    ''' </summary>
    Private Sub Relatorio_Fatura()
        Try
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            Else
                'Antes de Imprimir e preciso Verifica se há alteracao, se tiver Salvar Primeiro.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            'Configuracoes da Impressao
            frm_Chamou = Me.Name & "_Fatura"
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Ds_Formula_Relatorio = "{SEL_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & lbl_Cod.Text

            Call Centra_Relatorio("rel_Notas_Faturamento_Fatura.lay", "FATURA.",
                                  "IMPRESSÃO DE FATURA - SEM VALOR FISCAL")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub


    ''' <summary>
    ''' Comando 0 prints the fiscal note, 1 the packing list (romaneio) and 2 the serial-number
    ''' list. Any other value only shows the configuration form and prints nothing.
    ''' </summary>
    Private Sub Relatorio(Comando As Long)
        Try
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            Else
                'Antes de Imprimir e preciso Verifica se há alteracao, se tiver Salvar Primeiro.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            ' The caller key depends on the launch state: an issued note with X_Serie_NFSE gets
            ' "_RPS", an issued note without it gets the plain form name, and every other status
            ' gets "_Pre_Nota".
            If _statusLancamento = EStatusLancamento.Emitida Then

                If X_Serie_NFSE Then
                    frm_Chamou = Me.Name & "_RPS"
                Else

                    frm_Chamou = Me.Name
                End If
            Else

                frm_Chamou = Me.Name & "_Pre_Nota"
            End If
            'Configuracoes da Impressao
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' An Imp_Estilo of 0 after frm_Configuracoes_Impressao returns ends the routine, so no
            ' branch of the Select runs.
            If Imp_Estilo = 0 Then
                Exit Sub
            End If

            Select Case Comando
                Case 0
                    ' The slip is generated before the report is chosen, so it is created even if
                    ' no layout turns out to be configured. This branch filters on the SRE_ view,
                    ' while the others use SEL_.
                    Call GerarBoletoParaImprimir()
                    Ds_Formula_Relatorio = "{SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & lbl_Cod.Text
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Relatório Venda Série."
                    Application.DoEvents()
                    ' The layout name is looked up by the note's series first. When that is blank,
                    ' the branch's name is used instead. When both are blank, a message is shown
                    ' and nothing prints.
                    Dim X_Relatorio_Nota_Fiscal As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_NOME_NOTA_VENDAS",
                                     "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "CD_SERIE = " & ValorNumericoFiltro(txt_SerieNF.Text), "", "")

                    If Trim(X_Relatorio_Nota_Fiscal) = "" Then
                        frm_Principal.st_Status.Text = "Aguarde... Buscando Relatório Venda Filial."
                        Application.DoEvents()
                        X_Relatorio_Nota_Fiscal = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_NOME_NOTA_VENDAS",
                                               "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & ValorNumericoFiltro(ed_Filial.Text), "", "")
                    End If

                    If Trim(X_Relatorio_Nota_Fiscal) = "" Then
                        MsgBox(
                            "Relatório de Nota Fiscal não Configurado!" & vbNewLine &
                            "Verifique o Nome do Relatório Configurado no [Cadastro de Filiais e/ou Cadastro de Séries].",
                            vbExclamation + vbOKOnly, My.Application.Info.Title)
                        Exit Sub
                    Else
                        Call Centra_Relatorio(X_Relatorio_Nota_Fiscal, "DADOS DA NOTA FISCAL DE VENDA.",
                                              "Relatório de Nota Fiscal de Venda")

                        ' Sending is offered only while a frm_Relatorio_Padrao window is open.
                        ' frm_Chamou is reset to the plain form name before frm_Email is shown.
                        If Application.OpenForms.OfType(Of frm_Relatorio_Padrao)().Count > 0 AndAlso
                           MsgBox("Enviar Informações para o Destinatário/Cliente?", vbQuestion + vbYesNo,
                                  My.Application.Info.Title) = vbYes Then

                            frm_Chamou = Me.Name
                            Call Centra_Pesquisa_Sem_Maximizar(frm_Email)
                        End If

                    End If

                Case 1
                    ' Here frm_Chamou is overwritten after the configuration form has already used
                    ' the status-based key, so only Centra_Relatorio sees "_Romaneio".
                    frm_Chamou = Me.Name & "_Romaneio"
                    Ds_Formula_Relatorio = "{SEL_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & lbl_Cod.Text
                    Call Centra_Relatorio("rel_Notas_Faturamento_Romaneio.lay",
                                          "ROMANEIO - NOTAS DE FATURAMENTO.", "Relatório Romaneio de Notas de Faturamento")

                Case 2
                    frm_Chamou = Me.Name & "_Serie"
                    Ds_Formula_Relatorio = "{SEL_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & lbl_Cod.Text
                    Call Centra_Relatorio("rel_Notas_Faturamento_Numero_Serie.lay",
                                          "RELAÇÃO DE SÉRIES CADASTRADAS.", "Relatório de Séries Cadastradas")

            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a Conexao with the session globals and controls of frm_Principal, then builds a Boleto
    ''' from it. It clears this user's temporary slips and looks up the agreement of the note's
    ''' wallet. A slip is generated only when that lookup returns a non-blank value.
    ''' </summary>
    Private Sub GerarBoletoParaImprimir()
        Dim _Conexao As New Conexao

        _Conexao.Ds_Usuario = frm_Principal.st_Usuario.Text
        _Conexao.Ds_Periodo = frm_Principal.st_Periodo.Text
        _Conexao.Ds_UF = frm_Principal.st_UF.Text

        _Conexao.st_Status_Principal = frm_Principal.st_Status
        _Conexao.Tag_Exportacao = ""
        _Conexao.frm_Pai_Principal = frm_Principal

        _Conexao.CnBanco_Principal = CnBanco
        _Conexao.CnBanco_Log_Principal = CnBanco_Log
        _Conexao.X_Database_Log_Principal = X_Database_Log
        _Conexao.Codigo_Empresa_Principal = Codigo_Empresa
        _Conexao.Codigo_Filial_Principal = Codigo_Filial
        _Conexao.Codigo_Usuario_Principal = Codigo_Usuario
        _Conexao.ErrorProvider_Principal = frm_Principal.ErrorProvider
        _Conexao.img_Menus_Principal = frm_Principal.img_Menus
        _Conexao.sta_Menu_Principal = frm_Principal.sta_Menu
        _Conexao.Loading_Principal = frm_Principal.Loading
        _Conexao.User_DB_Principal = User_DB
        _Conexao.Senha_DB_Principal = Senha_DB
        _Conexao.Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio
        _Conexao.Ds_Server_Name_Principal = Ds_ServerName_Relatorio
        ' This carries the frm_Chamou set earlier in Relatorio, for example the "_RPS" key, into
        ' the slip generator.
        _Conexao.frm_Chamou_Principal = frm_Chamou

        Dim _Boleto As New Boleto(_Conexao)

        ' The delete is limited to Codigo_Usuario, leaving other users' rows alone. It runs before
        ' the wallet check, so old rows are cleared even when no new slip is made.
        ConexaoBd.CnBanco.Execute(
            "DELETE FROM DBO.TMP_BOLETOS WHERE CD_USUARIO = " & Codigo_Usuario)

        ' An empty wallet box becomes "CD_CARTEIRA = NULL" through ValorNumericoFiltro rather than
        ' invalid SQL.
        Dim X_Carteira As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name,
                                                      "CD_CONVENIO",
                                                      "TBL_FINANCEIRO_CARTEIRA", "CD_CARTEIRA = " & ValorNumericoFiltro(txt_Carteira.Text),
                                                      "", "")

        If String.IsNullOrWhiteSpace(X_Carteira) = False Then
            Dim sConvenio As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name,
                                                         "NR_NOSSO_NUMERO_INI",
                                                         "TBL_FINANCEIRO_BOLETOS_CONVENIOS",
                                                         "CD_CONVENIO = " & ValorNumericoFiltro(X_Carteira), "", "")
            ' The launch code from lbl_Cod ties the generated slip to this note. The starting
            ' nosso número read above is passed as sConvenio.
            _Boleto.Gerar_Boleto_Bancario(X_Carteira, sConvenio, 1, False, True, Me.Name, lbl_Cod.Text)
        End If
    End Sub

    ''' <summary>
    ''' Trims the text and parses it as Long, returning the invariant digits for SQL. " 42 " gives
    ''' "42". "4a", "4.5", an empty string or a number beyond the Long range gives the literal NULL.
    ''' </summary>
    Private Function ValorNumericoFiltro(texto As String) As String
        Dim valor As Long
        If Long.TryParse(Trim(texto), valor) Then
            Return valor.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If
        Return "NULL"
    End Function

#End Region

End Class
