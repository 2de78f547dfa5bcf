' Handles three steps of issuing a service invoice (NFS-e) from the billing form: assigning a
' batch number, polling the invoice web service until the invoice is confirmed, and generating an
' automatic bank slip once an NFS-e number is stored. gerarNumeroLote reads the last batch number
' for the typed series, company and branch, then writes that value plus one to both the invoice
' and the series row. ConsultarNfseBoaNota repeats a build-query, send, reload cycle up to five
' times and sets status 4 once the invoice is confirmed. dadosBoletoAutomaticoNuemeroNfse builds a
' slip only for documents in status 2 whose wallet has a numeric agreement code and whose invoice
' has an NFS-e number.
Imports System.Net.NetworkInformation
Imports System.Threading
Imports clsEmail
Imports MRG.Controls.UI
Imports jalneMex
Imports Mivorio.Empresarial.Entities.InfoRegistro
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Notas_Faturamento_Dinamico
    Inherits System.Windows.Forms.Form

#Region "Gerar Lote"

    ''' <summary>
    ''' Example: the series row holds 41, so the invoice and the series row both get 42. ISNULL
    ''' turns a missing value into 0, so a series with no earlier batch starts at 1.
    ''' </summary>
    Private Sub gerarNumeroLote(ByVal Cod_Lancamento_NF As Integer)

        Dim Rst_Numero_Lote As New ADODB.Recordset
        Dim Sql As String = ""

        ' DoEvents lets the status bar repaint before the blocking database calls run.
        frm_Principal.st_Status.Text = "Aguarde... Buscando Número do Lote NFS-e."
        Application.DoEvents()

        With Rst_Numero_Lote
            .ActiveConnection = ConexaoBd.CnBanco
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Sql = "SELECT ISNULL(NR_LOTE_NFSE,0) AS NR_LOTE_NFSE " & _
                  "FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS " & _
                  "WHERE (CD_SERIE = " & Val(txt_SerieNF.Text) & ") AND " & _
                  "(CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND " & _
                  "(CD_FILIAL = " & Variaveis.Codigo_Filial & ")"
            Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Numero_Lote, Sql)

            Sql = String.Empty

            frm_Principal.st_Status.Text = "Aguarde... Gerando Número do Lote NFS-e."
            Application.DoEvents()

            ' Both updates use the field value read by the select above, so the invoice and the
            ' series row receive the same number.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " & _
                                      "SET NR_LOTE_NFSE = " & .Fields("NR_LOTE_NFSE").Value + 1 & _
                                      " WHERE (CD_LANCAMENTO = " & Cod_Lancamento_NF & ")")

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Última Lote NFS-e."
            Application.DoEvents()

            ' Advancing the series counter makes the next batch on this series, company and branch
            ' continue from this number.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS " & _
                                      "SET NR_LOTE_NFSE = " & .Fields("NR_LOTE_NFSE").Value + 1 & _
                                      " WHERE (CD_SERIE = " & Val(txt_SerieNF.Text) & ") AND " & _
                                      "(CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND " & _
                                      "(CD_FILIAL = " & Variaveis.Codigo_Filial & ")")

            .Close()
        End With

    End Sub

#End Region

    ''' <summary>
    ''' Each attempt waits 10 seconds, rebuilds the lot query XML, calls the web service and reloads
    ''' the invoice, so five unconfirmed attempts block the calling thread for about 50 seconds. The
    ''' invoice is read back from the database after each call, so confirmation is judged by what
    ''' was stored, not by a return value.
    ''' </summary>
    Private Sub ConsultarNfseBoaNota(ByVal Nr_Documento As String, ByVal Cod_Lancamento_NF As String, ByVal nfse As nfse, ByVal Ds_URL As String)

        For Count As Integer = 1 To 5
            Thread.Sleep(10000)

            nfse.XML_Consulta_NFSE_Lote(CInt(Cod_Lancamento_NF), Nr_Documento, Ds_Software_NFSE)

            nfse.WS_Consulta_Lote(Variaveis.Ds_Nome_Certificado, Ds_Software_NFSE, Nr_Documento, Ds_URL, 1)

            Dim notaFiscal = New Mivorio.Empresarial.Repositorio.Faturamentos.FaturamentoRepositorio().ObterEntidade(Of Mivorio.Empresarial.Entities.Faturamento.NotaFiscal.NotaFiscal)(CInt(Cod_Lancamento_NF))

            ' Confirmation needs both a non-empty verification code and an NFS-e number. Only then
            ' is status 4 written.
            If (Not String.IsNullOrEmpty(notaFiscal.CodigoVerificador) AndAlso notaFiscal?.NumeroNFSe.HasValue) Then
                Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.Query($"update TBL_NOTAS_FATURAMENTO set CD_STATUS_NFSE = 4 where CD_LANCAMENTO = {CInt(Cod_Lancamento_NF)}")
                ' Setting the counter to 6 ends the loop, because Next raises it to 7, which is
                ' past the limit of 5.
                Count = 6
            End If
        Next

    End Sub

#Region "Emissão Boleto Bancário Automatico"
    ''' <summary>
    ''' The wallet code comes from the invoice and the agreement code from that wallet. A
    ''' non-numeric or empty agreement code, or an empty NFS-e number, leaves the method without
    ''' generating a slip.
    ''' </summary>
    Private Sub dadosBoletoAutomaticoNuemeroNfse(ByVal Cod_Lancamento_NF As String)

        If Documento_Status(Cod_Lancamento_NF) = 2 Then

            Dim Cd_Carteira As String = _
                Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_CARTEIRA", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & Cod_Lancamento_NF, "", "")

            Dim CD_CONVENIO As String = _
                Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_CONVENIO", "TBL_FINANCEIRO_CARTEIRA", "CD_CARTEIRA = " & Cd_Carteira, "", "")

            ' This value is set here because it is copied into the connection object further down.
            Variaveis.frm_Chamou = Me.Name & "_Boleto_Automatico"

            If IsNumeric(CD_CONVENIO) Then
                If Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_NUMERO_NFSE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & Cod_Lancamento_NF, "", "") <> "" Then

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Nosso Número."
                    Application.DoEvents()

                    Dim NR_NOSSO_NUMERO_INI As String = _
                    Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_NOSSO_NUMERO_INI", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & CD_CONVENIO, "", "")

                    ' The connection object carries the main form's controls, both database
                    ' connections, the login data and the session's company, branch and user into
                    ' the slip generator.
                    Dim nMivorio_Conexao As New Conexao

                    nMivorio_Conexao.X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE_Principal = X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE
                    nMivorio_Conexao.Ds_Usuario = frm_Principal.st_Usuario.Text
                    nMivorio_Conexao.Ds_Periodo = frm_Principal.st_Periodo.Text
                    nMivorio_Conexao.Ds_UF = frm_Principal.st_UF.Text
                    nMivorio_Conexao.st_Status_Principal = frm_Principal.st_Status
                    nMivorio_Conexao.Tag_Exportacao = ""
                    nMivorio_Conexao.frm_Pai_Principal = frm_Principal
                    nMivorio_Conexao.CnBanco_Principal = ConexaoBd.CnBanco
                    nMivorio_Conexao.CnBanco_Log_Principal = ConexaoBd.CnBanco_Log
                    nMivorio_Conexao.X_Database_Log_Principal = Variaveis.X_Database_Log
                    nMivorio_Conexao.Codigo_Empresa_Principal = Variaveis.Codigo_Empresa
                    nMivorio_Conexao.Codigo_Filial_Principal = Variaveis.Codigo_Filial
                    nMivorio_Conexao.Codigo_Usuario_Principal = Variaveis.Codigo_Usuario
                    nMivorio_Conexao.ErrorProvider_Principal = frm_Principal.ErrorProvider
                    nMivorio_Conexao.img_Menus_Principal = frm_Principal.img_Menus
                    nMivorio_Conexao.sta_Menu_Principal = frm_Principal.sta_Menu
                    nMivorio_Conexao.Loading_Principal = frm_Principal.Loading
                    nMivorio_Conexao.User_DB_Principal = ConexaoBd.User_DB
                    nMivorio_Conexao.Senha_DB_Principal = ConexaoBd.Senha_DB
                    nMivorio_Conexao.Ds_Database_Name_Principal = Variaveis.Ds_DatabaseName_Relatorio
                    nMivorio_Conexao.Ds_Server_Name_Principal = Variaveis.Ds_ServerName_Relatorio
                    nMivorio_Conexao.frm_Chamou_Principal = Variaveis.frm_Chamou

                    nMivorio_Conexao.Proxy_Principal = Procedures.Get_Proxy()

                    ' The agreement code, its initial "nosso número" and the invoice entry code
                    ' are passed in, and the name of this form with "_Fatura" appended is passed
                    ' as well.
                    Call New Boleto(nMivorio_Conexao).Gerar_Boleto_Bancario(CD_CONVENIO, NR_NOSSO_NUMERO_INI, 1, False, True, Me.Name & "_Fatura", Cod_Lancamento_NF, CStr(0), False, True, "")
                End If
            End If
        End If

    End Sub
#End Region

End Class
