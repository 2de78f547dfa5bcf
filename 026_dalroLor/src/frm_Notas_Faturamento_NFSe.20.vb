' Handles the buttons, lookups and background steps of the service-invoice billing form.
' Gera_Contabilizacao, Gera_Contabilizacao_Baixas, Gera_Controle_Entrega and Gera_Mensagens each
' write derived rows for the invoice whose code is in lbl_Cod, using the shared connection CnBanco
' and reporting failures through Procedures.Trata_Erros. Gera_Controle_Entrega runs only when
' X_Gera_Creditos is set, and Carrega_Configuracoes_Filial sets that flag from the branch record,
' so the branch settings must be loaded first. The currency field checks its code against the
' database and then refreshes the exchange rate through Get_Cotacao_Moeda.
Imports ADODB

Imports jalneMex.Contabilizacao

Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form

#Region "Variáveis"

    '================ Habilitar e Desabilitar Menu ===========================
    '============================== NOVOS CAMPOS ============================

#End Region

#Region "Propriedades"

#End Region

#Region "Eventos"

    Private Sub btn_Integracao_Contabil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Integracao_Contabil.Click
        ' The accounting query screen opens only when the code label holds a number, so an empty
        ' or unsaved entry does nothing.
        If IsNumeric(lbl_Cod.Text) Then
            ' frm_Nome is set to this form's name before the query screen opens, so that screen
            ' receives it through the shared variable as well as through the argument.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_Consulta_Lancamentos_Contabeis, frm_Nome, False, False)
        End If
    End Sub

    ''' <summary>
    ''' Posts the invoice's main accounting entries. Posting for the payment records is done
    ''' separately by Gera_Contabilizacao_Baixas.
    ''' </summary>
    Private Sub Gera_Contabilizacao()
        Try
            ' All three fields must be numeric, so an unsaved record or a missing branch or
            ' payment method skips posting without any message.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            If Not IsNumeric(ed_Filial.Text) Then Exit Sub
            If Not IsNumeric(txt_FrPagto.Text) Then Exit Sub

            ' X_Contabilizar turns the whole posting step on or off, so posting may be skipped
            ' even when every field is filled in.
            If Not X_Contabilizar Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Gerando Contabilização do Lançamento."
            ' DoEvents lets the status bar repaint before the blocking database work starts.
            ' Without it, the message would not appear until the work had finished.
            Application.DoEvents()

            ' The instance is created and used in a single statement. It gets the connection, the
            ' invoice origin and the invoice code converted by ToInteger with 0 as the second
            ' argument, and it keeps no state on the form.
            Call New Contabilizacao(CnBanco,
                                    OrigemContabilizacao.NotasFaturamento,
                                    ToInteger(lbl_Cod.Text, 0)).ProcessarLancamento()

        Catch ex As Exception
            ' Errors go to Trata_Erros with the method name added, so a failure is reported but
            ' never reaches the caller. The next step in btn_Refaz_Contabilizacao_Click still
            ' runs.
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                   "Natureza do Evento: " &
                                   System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Posts accounting for every payment made against the receivable titles of this invoice. Each
    ''' payment row gets its own stored procedure call.
    ''' </summary>
    Private Sub Gera_Contabilizacao_Baixas()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            If Not X_Contabilizar Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Verificando Contabilização Baixas Contas a Receber."
            Application.DoEvents()

            Dim cn As New ADODB.Recordset
            Dim cSql As String
            Dim cn1 As Recordset

            ' cn and cn1 refer to the same Recordset object. Abrir_RecordSet is given cn, and the
            ' rows are then read through cn1.
            cn1 = cn
            cn1.ActiveConnection = CnBanco
            ' A client-side cursor lets the whole result be read on the client, and it lets
            ' RecordCount be used in the other methods of this file.
            cn1.CursorLocation = CursorLocationEnum.adUseClient

            'Atualizando Movimentação de Baixas Contas a Receber
            cSql = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.CD_ITEM, " &
                                  "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.NR_PARCELA, " &
                                  "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " &
                                  "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_FILIAL " &
                             "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER " &
                       "INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS " &
                              "ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.CD_LANCAMENTO " &
                           "WHERE dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO = " & CLng(lbl_Cod.Text)

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, cn, cSql)
            cSql = ""

            frm_Principal.st_Status.Text = "Gerando Contabilização Baixa do Contas a Receber."
            Application.DoEvents()

            'Gera a Contabilização
            Try
                ' When the invoice has no titles, or its titles have no payments, the loop does
                ' not run and no procedure is called.
                Do While Not cn1.EOF

                    ' Execução de Stored Procedure de Contabilização, aba 6 é a aba do contas a receber (Contabilização Expecífica de Baixas)
                    CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & cn1.Fields("CD_NOTA_FATURAMENTO").Value & ", 6, " & cn1.Fields("CD_FILIAL").Value & ", " & cn1.Fields("NR_PARCELA").Value & ", " & cn1.Fields("CD_ITEM").Value)

                    cn1.MoveNext()

                Loop
            Catch
                ' The recordset is closed before the error is rethrown, so the outer Catch reports
                ' the error after the cursor has been released. Rows already posted before the
                ' failure stay posted.
                cn1.Close()
                Throw
            End Try

            ' "Pronto.." is shown only after all rows have been processed without an error.
            frm_Principal.st_Status.Text = "Pronto.."

            cn1.Close()
            cn = Nothing
            cn1 = Nothing

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                   "Natureza do Evento: " &
                                   System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the delivery-control rows for this invoice from the
    ''' SEL_GERA_CONTROLE_ENTREGA_NOTA_FATURAMENTO view into TBL_CONTROLE_ENTREGAS.
    ''' </summary>
    Private Sub Gera_Controle_Entrega()
        Try
            ' X_Gera_Creditos comes from the branch's X_USA_CONTROLE_ENTREGA setting, so nothing
            ' is inserted until Carrega_Configuracoes_Filial has run.
            If X_Gera_Creditos Then

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Controle de Entrega."
                Application.DoEvents()

                'CONTROLES DE ENTREGAS
                CnBanco.Execute("INSERT INTO " &
                                "dbo.TBL_CONTROLE_ENTREGAS(CD_ENTIDADE, " &
                                                    "CD_EMPRESA, " &
                                                    "CD_FILIAL, " &
                                                    "CD_MATERIAL, " &
                                                    "CD_USUARIO, " &
                                                    "CD_USUARIOAT, " &
                                                    "DS_ORIGEM, " &
                                                    "DS_HISTORICO, " &
                                                    "CD_TRANSPORTADOR, " &
                                                    "DT_LANCAMENTO, " &
                                                    "NR_DOCUMENTO, " &
                                                    "NR_QUANTIDADE_CREDITO, " &
                                                    "VL_LANCAMENTO, " &
                                                    "NR_QUANTIDADE_VENDIDA, " &
                                                    "CD_NOTA_FATURAMENTO) " &
                                            "SELECT" & vbTab & vbTab & vbTab & " " &
                                                    "CD_CLIENTE, " &
                                                    "CD_EMPRESA, " &
                                                    "CD_FILIAL, " &
                                                    "CD_MATERIAL, " &
                                                    Codigo_Usuario & ", " &
                                                    Codigo_Usuario & "  ," &
                                                    "DS_ORIGEM, " &
                                                    "DS_CME, " &
                                                    "CD_TRANSPORTADOR, " &
                                                    "DT_LANCAMENTO, " &
                                                    "NR_DOCUMENTO, " &
                                                    "NR_QUANTIDADE_CREDITO, " &
                                                    "VL_LANCAMENTO, " &
                                                    "NR_QUANTIDADE, " &
                                                    "CD_LANCAMENTO " &
                                              "FROM DBO.SEL_GERA_CONTROLE_ENTREGA_NOTA_FATURAMENTO " &
                                             "WHERE CD_LANCAMENTO = " & CLng(lbl_Cod.Text))

                ' CLng on the code label is not checked beforehand. Text that is not a number
                ' throws before the insert, and Trata_Erros reports it.
                frm_Principal.st_Status.Text = "Controle de Entrega Gerado com Sucesso."

            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                   "Natureza do Evento: " &
                                   System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the invoice's message rows. Old rows are deleted first, so running it again
    ''' replaces the messages instead of adding copies.
    ''' </summary>
    Private Sub Gera_Mensagens()
        Try
            'Deleta Mensagens
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária - Mensagens."
            Application.DoEvents()
            ' The delete must come before the insert. If the order were swapped, messages
            ' generated earlier would remain next to the new ones.
            CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_MENSAGENS WHERE CD_LANCAMENTO = " & CLng(lbl_Cod.Text))

            'GERA MENSAGENS
            frm_Principal.st_Status.Text = "Aguarde... Gerando Mensagens."
            Application.DoEvents()
            ' UNION combines messages from the general view and the services view and drops rows
            ' that are identical in both. Each view is filtered on the same invoice code.
            CnBanco.Execute("INSERT INTO " &
                            "dbo.TBL_NOTAS_FATURAMENTO_MENSAGENS(CD_LANCAMENTO, " &
                                                          "CD_MENSAGEM, " &
                                                          "DS_MENSAGEM) " &
                                                  "SELECT" & vbTab & vbTab & vbTab & " " &
                                                         "CD_LANCAMENTO, " &
                                                         "CD_MENSAGEM, " &
                                                         "DS_MENSAGEM " &
                                                    "FROM DBO.SEL_GERA_NOTAS_FATURAMENTO_MENSAGENS " &
                                                   "WHERE CD_LANCAMENTO = " & CLng(lbl_Cod.Text) & " " &
                                                   "UNION " &
                                                    "SELECT" & vbTab & vbTab & vbTab & " " &
                                                            "CD_LANCAMENTO, " &
                                                            "CD_MENSAGEM, " &
                                                            "DS_MENSAGEM " &
                                                      "FROM DBO.SEL_GERA_NOTAS_FATURAMENTO_MENSAGENS_SERVICOS " &
                                                     "WHERE CD_LANCAMENTO = " & CLng(lbl_Cod.Text))
            ' If either statement fails, the catch below reports it. A failure on the insert
            ' leaves the invoice without messages, because the delete has already run.
            frm_Principal.st_Status.Text = "Mensagens Geradas com Sucesso."

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                   "Natureza do Evento: " &
                                   System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the two posting steps in order: the invoice entries first, then the payment entries.
    ''' Each step catches its own errors, so a failure in the first does not stop the second.
    ''' </summary>
    Private Sub btn_Refaz_Contabilizacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Refaz_Contabilizacao.Click
        Call Gera_Contabilizacao()
        Call Gera_Contabilizacao_Baixas()
    End Sub

    ''' <summary>
    ''' Opens the bank-slip form only for an invoiced entry whose wallet allows printing slips.
    ''' </summary>
    Private Sub btn_Boleto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Boleto.Click
        Try
            ' Status 2 is the only value allowed through. The text is compared with the number 2
            ' by VB's implicit conversion.
            If ed_Status.Text <> 2 Then MsgBox("Lançamento Atual ainda não está Faturado.", vbExclamation, My.Application.Info.Title) : Exit Sub

            ' The X_IMPRIME_BOLETO flag of the selected wallet is read and converted with CBool. A
            ' wallet code that is not numeric makes CLng throw, and the catch below shows that
            ' error.
            If CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_IMPRIME_BOLETO", "TBL_FINANCEIRO_CARTEIRA", "CD_CARTEIRA = " & CLng(txt_Carteira.Text), "", "")) = False Then
                MsgBox("A Carteira Atual não Permite Impressão de Boletos.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' frm_Chamou is set to this form's name before the slip form opens, which tells that
            ' form which form opened it.
            frm_Chamou = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Financeiro_Boletos)

        Catch ex As Exception
            ' Errors here are shown directly in a message box instead of going through
            ' Trata_Erros.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads branch settings into shared flags that other steps depend on: X_Gera_Creditos,
    ''' X_Gera_Danfe_Paisagem_Retrato, Ds_Software_NFSE, X_Data_Hora_Saida_NF and
    ''' Ds_URL_Armazena_XML.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações da Filial."
            Application.DoEvents()

            Dim cn As New ADODB.Recordset
            Dim cSql As String
            Dim cn1 As Recordset

            cn1 = cn
            cn1.ActiveConnection = CnBanco
            cn1.CursorLocation = CursorLocationEnum.adUseClient

            ' The branch is chosen with the global Codigo_Filial and Codigo_Empresa, not with the
            ' branch field on this form.
            cSql = "SELECT DS_URL_ARMAZENAMENTO_XML, " &
                          "X_DANFE_PAI_RET, " &
                          "X_USA_CONTROLE_ENTREGA, " &
                          "DS_SOFTWARE_NFSE, " &
                          "X_DATA_HORA_SAIDA_NF " &
                     "FROM DBO.TBL_EMPRESAS_FILIAIS " &
                    "WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, cn, cSql)
            cSql = ""

            ' When no branch row is found, every flag keeps the value it had before.
            If cn1.RecordCount > 0 Then

                ' Turns the delivery-control setting into X_Gera_Creditos, which is the flag that
                ' gates Gera_Controle_Entrega.
                If cn1.Fields("X_USA_CONTROLE_ENTREGA").Value = False Then
                    X_Gera_Creditos = False
                Else
                    X_Gera_Creditos = True
                End If

                ' Converts the boolean column to a number: False gives 0 and any other value gives
                ' 1.
                If cn1.Fields("X_DANFE_PAI_RET").Value = False Then
                    X_Gera_Danfe_Paisagem_Retrato = 0
                Else
                    X_Gera_Danfe_Paisagem_Retrato = 1
                End If


                ' A NULL software setting becomes an empty string, so later code gets a string and
                ' never DBNull.
                If Not IsDBNull(cn1.Fields("DS_SOFTWARE_NFSE").Value) Then
                    Ds_Software_NFSE = cn1.Fields("DS_SOFTWARE_NFSE").Value
                Else
                    Ds_Software_NFSE = ""
                End If

                If cn1.Fields("X_DATA_HORA_SAIDA_NF").Value = False Then
                    X_Data_Hora_Saida_NF = False
                Else
                    X_Data_Hora_Saida_NF = True
                End If

                ' When the branch has no storage address of its own, a fixed default address is
                ' used instead.
                If Not IsDBNull(cn1.Fields("DS_URL_ARMAZENAMENTO_XML").Value) Then
                    Ds_URL_Armazena_XML = cn1.Fields("DS_URL_ARMAZENAMENTO_XML").Value
                Else
                    Ds_URL_Armazena_XML = "http://licencas.example/nArmazenaXML"
                End If

            End If

            cn1.Close()
            cn = Nothing
            cn1 = Nothing

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                   "Natureza do Evento: " &
                                   System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the company type into Cod_Tipo_Empresa for the current Codigo_Empresa.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações da Empresa."
            Application.DoEvents()

            Dim cn As New ADODB.Recordset
            Dim cSql As String
            Dim cn1 As Recordset

            cn1 = cn
            cn1.ActiveConnection = CnBanco
            cn1.CursorLocation = CursorLocationEnum.adUseClient

            cSql = "SELECT CD_MODELO, NR_TIPO_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Empresa

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, cn, cSql)
            cSql = ""

            ' RecordCount is not checked first. If the company row is missing, reading the field
            ' raises an error, Trata_Erros reports it and Cod_Tipo_Empresa keeps its old value.
            Cod_Tipo_Empresa = cn1.Fields("NR_TIPO_EMPRESA").Value

            cn1.Close()
            cn = Nothing
            cn1 = Nothing

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                   "Natureza do Evento: " &
                                   System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The file-import form opens only for a record that already has a numeric code. frm_Chamou
    ''' records this form as the caller.
    ''' </summary>
    Private Sub btn_Importar_Doc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Importar_Doc.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Chamou = Me.Name
            Centra_Detalhamento(frm_Importar_Arquivos, 0)
        End If
    End Sub

    Private Sub btn_VisualizarDanfe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_VisualizarDanfe.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' The RPS report is produced only when X_Serie_NFSE is True. Otherwise the button does
            ' nothing.
            If X_Serie_NFSE = True Then 'Sim
                Relatorio_RPS()
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                   "Natureza do Evento: " &
                                   System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_VisualizarNF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_VisualizarNF.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' Unlike the button above, this report runs for any numeric code and has no series
            ' flag check.
            Relatorio()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                   "Natureza do Evento: " &
                                   System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Custos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Custos.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Chamou = Me.Name
            Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
        End If
    End Sub
    ''' <summary>
    ''' There is no code check here, so this button also works with no record loaded.
    ''' </summary>
    Private Sub btn_Importar_Dados_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Importar_Dados.Click

        frm_Chamou = Me.Name
        Centra_Detalhamento(frm_Importar_Lancamentos, 0)

        ' Localizar runs only after Centra_Detalhamento returns from the import form.
        Call Localizar()

    End Sub

    Private Sub txt_VlCotacao_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlCotacao.GotFocus
        ComFocus(Me, txt_VlCotacao, "Valor da Cotação da Moeda.", 0)
    End Sub

    Private Sub txt_VlCotacao_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCotacao.KeyPress
        ' The typed character code and the current text of the active control are passed to
        ' NumerosD, and the key is replaced by the code it returns. Returning a different code
        ' changes what the field receives.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlCotacao_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlCotacao.LostFocus
        SemFocus(Me, txt_VlCotacao, 1)
    End Sub

    Private Sub txt_VlCotacao_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlCotacao.Validating
        Try
            ' Formata_Campos is skipped when the text still equals txt_DescCampo.
            If txt_VlCotacao.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                   "Natureza do Evento: " &
                                   System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub lkb_Moeda_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Moeda.LinkClicked
        ' Marks the opening as coming from a register link. Codigo_Pesquisado is changed only when
        ' the currency code is numeric, so a blank field leaves any earlier value in place.
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Moeda.Text) Then
            Codigo_Pesquisado = CLng(txt_Moeda.Text)
        End If
        CentraMDIFilho(frm_Principal, frm_Financeiro_Moedas, 0)
    End Sub

    Private Sub txt_Moeda_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Moeda.GotFocus
        ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)
    End Sub

    Private Sub txt_Moeda_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Moeda.LostFocus
        SemFocus(Me, txt_Moeda, 1)
    End Sub

    Private Sub txt_Moeda_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same currency search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Moeda_Click(sender, e)
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                   "Natureza do Evento: " &
                                   System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the typed currency code against SEL_FINANCEIRO_MOEDAS. An unknown code keeps focus in
    ''' the field, and a known code fills the description and refreshes the exchange rate.
    ''' </summary>
    Private Sub txt_Moeda_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Moeda.Validating
        Try
            If IsNumeric(txt_Moeda.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                Application.DoEvents()

                Dim cn As New ADODB.Recordset
                Dim cSql As String
                Dim cn1 As Recordset

                cn1 = cn
                cn1.ActiveConnection = CnBanco
                cn1.CursorLocation = CursorLocationEnum.adUseClient

                cSql = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = " & CLng(txt_Moeda.Text)

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, cn, cSql)
                cSql = ""

                ' When the code is not found, the error icon is shown and e.Cancel = True stops
                ' focus from leaving the field until it is corrected.
                If cn1.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Moeda.Text = cn1.Fields("DS_MOEDA").Value
                    ' Passing an empty message clears any error icon left from an earlier failed
                    ' check.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                    ' The exchange rate is refreshed only after the code has been confirmed to
                    ' exist.
                    Get_Cotacao_Moeda()
                End If

                cn1.Close()
                cn = Nothing
                cn1 = Nothing

            Else
                ' Text that is not a number skips the database lookup and just clears the
                ' description and the error icon, so an empty field is accepted.
                lbl_Moeda.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                   "Natureza do Evento: " &
                                   System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Moeda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Moeda.Click
        Try
            ' The name is set to this form's name plus "_Moeda", so the search form receives which
            ' field it was opened for.
            frm_Nome = Me.Name & "_Moeda"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)

            ' After the search form closes, the rate is refreshed only if the field then holds a
            ' numeric code.
            If IsNumeric(txt_Moeda.Text) Then
                Get_Cotacao_Moeda()
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                   "Natureza do Evento: " &
                                   System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SerieNF_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_SerieNF.GotFocus
        ' Uses the same focus and lookup-key pattern as the currency field, but the last argument
        ' to ComFocus is 1 here instead of 0.
        ComFocus(Me, txt_SerieNF, "Código da Série da NF.", 1)
    End Sub

    Private Sub txt_SerieNF_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_SerieNF.LostFocus
        SemFocus(Me, txt_SerieNF, 1)
    End Sub

    Private Sub txt_SerieNF_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_SerieNF.KeyDown
        Try
            ' The search key triggers the same series search as btn_SerieNF.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_SerieNF_Click(sender, e)
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                   "Natureza do Evento: " &
                                   System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
