' Fills the e-mail form's sender, SMTP settings, subject, message and recipients, and picks each
' source by the calling form's name in Variaveis.frm_Chamou. Get_Email_Usuario reads the user's
' e-mail row for the branch, with SEL_USUARIOS as the fallback, then reads a
' TBL_CONFIGURACOES_EMAIL row, fills bracketed placeholders from the invoice being sent, and
' finally queries the recipient addresses. Results go to form controls and to shared fields such
' as Ds_Smtp, Ds_Conta_Email, Nr_Porta, X_SSL and Ds_Senha, which are read later when sending. The
' calling form must already show the record concerned, because the queries read its lbl_Cod, text
' boxes or current grid row.
Imports ADODB
Imports Mivorio.Funcoes
Imports System.IO
Imports System.Data.SqlClient
Imports System.Reflection
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.Ferramentas
Imports Mivorio.Empresarial.BD.Tabelas.GerenciadorEmpresa
Imports IntegracaoDUIMP.Conversor

Partial Public Class frm_Email
    Inherits Form

    ''' <summary>
    ''' Sets up the whole form for Codigo_Usuario and Codigo_Filial, so Variaveis.frm_Chamou must be
    ''' set before the call: nearly every step branches on it. The order matters. The account and
    ''' template data are loaded first, then placeholders are replaced, and recipients come last,
    ''' because the earlier steps may clear txt_Destinatario. Any exception lands in the Catch
    ''' block, which closes the recordsets and reports through Trata_Erros.
    ''' </summary>
    Private Sub Get_Email_Usuario()
        ' rs1 serves twice: first for the user's e-mail settings, and later it is closed and
        ' reopened with the recipient query.
        Dim rs1 As New Recordset
        ' rs2 holds the TBL_CONFIGURACOES_EMAIL row and is opened only for the callers in the
        ' second caller list.
        Dim rs2 As New Recordset
        ' rs3 starts as Nothing and is created only in the invoice branch that replaces
        ' placeholders, so on most paths the error handler receives it still unset.
        Dim rs3 As Recordset = Nothing
        Try
            Dim Sql As String
            ' The user's header and footer from rs1 are kept here as fallbacks for when the
            ' configuration row has none; they stay Nothing when the column is null.
            Dim ds_Cabecalho_Email As String
            Dim ds_Rodape_Email As String

            ' DoEvents lets the status label repaint before the blocking database calls that
            ' follow.
            st_Status.Text = "Aguarde... Buscando Email do Usuário."
            Application.DoEvents()

            ' Loading_Inicia(False) is matched by Loading_Fim(False) both at the early exit for an
            ' unconfigured user and at the normal end.
            Loading_Inicia(False)

            Sql = ""
            With rs1
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes ADO report a real RecordCount, which every branch
                ' below tests; a server-side cursor can report -1 instead.
                .CursorLocation = CursorLocationEnum.adUseClient

                If .State = ObjectStateEnum.adStateOpen Then .Close()

                ' The join reaches TBL_USUARIOS through the configuration's CD_USUARIO, so
                ' X_BLOQUEAR_EMAIL_ENVIO_NFE and X_FECHAR_EMAIL come from the user who owns the
                ' configuration. DS_SENHA_EMAIL is aliased to DS_EMAIL_SENHA so that this query
                ' and the fallback query expose the same column names.
                Sql = String.Format("     SELECT TBL_USUARIO_EMAIL.CD_EMAIL, TBL_USUARIO_EMAIL.CD_FILIAL, TBL_USUARIO_EMAIL.CD_CONFIGURACAO_EMAIL, TBL_USUARIO_EMAIL.CD_USUARIO,
			                            TBL_USUARIO_EMAIL.DS_EMAIL, TBL_USUARIO_EMAIL.DS_NOME_CONTA, TBL_USUARIO_EMAIL.DS_SENHA_EMAIL AS DS_EMAIL_SENHA,
			                            TBL_USUARIO_EMAIL.DS_CABECALHO_EMAIL, TBL_USUARIO_EMAIL.DS_RODAPE_EMAIL, TBL_CONFIGURACOES_EMAIL.DS_TITULO_PADRAO,
			                            TBL_CONFIGURACOES_EMAIL.DS_TITULO_PADRAO_NFSE, TBL_USUARIOS.X_BLOQUEAR_EMAIL_ENVIO_NFE, TBL_USUARIOS.X_FECHAR_EMAIL, DS_CABECALHO_EMAIL_NFSE,
                                        DS_RODAPE_EMAIL_NFSE, TBL_CONFIGURACOES_EMAIL.X_UTILIZA_EMAIL_PADRAO
			                               FROM TBL_USUARIO_EMAIL
                                 INNER JOIN TBL_CONFIGURACOES_EMAIL ON TBL_USUARIO_EMAIL.CD_CONFIGURACAO_EMAIL = TBL_CONFIGURACOES_EMAIL.CD_CONFIGURACAO
                                 INNER JOIN TBL_USUARIOS ON TBL_CONFIGURACOES_EMAIL.CD_USUARIO = TBL_USUARIOS.CD_CODUSUARIO
                                      WHERE TBL_USUARIO_EMAIL.CD_USUARIO = {0}
			                                AND TBL_USUARIO_EMAIL.CD_FILIAL = {1}", Codigo_Usuario, Codigo_Filial)

                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Name, 0, rs1, Sql)

                Sql = String.Empty
                ' No e-mail row exists for this user and branch, so the settings are read from
                ' SEL_USUARIOS by user code alone, without a branch filter. The column names match
                ' the first query, so the code below does not depend on which query supplied the
                ' row.
                If .RecordCount = 0 Then
                    If (.State = ObjectStateEnum.adStateOpen) Then .Close()

                    Sql = "SELECT CD_CONFIGURACAO_EMAIL, DS_EMAIL, DS_EMAIL_SENHA, DS_RODAPE_EMAIL, DS_CABECALHO_EMAIL, 
                                   X_FECHAR_EMAIL, X_BLOQUEAR_EMAIL_ENVIO_NFE, DS_TITULO_PADRAO, DS_TITULO_PADRAO_NFSE, 
                                   DS_CABECALHO_EMAIL_NFSE, DS_RODAPE_EMAIL_NFSE, X_UTILIZA_EMAIL_PADRAO
                              FROM DBO.SEL_USUARIOS
                             WHERE CD_CODUSUARIO = " & CStr(Codigo_Usuario)

                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Name, 0, rs1, Sql)

                    Sql = String.Empty
                End If

                ' Either query found a row; otherwise the Else branch clears the sender and
                ' password and leaves the method before any recipient is looked up.
                If .RecordCount > 0 Then
                    ' The flag is reset before it is read, so a null X_UTILIZA_EMAIL_PADRAO means
                    ' the configuration row supplies the account rather than
                    ' _dadosEmailPadraoMivorio.
                    _dadosEmailPadraoMivorio.UtilizaDadosPadrao = False
                    If Not IsDBNull(rs1.Fields("X_UTILIZA_EMAIL_PADRAO").Value) Then
                        _dadosEmailPadraoMivorio.UtilizaDadosPadrao = CType(rs1.Fields("X_UTILIZA_EMAIL_PADRAO").Value, Boolean)
                    End If

                    If Not IsDBNull(.Fields("DS_CABECALHO_EMAIL").Value) Then ds_Cabecalho_Email = .Fields("DS_CABECALHO_EMAIL").Value
                    If Not IsDBNull(.Fields("DS_RODAPE_EMAIL").Value) Then ds_Rodape_Email = .Fields("DS_RODAPE_EMAIL").Value

                    X_Fechar_Email = .Fields("X_FECHAR_EMAIL").Value

                    ' A non-empty txt_AssuntoBoleto, set before this call, wins over the stored
                    ' default subject. Because the later configuration-row title is applied only
                    ' to a blank subject, it also survives that step.
                    If txt_AssuntoBoleto <> "" Then
                        txt_Assunto.Text = txt_AssuntoBoleto
                    Else
                        If Not IsDBNull(.Fields("DS_TITULO_PADRAO").Value) Then txt_Assunto.Text = .Fields("DS_TITULO_PADRAO").Value
                    End If

                    ' For DANFE callers whose configuration owner has X_BLOQUEAR_EMAIL_ENVIO_NFE
                    ' set, the recipient and blind-copy controls are disabled so the user cannot
                    ' edit them; the code below still fills txt_Destinatario. The
                    ' frm_NFe_Gerenciamento caller gets its recipient preset here from
                    ' clienteIdEmail.
                    Select Case Variaveis.frm_Chamou
                        Case "frm_Notas_Faturamento_Danfe", "frm_Outras_Notas_Danfe", "frm_Pedidos_Faturamento_Agrupado_Danfe", "frm_Notas_Faturamento_Dinamico_Danfe", "frm_Outras_Notas_Dinamico_Danfe", "frm_Impressao_Coletiva_Notas_Fiscais_Danfe"
                            If rs1.Fields("X_BLOQUEAR_EMAIL_ENVIO_NFE").Value = True Then
                                btn_Contatos.Enabled = False
                                txt_Destinatario.Enabled = False
                                lab_Destinatario.Enabled = False
                                btn_Copia_Oculta.Enabled = False
                                txt_Copia_Oculta.Enabled = False
                                lab_Copia_Oculta.Enabled = False
                            End If
                        Case "frm_NFe_Gerenciamento"
                            Me.txt_Destinatario.Text = frm_NFe_Gerenciamento.clienteIdEmail
                    End Select
                    ' Only the callers listed here load the SMTP account and templates from
                    ' TBL_CONFIGURACOES_EMAIL. Any other caller reaches Case Else and keeps
                    ' Ds_Smtp, Nr_Porta and X_SSL as they were, getting only the sender and
                    ' password fallback from rs1 further down.
                    Select Case Variaveis.frm_Chamou
                        Case "frm_Financeiro_Baixa_Titulos_Boletos", "frm_Notas_Faturamento_RPS", "frm_Notas_Faturamento", "frm_Notas_Faturamento_Danfe", "frm_Outras_Notas_Danfe",
                             "frm_Notas_Faturamento_Cancelamento", "frm_Outras_Notas_Cancelamento", "frm_Notas_Faturamento_Carta_Correcao", "frm_Outras_Notas_Carta_Correcao",
                             "frm_NFE_Manifesto_Destinatario", "frm_NFE_Manifesto_Destinatario_Importacao", "frm_Notas_Faturamento_NFSe_RPS", "frm_Notas_Faturamento_Dinamico_RPS",
                             "frm_Notas_Faturamento_Dinamico_Danfe", "frm_Pedidos_Faturamento_Agrupado_Danfe", "frm_Notas_Faturamento_NFSe", "frm_Compras_Cotacao", "frm_Financeiro_Agrupamento_Fatura",
                             "frm_Orcamentos", "frm_Ordem_Servico", "frm_Notas_Faturamento_Dinamico_NFSe", "frm_Notas_Faturamento_Dinamico_NF", "frm_Notas_Faturamento_NFSe_Fatura",
                             "frm_Notas_Faturamento_Fatura", "enviar_Email", "frm_Pedidos", "reenviar_Email", "frm_Financeiro_Titulos_AReceber", "frm_Financeiro_Boletos_NFV", "frm_NFe_Gerenciamento"
                            With rs2
                                .ActiveConnection = ConexaoBd.CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient

                                Dim wh_Configuracao As String = ""

                                ' When rs1 names a configuration, it is read by key. Otherwise any
                                ' configuration of the current company and branch is accepted. For
                                ' example, with Codigo_Empresa 1 and Codigo_Filial 2 the filter
                                ' becomes "CD_CONFIGURACAO > 0 AND CD_EMPRESA = 1 AND CD_FILIAL =
                                ' 2", and only the first row returned is read.
                                If Not IsDBNull(rs1.Fields("CD_CONFIGURACAO_EMAIL").Value) Then
                                    wh_Configuracao = "CD_CONFIGURACAO = " & rs1.Fields("CD_CONFIGURACAO_EMAIL").Value
                                Else
                                    wh_Configuracao = "CD_CONFIGURACAO > 0 AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial
                                End If

                                Sql = "SELECT * FROM DBO.TBL_CONFIGURACOES_EMAIL WHERE " + wh_Configuracao

                                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Name, 0, rs2, Sql)
                                Sql = String.Empty

                                ' With no configuration row, the SMTP fields, recipient reset and
                                ' template merge of this block are all skipped.
                                If .RecordCount > 0 Then
                                    ' When the default-data flag is on, sender, server, account,
                                    ' port, SSL and password come from _dadosEmailPadraoMivorio.
                                    ' The matching columns of the configuration row are ignored.
                                    If _dadosEmailPadraoMivorio.UtilizaDadosPadrao Then
                                        txt_Rementente.Text = _dadosEmailPadraoMivorio.Remetente
                                        Ds_Smtp = _dadosEmailPadraoMivorio.Host
                                        Ds_Conta_Email = _dadosEmailPadraoMivorio.Username
                                        Nr_Porta = _dadosEmailPadraoMivorio.Porta
                                        X_SSL = _dadosEmailPadraoMivorio.AtivarSsl
                                        Ds_Senha = _dadosEmailPadraoMivorio.Password
                                    Else
                                        ' A null sender becomes an empty string, which later lets
                                        ' the sender fallback from rs1 fill it.
                                        Dim VarEmail As Object = rs2.Fields("DS_EMAIL").Value
                                        txt_Rementente.Text = If(IsDBNull(VarEmail), String.Empty, VarEmail.ToString())
                                        If Not IsDBNull(.Fields("DS_SMTP_EMAIl_PADRAO").Value) Then Ds_Smtp = .Fields("DS_SMTP_EMAIl_PADRAO").Value
                                        If Not IsDBNull(.Fields("DS_EMAIL_NOME_CONTA").Value) Then Ds_Conta_Email = .Fields("DS_EMAIL_NOME_CONTA").Value
                                        ' IsNumeric keeps a null or non-numeric port from being
                                        ' assigned, so Nr_Porta keeps its previous value in that
                                        ' case.
                                        If IsNumeric(.Fields("NR_PORTA_EMAIl_PADRAO").Value) Then Nr_Porta = .Fields("NR_PORTA_EMAIl_PADRAO").Value
                                        X_SSL = .Fields("X_SSL_EMAIl_PADRAO").Value
                                        If Not IsDBNull(rs2.Fields("DS_EMAIL_SENHA").Value) Then Ds_Senha = rs2.Fields("DS_EMAIL_SENHA").Value

                                    End If
                                    ' For every caller except these two, the recipient box is
                                    ' emptied and X_Email_Padrao_NFe is set, so the recipient
                                    ' query further down starts from an empty list. These two
                                    ' callers keep the address filled earlier:
                                    ' frm_NFe_Gerenciamento from clienteIdEmail, and
                                    ' frm_Financeiro_Baixa_Titulos_Boletos from whatever the box
                                    ' already held.
                                    If Not {"frm_Financeiro_Baixa_Titulos_Boletos", "frm_NFe_Gerenciamento"}.Contains(Variaveis.frm_Chamou) Then
                                        txt_Destinatario.Text = ""
                                        X_Email_Padrao_NFe = True
                                    End If
                                    ' The configuration title is used only when the subject is
                                    ' still blank, so txt_AssuntoBoleto and the user's own
                                    ' DS_TITULO_PADRAO take precedence over it.
                                    If (Not IsDBNull(.Fields("DS_TITULO_PADRAO").Value)) AndAlso
                                        (Not String.IsNullOrWhiteSpace(.Fields("DS_TITULO_PADRAO").Value)) AndAlso
                                        (String.IsNullOrWhiteSpace(txt_Assunto.Text)) Then
                                        txt_Assunto.Text = .Fields("DS_TITULO_PADRAO").Value
                                    End If
                                    ' The header is prepended and the footer appended around any
                                    ' text already in the message, with the configuration row's
                                    ' value preferred over the user's. For example, a body "Body"
                                    ' with header "H" and footer "F" becomes "H", newline, "Body",
                                    ' newline, "F".
                                    If Not IsDBNull(.Fields("DS_CABECALHO_EMAIL").Value) Then
                                        txt_Mensagem.Text = .Fields("DS_CABECALHO_EMAIL").Value & vbNewLine & txt_Mensagem.Text
                                    Else
                                        ' Under VB string comparison a header that was never
                                        ' loaded (Nothing) equals String.Empty, so a user without
                                        ' a header adds nothing here. The same holds for the
                                        ' footer below.
                                        If ds_Cabecalho_Email <> String.Empty Then
                                            txt_Mensagem.Text = ds_Cabecalho_Email & vbNewLine & txt_Mensagem.Text
                                        End If
                                    End If

                                    If Not IsDBNull(.Fields("DS_RODAPE_EMAIL").Value) Then
                                        txt_Mensagem.Text = txt_Mensagem.Text & vbNewLine & .Fields("DS_RODAPE_EMAIL").Value
                                    Else
                                        If ds_Rodape_Email <> String.Empty Then
                                            txt_Mensagem.Text = txt_Mensagem.Text & vbNewLine & ds_Rodape_Email
                                        End If
                                    End If

                                    ' For purchase quotations, the per-user SMTP login, password
                                    ' and sender from the Usuario entity replace the
                                    ' configuration's values. This happens only when default data
                                    ' is off and all three are non-blank; partial data is ignored.
                                    ' Server, port and SSL still come from the configuration row.
                                    If Variaveis.frm_Chamou = "frm_Compras_Cotacao" Then
                                        If Not _dadosEmailPadraoMivorio.UtilizaDadosPadrao Then
                                            Dim usuario As Usuario = _contexto.BuscarTodosRegistros(Of Usuario)(Function(x) x.Codigo = Codigo_Usuario).FirstOrDefault()
                                            If (usuario IsNot Nothing) AndAlso
                                            (Not String.IsNullOrWhiteSpace(usuario.UsuarioSmtp)) AndAlso
                                            (Not String.IsNullOrWhiteSpace(usuario.SenhaSmtp)) AndAlso
                                            (Not String.IsNullOrWhiteSpace(usuario.Email)) Then
                                                Ds_Conta_Email = usuario.UsuarioSmtp
                                                Ds_Senha = usuario.SenhaSmtp
                                                txt_Rementente.Text = usuario.Email
                                            End If
                                        End If
                                    End If

                                End If

                                ' rs2 is opened only inside this branch, so it is closed before
                                ' leaving the branch.
                                Fechar_Recordset(rs2)
                            End With
                        Case Else
                    End Select

                    ' For invoice callers the rs1 templates replace, not merge with, the subject
                    ' and message built so far whenever the matching column is non-null. The
                    ' placeholders are then filled from the invoice record.
                    Select Case Variaveis.frm_Chamou
                        Case "frm_Notas_Faturamento_RPS", "frm_Notas_Faturamento_NFSe_RPS", "frm_Notas_Faturamento_Dinamico_RPS",
                             "frm_Notas_Faturamento_NFSe", "frm_Notas_Faturamento_Dinamico_NFSe", "frm_Notas_Faturamento_Dinamico_NFS",
                             "frm_Notas_Faturamento_Danfe", "frm_Outras_Notas", "frm_Outras_Notas_Danfe", "frm_Notas_Faturamento_Dinamico_Danfe"

                            Select Case Variaveis.frm_Chamou
                                ' These three callers use the general template columns; every
                                ' other caller in the outer list uses the _NFSE columns, including
                                ' the frm_Outras_Notas callers.
                                Case "frm_Notas_Faturamento_RPS", "frm_Notas_Faturamento_Danfe", "frm_Notas_Faturamento_Dinamico_Danfe"
                                    If Not IsDBNull(rs1.Fields("DS_TITULO_PADRAO").Value) Then txt_Assunto.Text = rs1.Fields("DS_TITULO_PADRAO").Value
                                    If Not IsDBNull(rs1.Fields("DS_CABECALHO_EMAIL").Value) Then txt_Mensagem.Text = rs1.Fields("DS_CABECALHO_EMAIL").Value

                                    If Not IsDBNull(rs1.Fields("DS_RODAPE_EMAIL").Value) Then
                                        ' A footer that follows a header is separated by three
                                        ' newlines, which leaves two blank lines. For example, "H"
                                        ' and "F" give "H", three newlines, "F". Without a header
                                        ' the footer stands alone.
                                        If Trim(txt_Mensagem.Text) <> "" Then
                                            txt_Mensagem.Text = txt_Mensagem.Text & vbNewLine & vbNewLine & vbNewLine & rs1.Fields("DS_RODAPE_EMAIL").Value
                                        Else
                                            txt_Mensagem.Text = rs1.Fields("DS_RODAPE_EMAIL").Value
                                        End If
                                    End If
                                Case Else
                                    If Not IsDBNull(rs1.Fields("DS_TITULO_PADRAO_NFSE").Value) Then txt_Assunto.Text = rs1.Fields("DS_TITULO_PADRAO_NFSE").Value
                                    If Not IsDBNull(rs1.Fields("DS_CABECALHO_EMAIL_NFSE").Value) Then txt_Mensagem.Text = rs1.Fields("DS_CABECALHO_EMAIL_NFSE").Value

                                    If Not IsDBNull(rs1.Fields("DS_RODAPE_EMAIL_NFSE").Value) Then
                                        If Trim(txt_Mensagem.Text) <> "" Then
                                            txt_Mensagem.Text = txt_Mensagem.Text & vbNewLine & vbNewLine & vbNewLine & rs1.Fields("DS_RODAPE_EMAIL_NFSE").Value
                                        Else
                                            txt_Mensagem.Text = rs1.Fields("DS_RODAPE_EMAIL_NFSE").Value
                                        End If
                                    End If
                            End Select

                            ' rs3 exists only to fetch the invoice row whose values replace the
                            ' bracketed tokens in the subject and message.
                            rs3 = New Recordset

                            st_Status.Text = "Aguarde... Verificando Dados NFS-e"
                            Application.DoEvents()

                            With rs3
                                .ActiveConnection = ConexaoBd.CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient

                                ' Each branch returns the same eleven column names, using aliases
                                ' where needed, so the substitution code below works with any
                                ' source view. The key is read from the calling form: its lbl_Cod,
                                ' its current grid row, its code text box, or the first checked
                                ' row.
                                Select Case Variaveis.frm_Chamou
                                    Case "frm_Notas_Faturamento_RPS", "frm_Notas_Faturamento_Danfe", "frm_Notas_Faturamento"
                                        Sql = "SELECT " & _
                                              " NR_DOCUMENTO, " & _
                                              " DT_EMISSAO, " & _
                                              " VL_TOTAL, " & _
                                              " DS_CLIENTE, " & _
                                              " NR_CPFCNPJ_CLIENTE, " & _
                                              " DS_OBS, " & _
                                              " NR_CPFCNPJ_FILIAL, " & _
                                              " DS_FILIAL, " & _
                                              " NR_TELEFONE_FILIAL, " & _
                                              " NR_SERIE_DANFE, " & _
                                              " CD_PEDIDO " & _
                                              "FROM DBO.SEL_NOTAS_FATURAMENTO " & _
                                              "WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text
                                    Case "frm_Notas_Faturamento_NFSe_RPS", "frm_Notas_Faturamento_NFSe"
                                        Sql = "SELECT " & _
                                              " NR_DOCUMENTO, " & _
                                              " DT_EMISSAO, " & _
                                              " VL_TOTAL, " & _
                                              " DS_CLIENTE, " & _
                                              " NR_CPFCNPJ_CLIENTE, " & _
                                              " DS_OBS, " & _
                                              " NR_CPFCNPJ_FILIAL, " & _
                                              " DS_FILIAL, " & _
                                              " NR_TELEFONE_FILIAL, " & _
                                              " NR_SERIE_DANFE, " & _
                                              " CD_PEDIDO " & _
                                              "FROM DBO.SEL_NOTAS_FATURAMENTO " & _
                                              "WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_NFSe.lbl_Cod.Text
                                    Case "frm_Notas_Faturamento_Dinamico_RPS"
                                        Sql = "SELECT " & _
                                              "NR_DOCUMENTO, " & _
                                              "DT_EMISSAO, " & _
                                              "VL_TOTAL, " & _
                                              "DS_CLIENTE, " & _
                                              "NR_CPFCNPJ_CLIENTE, " & _
                                              "DS_OBS, " & _
                                              "NR_CPFCNPJ_FILIAL, " & _
                                              "DS_FILIAL, " & _
                                              "NR_TELEFONE_FILIAL, " & _
                                              "NR_SERIE_DANFE, " & _
                                              "CD_PEDIDO " & _
                                              "FROM DBO.SEL_NOTAS_FATURAMENTO " & _
                                              "WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value
                                    ' Issued notes come from SEL_NOTAS_EMITIDAS, with entity
                                    ' columns aliased to the client names. For these callers
                                    ' [NR_TELEFONE_FILIAL] is therefore replaced with the entity's
                                    ' phone. Val turns the code text into a number, and
                                    ' non-numeric text gives 0.
                                    Case "frm_Outras_Notas", "frm_Outras_Notas_Danfe"
                                        Sql = "SELECT " & _
                                              "NR_DOCUMENTO, " & _
                                              "DT_EMISSAO, " & _
                                              "VL_TOTAL, " & _
                                              "DS_ENTIDADE AS DS_CLIENTE, " & _
                                              "NR_CPFCNPJ_ENTIDADE AS NR_CPFCNPJ_CLIENTE, " & _
                                              "DS_OBS, " & _
                                              "NR_CPFCNPJ_FILIAL, " & _
                                              "DS_FILIAL, " & _
                                              "NR_TELEFONE_ENTIDADE AS NR_TELEFONE_FILIAL, " & _
                                              "NR_SERIE_DANFE, " & _
                                              "CD_PEDIDO " & _
                                              "FROM DBO.SEL_NOTAS_EMITIDAS " & _
                                              "WHERE CD_NOTA = " & Val(frm_Outras_Notas.txt_Codigo.Text)
                                    ' Only the first row with X_TRANSMITIR checked supplies the
                                    ' placeholder values, even when several notes are selected;
                                    ' Exit For stops at that row.
                                    Case "frm_Notas_Faturamento_Dinamico_NFSe", "frm_Notas_Faturamento_Dinamico_NF", "frm_Notas_Faturamento_Dinamico_NFS", "frm_Notas_Faturamento_Dinamico_Danfe"
                                        If Tem_Itens_Selecionados(frm_Notas_Faturamento_Dinamico.dgv_Nota, frm_Notas_Faturamento_Dinamico.Ds_Nota, "X_TRANSMITIR") Then
                                            If frm_Notas_Faturamento_Dinamico.dgv_Nota.RowCount > 0 Then

                                                For Each dr As DataGridViewRow In frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows
                                                    If dr.Cells("X_TRANSMITIR").Value Then
                                                        Sql = "SELECT " & _
                                                          "NR_DOCUMENTO, " & _
                                                          "DT_EMISSAO, " & _
                                                          "VL_TOTAL, " & _
                                                          "DS_CLIENTE, " & _
                                                          "NR_CPFCNPJ_CLIENTE, " & _
                                                          "DS_OBS, " & _
                                                          "NR_CPFCNPJ_FILIAL, " & _
                                                          "DS_FILIAL, " & _
                                                          "NR_TELEFONE_FILIAL, " & _
                                                          "NR_SERIE_DANFE, " & _
                                                          "CD_PEDIDO " & _
                                                          "FROM DBO.SEL_NOTAS_FATURAMENTO " & _
                                                          "WHERE CD_LANCAMENTO = " & dr.Cells("CD_LANCAMENTO").Value
                                                        Exit For

                                                    End If
                                                Next

                                            End If
                                        End If
                                    Case Else
                                End Select

                                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Name, 0, rs3, Sql)

                                ' With no matching row, the bracketed tokens stay literally in the
                                ' subject and message.
                                If .RecordCount > 0 Then
                                    ' Each token is swapped for its column value, and a null
                                    ' column becomes an empty string. For example, the subject "NF
                                    ' [NR_DOCUMENTO] series [NR_SERIE]" with NR_DOCUMENTO 1234 and
                                    ' NR_SERIE_DANFE 1 becomes "NF 1234 series 1". Note that
                                    ' [NR_SERIE] maps to the NR_SERIE_DANFE column.
                                    txt_Assunto.Text = Replace(txt_Assunto.Text,
                                                               "[NR_DOCUMENTO]",
                                                               If(IsDBNull(.Fields("NR_DOCUMENTO").Value) = True,
                                                                  "",
                                                                  .Fields("NR_DOCUMENTO").Value))
                                    txt_Assunto.Text = Replace(txt_Assunto.Text,
                                                               "[NR_SERIE]",
                                                               If(IsDBNull(.Fields("NR_SERIE_DANFE").Value) = True,
                                                                  "",
                                                                  .Fields("NR_SERIE_DANFE").Value))
                                    txt_Assunto.Text = Replace(txt_Assunto.Text,
                                                               "[DT_EMISSAO]",
                                                               If(IsDBNull(.Fields("DT_EMISSAO").Value) = True,
                                                                  "",
                                                                  .Fields("DT_EMISSAO").Value))
                                    txt_Assunto.Text = Replace(txt_Assunto.Text,
                                                               "[VL_TOTAL]",
                                                               If(IsDBNull(.Fields("VL_TOTAL").Value) = True,
                                                                  "",
                                                                  .Fields("VL_TOTAL").Value))
                                    txt_Assunto.Text = Replace(txt_Assunto.Text,
                                                               "[DS_CLIENTE]",
                                                               If(IsDBNull(.Fields("DS_CLIENTE").Value) = True,
                                                                  "",
                                                                  .Fields("DS_CLIENTE").Value))
                                    txt_Assunto.Text = Replace(txt_Assunto.Text,
                                                               "[NR_CPFCNPJ_CLIENTE]",
                                                               If(IsDBNull(.Fields("NR_CPFCNPJ_CLIENTE").Value) = True,
                                                                  "",
                                                                  .Fields("NR_CPFCNPJ_CLIENTE").Value))
                                    txt_Assunto.Text = Replace(txt_Assunto.Text,
                                                               "[NR_CPFCNPJ_FILIAL]",
                                                               If(IsDBNull(.Fields("NR_CPFCNPJ_FILIAL").Value) = True,
                                                                  "",
                                                                  .Fields("NR_CPFCNPJ_FILIAL").Value))
                                    txt_Assunto.Text = Replace(txt_Assunto.Text,
                                                               "[DS_FILIAL]",
                                                               If(IsDBNull(.Fields("DS_FILIAL").Value) = True,
                                                                  "",
                                                                  .Fields("DS_FILIAL").Value))
                                    txt_Assunto.Text = Replace(txt_Assunto.Text,
                                                               "[NR_TELEFONE_FILIAL]",
                                                               If(IsDBNull(.Fields("NR_TELEFONE_FILIAL").Value) = True,
                                                                  "",
                                                                  .Fields("NR_TELEFONE_FILIAL").Value))
                                    txt_Assunto.Text = Replace(txt_Assunto.Text,
                                                               "[CD_PEDIDO]",
                                                               If(IsDBNull(.Fields("CD_PEDIDO").Value) = True,
                                                                  "",
                                                                  .Fields("CD_PEDIDO").Value))

                                    ' Unlike the other tokens, [DS_OBS] is replaced only when the
                                    ' column is non-null; a null observation leaves the token text
                                    ' in place.
                                    If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_Assunto.Text = Replace(txt_Assunto.Text,
                                                                                                             "[DS_OBS]",
                                                                                                             .Fields("DS_OBS").Value)

                                    ' The message gets the same token set as the subject, with the
                                    ' same null handling.
                                    txt_Mensagem.Text = Replace(txt_Mensagem.Text,
                                                               "[NR_DOCUMENTO]",
                                                               If(IsDBNull(.Fields("NR_DOCUMENTO").Value) = True,
                                                                  "",
                                                                  .Fields("NR_DOCUMENTO").Value))
                                    txt_Mensagem.Text = Replace(txt_Mensagem.Text,
                                                               "[NR_SERIE]",
                                                               If(IsDBNull(.Fields("NR_SERIE_DANFE").Value) = True,
                                                                  "",
                                                                  .Fields("NR_SERIE_DANFE").Value))
                                    txt_Mensagem.Text = Replace(txt_Mensagem.Text,
                                                               "[DT_EMISSAO]",
                                                               If(IsDBNull(.Fields("DT_EMISSAO").Value) = True,
                                                                  "",
                                                                  .Fields("DT_EMISSAO").Value))
                                    txt_Mensagem.Text = Replace(txt_Mensagem.Text,
                                                               "[VL_TOTAL]",
                                                               If(IsDBNull(.Fields("VL_TOTAL").Value) = True,
                                                                  "",
                                                                  .Fields("VL_TOTAL").Value))
                                    txt_Mensagem.Text = Replace(txt_Mensagem.Text,
                                                               "[DS_CLIENTE]",
                                                               If(IsDBNull(.Fields("DS_CLIENTE").Value) = True,
                                                                  "",
                                                                  .Fields("DS_CLIENTE").Value))
                                    txt_Mensagem.Text = Replace(txt_Mensagem.Text,
                                                               "[NR_CPFCNPJ_CLIENTE]",
                                                               If(IsDBNull(.Fields("NR_CPFCNPJ_CLIENTE").Value) = True,
                                                                  "",
                                                                  .Fields("NR_CPFCNPJ_CLIENTE").Value))
                                    txt_Mensagem.Text = Replace(txt_Mensagem.Text,
                                                               "[NR_CPFCNPJ_FILIAL]",
                                                               If(IsDBNull(.Fields("NR_CPFCNPJ_FILIAL").Value) = True,
                                                                  "",
                                                                  .Fields("NR_CPFCNPJ_FILIAL").Value))
                                    txt_Mensagem.Text = Replace(txt_Mensagem.Text,
                                                               "[DS_FILIAL]",
                                                               If(IsDBNull(.Fields("DS_FILIAL").Value) = True,
                                                                  "",
                                                                  .Fields("DS_FILIAL").Value))
                                    txt_Mensagem.Text = Replace(txt_Mensagem.Text,
                                                               "[NR_TELEFONE_FILIAL]",
                                                               If(IsDBNull(.Fields("NR_TELEFONE_FILIAL").Value) = True,
                                                                  "",
                                                                  .Fields("NR_TELEFONE_FILIAL").Value))
                                    txt_Mensagem.Text = Replace(txt_Mensagem.Text,
                                                               "[CD_PEDIDO]",
                                                               If(IsDBNull(.Fields("CD_PEDIDO").Value) = True,
                                                                  "",
                                                                  .Fields("CD_PEDIDO").Value))
                                    If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_Mensagem.Text = Replace(txt_Mensagem.Text,
                                                                                                             "[DS_OBS]",
                                                                                                             .Fields("DS_OBS").Value)
                                End If

                                ' rs3 is closed and released within the branch; outside this
                                ' branch it remains Nothing.
                                .Close()
                            End With

                            rs3 = Nothing
                        Case Else
                    End Select

                    ' When default data is off and no sender was set above, the sender comes from
                    ' rs1's DS_EMAIL. This is the only place a sender is set for callers outside
                    ' the configuration list.
                    If (Not _dadosEmailPadraoMivorio.UtilizaDadosPadrao) AndAlso
                     Not IsDBNull(rs1.Fields("DS_EMAIL").Value) AndAlso
                     String.IsNullOrWhiteSpace(txt_Rementente.Text) Then
                        txt_Rementente.Text = .Fields("DS_EMAIL").Value
                    End If

                    ' The password falls back to rs1 in the same way, through the DS_EMAIL_SENHA
                    ' alias that both user queries provide.
                    If (Not _dadosEmailPadraoMivorio.UtilizaDadosPadrao) AndAlso
                     Not IsDBNull(rs1.Fields("DS_EMAIL_SENHA").Value) AndAlso
                     String.IsNullOrWhiteSpace(Ds_Senha) Then
                        Ds_Senha = .Fields("DS_EMAIL_SENHA").Value
                    End If

                    ' A message that is still blank gets the user's header and footer from rs1.
                    ' For header "H" and footer "F" the result is "H", newline, newline, "F",
                    ' because each piece adds its own newline.
                    If Trim(txt_Mensagem.Text) = "" Then

                        If ds_Cabecalho_Email <> String.Empty Then
                            txt_Mensagem.Text = ds_Cabecalho_Email & vbNewLine & txt_Mensagem.Text
                        Else
                            If Not IsDBNull(.Fields("DS_CABECALHO_EMAIL").Value) Then txt_Mensagem.Text = ds_Cabecalho_Email & vbNewLine & txt_Mensagem.Text
                        End If

                        If ds_Rodape_Email <> String.Empty Then
                            txt_Mensagem.Text = txt_Mensagem.Text & vbNewLine & ds_Rodape_Email
                        Else
                            If Not IsDBNull(.Fields("DS_RODAPE_EMAIL").Value) Then

                                txt_Mensagem.Text = txt_Mensagem.Text & vbNewLine & ds_Rodape_Email

                            End If
                        End If

                    End If
                Else
                    ' No e-mail settings exist for the user. The sender and password are cleared,
                    ' the status says so, and the method returns before any recipient lookup,
                    ' leaving txt_Destinatario untouched.
                    txt_Rementente.Text = ""
                    Ds_Senha = ""
                    st_Status.Text = "Email do Usuário não Configurado."

                    If (.State = ObjectStateEnum.adStateOpen) Then .Close()

                    rs1 = Nothing

                    Loading_Fim(False)
                    Exit Sub
                End If

                Select Case Variaveis.frm_Chamou
                    ' A resend copies the recipient, message and subject from frm_Email_Enviado,
                    ' overwriting everything built above. Each listed attachment is re-added from
                    ' the Arquivos folder under the application directory only if the file still
                    ' exists there. For example, "a.pdf" becomes the application path plus
                    ' "\Arquivos\a.pdf".
                    Case "reenviar_Email"
                        txt_Destinatario.Text = frm_Email_Enviado.ed_Destinatario.Text
                        txt_Mensagem.Text = frm_Email_Enviado.ed_Mensagem.Text
                        txt_Assunto.Text = frm_Email_Enviado.ed_Assunto.Text

                        Dim item As Object
                        If frm_Email_Enviado.lst_Anexos.Items.Count > 0 Then
                            For Each item In frm_Email_Enviado.lst_Anexos.Items
                                If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\Arquivos\" & item.ToString) Then
                                    lst_Anexos.Items.Add(My.Application.Info.DirectoryPath & "\Arquivos\" & item.ToString)
                                End If
                            Next
                        End If

                    Case Else

                        st_Status.Text = "Aguarde... Buscando Email do Cliente."
                        Application.DoEvents()

                        ' rs1 is closed so the same recordset can be reopened with the recipient
                        ' query.
                        If (.State = ObjectStateEnum.adStateOpen) Then .Close()

                        ' Every query returns DS_EMAIL and DS_EMAIL_TRANSPORTADOR, so the loops
                        ' below do not depend on the source. ISNULL or COALESCE picks the
                        ' document-specific address (boleto, NFS-e, order or quote e-mail) before
                        ' the entity's general one. Callers without a carrier return '' as the
                        ' carrier column.
                        Select Case Variaveis.frm_Chamou
                            Case "frm_Notas_Faturamento_RPS", "frm_Notas_Faturamento_Danfe", "frm_Notas_Faturamento_Cancelamento", "frm_Notas_Faturamento_Carta_Correcao", "frm_Notas_Faturamento", "frm_Notas_Faturamento_Fatura"
                                Sql = "SELECT DS_EMAIL_CLIENTE AS DS_EMAIL, DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text
                            Case "frm_Financeiro_Boletos_NFV"
                                Sql = "SELECT ISNULL(DS_EMAIL_BOLETO, DS_EMAIL_CLIENTE) AS DS_EMAIL, '' AS  DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text
                            Case "enviar_Email_Boletos_Coletivos"
                                Sql = "SELECT ISNULL(DS_EMAIL_BOLETO, DS_EMAIL) AS DS_EMAIL, '' AS  DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_ENTIDADES_PESQUISA INER JOIN DBO.TMP_BOLETOS " &
                                                         " ON CD_ENTIDADE = CD_SACADO AND DBO.TMP_BOLETOS.CD_USUARIO = " & Codigo_Usuario
                            Case "frm_Notas_Faturamento_NFSe_RPS", "frm_Notas_Faturamento_NFSe", "frm_Notas_Faturamento_NFSe_Fatura"
                                Sql = "SELECT COALESCE(DS_EMAIL_NFSE, DS_EMAIL_CLIENTE) AS DS_EMAIL, DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_NFSe.lbl_Cod.Text
                            Case "frm_Notas_Faturamento_Dinamico_RPS"
                                Sql = "SELECT DS_EMAIL_CLIENTE AS DS_EMAIL, DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value
                            Case "frm_Financeiro_Boletos_NFSe"
                                Sql = "SELECT ISNULL(DS_EMAIL_BOLETO, DS_EMAIL_CLIENTE) AS DS_EMAIL, '' AS  DS_EMAIL_TRANSPORTADOR  FROM DBO.SEL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_NFSe.lbl_Cod.Text
                            Case "frm_Outras_Notas_Danfe", "frm_Outras_Notas_Cancelamento", "frm_Outras_Notas_Carta_Correcao"
                                Sql = "SELECT DS_EMAIL_ENTIDADE AS DS_EMAIL, DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_NOTAS_EMITIDAS WHERE CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text
                            Case "frm_Pedidos_Faturamento_Agrupado_Danfe"
                                ' Only the first row marked X_IMPRIMIR = 1 is used. An "NFV"
                                ' origin is looked up in SEL_NOTAS_FATURAMENTO by CD_LANCAMENTO;
                                ' any other origin is looked up in SEL_NOTAS_EMITIDAS by CD_NOTA,
                                ' using the same cell value as the key.
                                For x = 0 To (frm_Pedidos_Faturamento_Agrupado.dgv_Nota.RowCount - 1)
                                    If Not IsDBNull(frm_Pedidos_Faturamento_Agrupado.dgv_Nota.Rows(x).Cells("X_IMPRIMIR").Value) Then
                                        If frm_Pedidos_Faturamento_Agrupado.dgv_Nota.Rows(x).Cells("X_IMPRIMIR").Value = 1 Then
                                            If (frm_Pedidos_Faturamento_Agrupado.dgv_Nota.Rows(x).Cells("DS_ORIGEM_NF").Value = "NFV") Then
                                                Sql = "SELECT DS_EMAIL_CLIENTE AS DS_EMAIL, DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.dgv_Nota.Rows(x).Cells("CD_LANCAMENTO").Value
                                            Else
                                                Sql = "SELECT DS_EMAIL_ENTIDADE AS DS_EMAIL, DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_NOTAS_EMITIDAS WHERE CD_NOTA = " & frm_Pedidos_Faturamento_Agrupado.dgv_Nota.Rows(x).Cells("CD_LANCAMENTO").Value
                                            End If
                                            Exit For
                                        End If
                                    End If
                                Next
                            Case "frm_Notas_Faturamento_Dinamico_NFSe", "frm_Notas_Faturamento_Dinamico_NF", "frm_Notas_Faturamento_Dinamico_NFS", "frm_Notas_Faturamento_Dinamico_Danfe"
                                ' The grid's BindingSource is walked in step with the row index,
                                ' so its current position ends on the first checked row.
                                Dim bs_Nota As BindingSource = frm_Notas_Faturamento_Dinamico.dgv_Nota.DataSource

                                If Tem_Itens_Selecionados(frm_Notas_Faturamento_Dinamico.dgv_Nota, frm_Notas_Faturamento_Dinamico.Ds_Nota, "X_TRANSMITIR") Then
                                    If frm_Notas_Faturamento_Dinamico.dgv_Nota.RowCount > 0 Then
                                        bs_Nota.MoveFirst()

                                        For x = 0 To (frm_Notas_Faturamento_Dinamico.dgv_Nota.RowCount - 1)
                                            If Not IsDBNull(frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(x).Cells("X_TRANSMITIR").Value) Then
                                                If frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(x).Cells("X_TRANSMITIR").Value = True Then
                                                    Sql = "SELECT DS_EMAIL_CLIENTE AS DS_EMAIL, DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(x).Cells("CD_LANCAMENTO").Value
                                                    Exit For
                                                End If
                                            End If

                                            ' MoveNext runs only for rows that are skipped. For
                                            ' example, if rows 0 and 1 are unchecked and row 2 is
                                            ' checked, the source moves twice and stops at
                                            ' position 2 when Exit For runs.
                                            bs_Nota.MoveNext()

                                        Next
                                    End If
                                End If
                            Case "frm_Outras_Notas_Dinamico_Danfe"
                                Sql = "SELECT DS_EMAIL_ENTIDADE AS DS_EMAIL, DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_NOTAS_EMITIDAS WHERE CD_NOTA = " &
                                      frm_Outras_Notas_Dinamico.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value
                            Case "frm_Impressao_Coletiva_Notas_Fiscais_Danfe"
                                If frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("DS_ORIGEM_NF").Value = "NFV" Then
                                    Sql = "SELECT DS_EMAIL_CLIENTE AS DS_EMAIL, DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value
                                Else
                                    Sql = "SELECT DS_EMAIL_ENTIDADE AS DS_EMAIL, DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_NOTAS_EMITIDAS WHERE CD_NOTA = " & frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value
                                End If
                            Case "frm_Orcamentos", "frm_Orcamentos_DAV"
                                Sql = "SELECT ISNULL(DS_EMAIL_ORCAMENTO_ENTIDADE, DS_EMAIL_ENTIDADE) AS DS_EMAIL, DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_ORCAMENTOS_PESQUISA_EMAIL WHERE CD_ORCAMENTO = " & frm_Orcamentos.lbl_Cod.Text
                            Case "frm_Orcamentos_Balcao", "frm_Orcamentos_Balcao_DAV"
                                Sql = "SELECT ISNULL(DS_EMAIL_ORCAMENTO_ENTIDADE, DS_EMAIL_ENTIDADE) AS DS_EMAIL, DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_ORCAMENTOS_PESQUISA_EMAIL WHERE CD_ORCAMENTO = " & frm_Orcamentos_Balcao.lbl_Cod.Text
                            Case "frm_Pedidos", "frm_Pedidos_Modelo3", "frm_Pedidos_Modelo2", "frm_Pedidos_PD_Ordem_Producao", "frm_Pedidos_PD_Interno", "frm_Pedidos_Romaneio"
                                Sql = "SELECT ISNULL(DS_EMAIL_PEDIDO_ENTIDADE, DS_EMAIL_ENTIDADE) AS DS_EMAIL, DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_PEDIDOS_PESQUISA_EMAIL WHERE CD_PEDIDO = " & frm_Pedidos.lbl_Cod.Text
                            Case "frm_Pedidos_Balcao", "frm_Pedidos_Balcao_Modelo3", "frm_Pedidos_Balcao_Modelo2", "frm_Pedidos_Balcao_PD_Ordem_Producao", "frm_Pedidos_Balcao_PD_Interno", "frm_Pedidos_Balcao_Romaneio"
                                Sql = "SELECT ISNULL(DS_EMAIL_PEDIDO_ENTIDADE, DS_EMAIL_ENTIDADE) AS DS_EMAIL, DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_PEDIDOS_PESQUISA_EMAIL WHERE CD_PEDIDO = " & frm_Pedidos_Balcao.lbl_Cod.Text
                            Case "frm_Pedidos_Rapido", "frm_Pedidos_Rapido_Modelo3", "frm_Pedidos_Rapido_Modelo2", "frm_Pedidos_Rapido_PD_Ordem_Producao", "frm_Pedidos_Rapido_PD_Interno", "frm_Pedidos_Rapido_Romaneio"
                                Sql = "SELECT ISNULL(DS_EMAIL_PEDIDO_ENTIDADE, DS_EMAIL_ENTIDADE) AS DS_EMAIL, DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_PEDIDOS_PESQUISA_EMAIL WHERE CD_PEDIDO = " & frm_Pedidos_Rapido.lbl_Cod.Text
                            Case "frm_Compras_Ordem_Compra"
                                Sql = "SELECT DS_EMAIL_FORNECEDOR AS DS_EMAIL, '' AS DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_COMPRAS_ORDEM_COMPRA WHERE CD_ORDEM_COMPRA = " & frm_Compras_Ordem_Compra.lbl_Cod.Text
                            Case "frm_NFE_Manifesto_Destinatario"
                                Sql = "SELECT DS_EMAIL_FORNECEDOR AS DS_EMAIL, '' AS DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = " & frm_NotaFiscal_Entrada.lbl_Cod.Text
                            Case "frm_NFE_Manifesto_Destinatario_Importacao"
                                ' The access key is quoted as a SQL string, and any apostrophe in
                                ' it is doubled so the text stays one literal.
                                Sql = "SELECT DS_EMAIL_FORNECEDOR AS DS_EMAIL, '' AS DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA WHERE NR_CHAVE_NFE = '" &
                                       Replace(frm_NFE_Manifesto_Destinatario.txt_NFE.Text, "'", "''") & "'"
                            Case "frm_Financeiro_Titulos_AReceber"
                                Sql = "Select ISNULL(DS_EMAIL_BOLETO, DS_EMAIL) As DS_EMAIL, '' AS DS_EMAIL_TRANSPORTADOR " &
                                      "FROM DBO.SEL_ENTIDADES_PESQUISA " &
                                      "WHERE CD_ENTIDADE = " & Val(frm_Financeiro_Titulos_AReceber.txt_Cliente.Text)
                            ' No query is needed here: the recipient was taken from
                            ' frm_NFe_Gerenciamento.clienteIdEmail when the account data was
                            ' loaded.
                            Case "frm_NFe_Gerenciamento"
                                Sql = String.Empty
                            Case "frm_Financeiro_Agrupamento_Fatura"
                                Sql = "SELECT ISNULL(DS_EMAIL_BOLETO, DS_EMAIL) AS DS_EMAIL, '' AS DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_ENTIDADES_PESQUISA WHERE CD_ENTIDADE = " & frm_Financeiro_Agrupamento_Fatura.dgv_Titulos.CurrentRow.Cells("CD_SACADO").Value
                            Case "frm_Compras_Cotacao"
                                Sql = "SELECT ISNULL(DS_EMAIL_FORNECEDOR, '') AS DS_EMAIL, '' AS DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_COMPRAS_COTACAO  WHERE CD_COTACAO =  " & Val(frm_Compras_Cotacao.txt_Codigo.Text)
                            Case "frm_Ordem_Servico"
                                Sql = "SELECT ISNULL(DS_EMAIL, '') AS DS_EMAIL, '' AS DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_ENTIDADES_PESQUISA WHERE CD_ENTIDADE =" & Val(frm_Ordem_Servico.txt_Cliente.Text)
                            Case "frm_Ordem_Servico_Simplificado"
                                Sql = "SELECT ISNULL(DS_EMAIL, '') AS DS_EMAIL, '' AS DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_ENTIDADES_PESQUISA WHERE CD_ENTIDADE =" & Val(frm_Ordem_Servico_Simplificado.txt_Cliente.Text)
                            Case Else
                                Sql = ""
                        End Select

                        ' A blank query, from Case Else or a caller that needs none, skips the
                        ' lookup and leaves txt_Destinatario as it stands.
                        If Trim(Sql) <> "" Then

                            Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Name, 0, rs1, Sql)

                            If rs1.RecordCount > 0 Then

                                ' Only the first row's DS_EMAIL is checked for null; if it has a
                                ' value, every row's address is appended with a trailing
                                ' semicolon. For example, rows "a@x" and "b@y" give "a@x;b@y;".
                                If Not IsDBNull(rs1.Fields("DS_EMAIL").Value) Then

                                    Do While Not .EOF

                                        txt_Destinatario.Text += String.Format("{0};", rs1.Fields("DS_EMAIL").Value)

                                        .MoveNext()

                                    Loop

                                    ' The cursor is rewound so the carrier loop below reads the
                                    ' rows again from the first one.
                                    .MoveFirst()

                                End If

                                ' Carrier addresses are added only when
                                ' X_Enviar_Email_NFe_Transportador is set, and only if some client
                                ' address was found or the first row has a carrier address.
                                If Trim(txt_Destinatario.Text) <> "" OrElse Not IsDBNull(rs1.Fields("DS_EMAIL_TRANSPORTADOR").Value) Then
                                    If X_Enviar_Email_NFe_Transportador Then
                                        Do While Not .EOF
                                            Select Case Variaveis.frm_Chamou
                                                Case "frm_Notas_Faturamento_RPS", "frm_Notas_Faturamento_Danfe", "frm_Notas_Faturamento_Cancelamento", "frm_Notas_Faturamento_Carta_Correcao", "frm_Notas_Faturamento", "", "frm_Notas_Faturamento_Fatura"
                                                    ' The carrier is mailed only when the client and
                                                    ' carrier fields on the calling form differ, so the
                                                    ' same party is not added twice. The grouped and
                                                    ' dynamic DANFE callers compare the two e-mail
                                                    ' addresses instead of the form fields.
                                                    If frm_Notas_Faturamento.txt_Cliente.Text <> frm_Notas_Faturamento.txt_Transportador.Text Then
                                                        If Not IsDBNull(rs1.Fields("DS_EMAIL_TRANSPORTADOR").Value) Then txt_Destinatario.Text += String.Format("{0};", rs1.Fields("DS_EMAIL_TRANSPORTADOR").Value)
                                                    End If
                                                Case "frm_Outras_Notas_Danfe", "frm_Outras_Notas_Cancelamento", "frm_Outras_Notas_Carta_Correcao"
                                                    If frm_Outras_Notas.txt_Entidade.Text <> frm_Outras_Notas.txt_Transportador.Text Then
                                                        If Not IsDBNull(rs1.Fields("DS_EMAIL_TRANSPORTADOR").Value) Then txt_Destinatario.Text += String.Format("{0};", rs1.Fields("DS_EMAIL_TRANSPORTADOR").Value)
                                                    End If
                                                Case "frm_Pedidos_Faturamento_Agrupado_Danfe", "frm_Notas_Faturamento_Dinamico_Danfe"
                                                    If Not IsDBNull(rs1.Fields("DS_EMAIL_TRANSPORTADOR").Value) Then
                                                        If rs1.Fields("DS_EMAIL_TRANSPORTADOR").Value <> If(Not IsDBNull(rs1.Fields("DS_EMAIL").Value), rs1.Fields("DS_EMAIL").Value, "") Then
                                                            txt_Destinatario.Text += String.Format("{0};", rs1.Fields("DS_EMAIL_TRANSPORTADOR").Value)
                                                        End If
                                                    End If
                                            End Select
                                            .MoveNext()
                                        Loop
                                    End If
                                End If
                            Else
                                ' An empty result clears the recipient box rather than keeping a
                                ' stale address.
                                txt_Destinatario.Text = ""
                            End If

                            .Close()
                        End If

                        Sql = ""

                End Select

            End With

            ' On the normal path the loading indicator ends and the status shows completion; rs1
            ' was already closed after the recipient query or in the resend branch.
            rs1 = Nothing

            Loading_Fim(False)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Any error clears the status and closes all three recordsets before Trata_Erros
            ' reports the message together with this method's name and the form.
            st_Status.Text = ""
            Fechar_Recordset(rs1)
            Fechar_Recordset(rs2)
            Fechar_Recordset(rs3)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento:  " & MethodBase.GetCurrentMethod().Name, Me.Name, Me)
        End Try
    End Sub

End Class
