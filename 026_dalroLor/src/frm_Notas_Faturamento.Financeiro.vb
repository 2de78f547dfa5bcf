' Financial follow-up steps of the invoice screen. GerarFinanceiro hands the entry shown in
' lbl_Cod to the financial service that creates its financial records.
' dadosBoletoAutomaticoNuemeroNfse issues a bank slip for a finished entry whose NFS-e number is
' already stored. AtualizarDataHoraSaida saves the departure date and time through the invoice
' service and refreshes the screen. These methods share form state instead of taking parameters:
' lbl_Cod for the entry code, _statusLancamento as set when Localizar loads the entry,
' txt_Carteira for the carteira, and frm_Chamou, which the slip routine overwrites before it
' builds the slip context.
Imports ADODB
Imports AutoMapper
Imports Mivorio.Empresarial.Enums.Faturamento
Imports Mivorio.Empresarial.Financeiro.Faturamento
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Servico.DocumentosEdoc
Imports Mivorio.Empresarial.Servico.Faturamento
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports TalsaRo
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Net.Http
Imports System.Text
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.TrackBar

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when the service finishes and False when anything throws, including CInt on a
    ''' non-numeric lbl_Cod. The error is reported through Trata_Erros rather than raised, so the
    ''' Boolean result is the only sign of failure. movimentaLimiteCredito is passed through
    ''' unchanged.
    ''' </summary>
    Private Function GerarFinanceiro(ByVal movimentaLimiteCredito As Boolean) As Boolean
        Try
            Call New Mivorio.Empresarial.Negocios.Financeiro.FinanceiroNotaFiscalServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, CInt(lbl_Cod.Text)).GerarFinanceiro(movimentaLimiteCredito)
            Return True
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Abre a resquisição para gerar o Boleto Automático, qando o número da NFSE for amarrado na tabela de boletos e o número da nota for maior que zero.
    ''' 
    ''' </summary>
    ''' 
    Private Sub dadosBoletoAutomaticoNuemeroNfse()
        Dim Codigo_Convenio_Boleto As String

        ' Only an entry whose stored status is Finalizado gets a slip. This is _statusLancamento,
        ' not the status on screen, which AtualizarStatusLancamento shows as Fechada once the NF-e
        ' is authorized.
        If _statusLancamento = EStatusLancamento.Finalizado Then

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Convênio Boleto/Carteira."
            Application.DoEvents()
            ' The convênio comes from the carteira typed in txt_Carteira. Val reads the leading
            ' number, so an empty or non-numeric box queries CD_CARTEIRA = 0, and a text such as
            ' 12A queries carteira 12. A non-numeric result skips the slip.
            Codigo_Convenio_Boleto = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_CONVENIO", "TBL_FINANCEIRO_CARTEIRA", "CD_CARTEIRA = " & Val(txt_Carteira.Text))
            ' frm_Chamou is overwritten here, before it is known whether a slip will be issued,
            ' and the new value travels into the slip context as frm_Chamou_Principal.
            frm_Chamou = Me.Name & "_Boleto_Automatico"

            'Boleto Automatico
            If IsNumeric(Codigo_Convenio_Boleto) Then

                'Boleto Automatico Nota Fatura
                If Funcoes.Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_NUMERO_NFSE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & lbl_Cod.Text) <> "" Then

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Nosso Número."
                    Application.DoEvents()
                    Dim Nosso_Numero As String = ""
                    ' The starting nosso número is read from the convênio's row and passed on as
                    ' returned by the lookup.
                    Nosso_Numero = Funcoes.Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_NOSSO_NUMERO_INI", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & Codigo_Convenio_Boleto)
                    ' The slip object gets the main form's session and connection context: user,
                    ' period, UF, company, branch, database connections and credentials, report
                    ' server, proxy and status controls. It does not read these itself.
                    Dim Boleto As New jalneMex.Boleto(New jalneMex.Conexao With {.X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE_Principal = X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE,
.Ds_Usuario = frm_Principal.st_Usuario.Text,
                                                                           .Ds_Periodo = frm_Principal.st_Periodo.Text,
                                                                           .Ds_UF = frm_Principal.st_UF.Text,
                                                                           .st_Status_Principal = frm_Principal.st_Status,
                                                                           .Tag_Exportacao = "",
                                                                           .frm_Pai_Principal = frm_Principal,
                                                                           .CnBanco_Principal = ConexaoBd.CnBanco,
                                                                           .CnBanco_Log_Principal = ConexaoBd.CnBanco_Log,
                                                                           .X_Database_Log_Principal = X_Database_Log,
                                                                           .Codigo_Empresa_Principal = Codigo_Empresa,
                                                                           .Codigo_Filial_Principal = Codigo_Filial,
                                                                           .Codigo_Usuario_Principal = Codigo_Usuario,
                                                                           .ErrorProvider_Principal = frm_Principal.ErrorProvider,
                                                                           .img_Menus_Principal = frm_Principal.img_Menus,
                                                                           .sta_Menu_Principal = frm_Principal.sta_Menu,
                                                                           .Loading_Principal = frm_Principal.Loading,
                                                                           .User_DB_Principal = ConexaoBd.User_DB,
                                                                           .Senha_DB_Principal = ConexaoBd.Senha_DB,
                                                                           .Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio,
                                                                           .Ds_Server_Name_Principal = Ds_ServerName_Relatorio,
                                                                           .frm_Chamou_Principal = frm_Chamou,
                                                                           .Proxy_Principal = Procedures.Get_Proxy})
                    ' Issues the slip for this convênio and nosso número, identifying the calling
                    ' screen by Me.Name and the entry by lbl_Cod. The remaining literal arguments
                    ' are fixed for this path.
                    Boleto.Gerar_Boleto_Bancario(Codigo_Convenio_Boleto, Nosso_Numero, 1, False, True, Me.Name, lbl_Cod.Text, CStr(0), False, True, "")
                End If
            End If
        End If

    End Sub

    Private Sub AtualizarDataHoraSaida(ByVal codigoLancamento As Integer)
        ' Company and branch come from the session, not from the loaded entry.
        _notaFiscalVendaServico.AtualizarDataHoraSaida(codigoLancamento, Codigo_Empresa, Codigo_Filial)

        ' Localizar reloads only when Codigo_Pesquisado holds an entry code and returns at once
        ' when it is zero. Formata_Campos runs either way.
        Localizar()
        Formata_Campos()
    End Sub
End Class
