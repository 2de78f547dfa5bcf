' Event handlers of the invoicing-entry form, covering record keys, invoice document actions,
' field validation, receipts in other currencies and duplicate printing. The form-level KeyDown
' turns the configured toolbar keys into calls to the record routines Novo, Gravar, Localizar,
' Alterar, Excluir and Cancelar. Field handlers look up clients, statuses, productive units,
' addresses and operation types, and they set or clear errors on the shared
' frm_Principal.ErrorProvider. Search and detail screens exchange data through the shared
' variables frm_Nome, frm_Chamou, Codigo_Pesquisado, codigos_Pesquisados and
' SelecionouRegistroPesquisa, so each must be set before a screen opens and read after it returns.
' Most handlers catch exceptions and send the message and method name to Trata_Erros.
Imports System.ComponentModel
Imports System.Reflection
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

#Region "Formulário"

    ''' <summary>
    ''' Closing releases the entry's lock, then closes each open recordset (ADO State 1 is
    ''' adStateOpen), drops it, and finally calls Libera_Form. An exception at any step skips the
    ''' remaining steps and goes to Trata_Erros.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' The unlock receives TbNotaFaturamento, so it runs before that recordset is closed.
            Procedures.Set_Registro_Bloqueado(True, 0, TbNotaFaturamento, Me)
            If TbNotaFaturamento.State = 1 Then TbNotaFaturamento.Close()
            TbNotaFaturamento = Nothing

            ' The totals and permissions recordsets are closed and dropped the same way as the
            ' entry recordset.
            If TbNotaFaturamento_Total.State = 1 Then TbNotaFaturamento_Total.Close()
            TbNotaFaturamento_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            ' Libera_Form runs only after every recordset has been released.
            Procedures.Libera_Form(Me)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The toolbar buttons send their configured keys, so every record routine runs from here.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Each branch also requires e.Shift = 0, which holds only while Shift is up, so Shift plus
        ' the same key falls through with nothing done. The keys are the configurable Cd_* codes,
        ' not fixed Keys values.
        Try
            ' Novo(0) prepares a new entry. Focus moves to txt_Codigo only when Novo has left it
            ' enabled, because focusing a disabled control has no effect.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)

            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' The save offer before searching needs three things: the user may alter, the form
                ' is in edit mode (btn_Editar disabled), and the shown code exists in
                ' TBL_NOTAS_FATURAMENTO. Declining clears the pending validation errors so they
                ' cannot block the search below.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO") = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' When Verifica_ErrorProvider returns True the search is abandoned before frm_Nome
                ' is set. A save that left errors therefore keeps the user on the current record.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                ' frm_Nome names this form for the search screen, and Localizar runs only after
                ' Centra_Pesquisa returns.
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqNotas_Faturamento, "frm_Notas_Faturamento", False, False)
                Call Localizar()

            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus moves to txt_Codigo before Cancelar runs, matching the order used for
                ' Novo.
                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_NOTAS_FATURAMENTO", "SEL_NOTAS_FATURAMENTO")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Closing here raises FormClosed, which releases the lock and the recordsets.
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Notas_Faturamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key typed anywhere on the form passes through Enter_Tab.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Documento"

    Private Sub btn_Nota_Click(sender As Object, e As System.EventArgs) Handles btn_Nota.Click
        Try
            ' A True result from validarVendaEntidade means the client's register blocks
            ' invoicing. The user is told, and no document is generated.
            If Funcoes.validarVendaEntidade(txt_Cliente.Text) Then
                MsgBox(String.Format("Bloquear Faturamento NF ativado no cadastro da entidade: {0}", txt_Cliente.Text), MsgBoxStyle.Information, "Atenção")
                Return
            End If

            ' Issuing passes False as the third argument of Documento_NotaFiscal, while
            ' btn_Reprocessar_Faturamento_Click passes True. That flag is the only difference
            ' between the two calls made from these handlers.
            Call Documento_NotaFiscal(False, False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Invoices the entry again keeping the number it already has (a cancelled entry).
    ''' </summary>
    Private Sub btn_Reprocessar_Faturamento_Click(sender As Object, e As System.EventArgs) Handles btn_Reprocessar_Faturamento.Click
        Try
            ' Reprocessing needs a saved entry, so a non-numeric code label ends the handler
            ' without a message.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Call Documento_NotaFiscal(False, False, True)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_CancelaNF_Click(sender As Object, e As System.EventArgs) Handles btn_CancelaNF.Click
        ' These three buttons delegate straight to their routines; this one and the next two have
        ' no handling of their own.
        Call Documento_Cancela()
    End Sub

    Private Sub btnEnviarEDoc_Click(sender As Object, e As EventArgs) Handles btnEnviarEDoc.Click
        EnviarEDoc()
    End Sub

    Private Sub btn_Boleto_Click(sender As Object, e As EventArgs) Handles btn_Boleto.Click
        ImprimirBoleto()
    End Sub

    Private Sub btn_ConsultaNFE_Click(sender As Object, e As System.EventArgs) Handles btn_ConsultaNFE.Click
        Try
            ' A blank access key does nothing. Otherwise the key is copied to the clipboard and
            ' frm_Nfe_Consulta opens with this form named in frm_Nome.
            If Trim(ed_NFE.Text) <> "" Then
                frm_Nome = Me.Name
                Clipboard.SetText(ed_NFE.Text)
                Procedures.Centra_Pesquisa(frm_Nfe_Consulta)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Consulta_ReciboNFE_Click(sender As Object, e As EventArgs) Handles btn_Consulta_ReciboNFE.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ' A True result from Exibe_Lancamentos_Chave_Duplicada ends the consultation before
            ' any web service call.
            If Exibe_Lancamentos_Chave_Duplicada(ed_NFE.Text, CInt(lbl_Cod.Text)) Then Exit Sub

            ' When the NF-e status description contains DUPLICIDADE, consulting is allowed only if
            ' the key appears once in TBL_NOTAS_FATURAMENTO and nowhere in TBL_NOTAS_EMITIDAS. For
            ' example, two entries with the same key give a count of 2 and block it. Doubling the
            ' quotes keeps a key containing an apostrophe inside the SQL literal.
            If _statusNfe.BuscarDescricaoEnumerador().ToUpper().Contains("DUPLICIDADE") Then
                If Busca_Count("TBL_NOTAS_FATURAMENTO", "NR_CHAVE_NFE = '" & Replace(ed_NFE.Text, "'", "''") & "'") > 1 Then
                    MsgBox("ATENÇÃO... NF-e com Status de DUPLICIDADE!" & vbCrLf & "Existem mais de uma Nota Fiscal Lançada com o Número Informado!" & vbCrLf & "Consulta não é Permitida.", vbOKOnly + vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If
                If Busca_Count("TBL_NOTAS_EMITIDAS", "NR_CHAVE_NFE = '" & Replace(ed_NFE.Text, "'", "''") & "'") > 0 Then
                    MsgBox("ATENÇÃO... NF-e com Status de DUPLICIDADE!" & vbCrLf & "Nota Fiscal já Lançada em Outras Notas Fiscais!" & vbCrLf & "Consulta não é Permitida.", vbOKOnly + vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            Dim clsNFe As New nfe
            ' Without the central certificate service a certificate name is needed. An empty
            ' cached Ds_Nome_Certificado is filled through Busca_Nome_X509, and the name stays in
            ' that shared variable for later calls. If it is still empty, the consultation stops.
            If Variaveis.CentralCertificadosServico.ObterUsoCentralCertificados() = False AndAlso Trim(Ds_Nome_Certificado) = "" Then
                Ds_Nome_Certificado = clsNFe.Busca_Nome_X509()
                If Trim(Ds_Nome_Certificado) = "" Then Exit Sub
            End If

            frm_Chamou = Me.Name
            ' Types 1 and 5 use the normal endpoint; the others the SCAN endpoint of their type.
            If txt_Tipo_NFe.Text = "1" Or txt_Tipo_NFe.Text = "5" Then
                ' The layout version is the last four characters of the status-bar text, so "NF-e
                ' 4.00" gives "4.00". Only 3.10 and 4.00 call the service. Any other version skips
                ' the call but still reloads the entry below.
                Select Case Microsoft.VisualBasic.Right(frm_Principal.st_Versao_NFE.Text, 4)
                    Case "3.10", "4.00"
                        ' The protocol is consulted at the normal NfeConsultaProtocolo address,
                        ' passing the certificate name, the key, the fixed 1 and the
                        ' X_Recepcao_NFE_Eventos setting.
                        clsNFe.WS_Consulta_NFE_3_10(Ds_Nome_Certificado, clsNFe.WS_Endereco("NfeConsultaProtocolo", Nothing, 0), ed_NFE.Text, 1, X_Recepcao_NFE_Eventos)
                End Select
            Else
                Select Case Microsoft.VisualBasic.Right(frm_Principal.st_Versao_NFE.Text, 4)
                    Case "3.10", "4.00"
                        ' Other NF-e types take their NfeConsultaProtocolo address from
                        ' WS_Endereco_SCAN for that type.
                        clsNFe.WS_Consulta_NFE_3_10(Ds_Nome_Certificado, clsNFe.WS_Endereco_SCAN(txt_Tipo_NFe.Text, "NfeConsultaProtocolo"), ed_NFE.Text, 1, X_Recepcao_NFE_Eventos)
                End Select
            End If
            ' Setting Codigo_Pesquisado to the current code makes Localizar reload this same entry
            ' from the database after the consultation.
            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Posts the invoice again, then one entry per receivable payment linked to it.
    ''' </summary>
    Private Sub btn_Refaz_Contabilizacao_Click(sender As Object, e As EventArgs) Handles btn_Refaz_Contabilizacao.Click
        Try
            ' Re-posting needs a numeric entry code, branch and payment form, and accounting must
            ' be switched on by X_Contabilizar. Any of these failing ends the handler without a
            ' message.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            If Not IsNumeric(ed_Filial.Text) Then Exit Sub
            If Not IsNumeric(txt_FrPagto.Text) Then Exit Sub
            If Variaveis.X_Contabilizar = False Then Exit Sub

            ' The accounting process is built on the shared connection with the invoicing origin
            ' and the entry code. ToInteger falls back to 0, although the guards above already
            ' require a number. ProcessarLancamento posts the invoice itself before its
            ' settlements are handled.
            Dim processoContabil As New jalneMex.Contabilizacao.Contabilizacao(CnBanco, jalneMex.Contabilizacao.OrigemContabilizacao.NotasFaturamento, Funcoes.ToInteger(lbl_Cod.Text, 0))
            processoContabil.ProcessarLancamento()

            frm_Principal.st_Status.Text = "Aguarde... Verificando Contabilização Baixas Contas a Receber."
            ' DoEvents lets the status text repaint before the query runs.
            Application.DoEvents()
            ' The query returns one row for each settlement of each receivable title whose
            ' CD_NOTA_FATURAMENTO is this entry. An entry with no receivables returns no rows and
            ' posts only the invoice.
            Dim Rst_Itens As ADODB.Recordset = ConsultaParametrizada("SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.CD_ITEM, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.NR_PARCELA, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " &
                                                                     "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_FILIAL FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS " &
                                                                     "ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.CD_LANCAMENTO " &
                                                                     "WHERE dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO = ?", CLng(lbl_Cod.Text))
            While Not Rst_Itens.EOF
                ' Each settlement runs SP_CONTABIL_CONTABILIZAR with the note code, the fixed 6,
                ' the branch, the installment and the settlement item. CLng means only numbers
                ' reach the command text. For example, note 120, branch 1, installment 2 and item
                ' 5 give "SP_CONTABIL_CONTABILIZAR 120, 6, 1, 2, 5".
                CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & CLng(Rst_Itens.Fields("CD_NOTA_FATURAMENTO").Value) & ", 6, " & CLng(Rst_Itens.Fields("CD_FILIAL").Value) & ", " & CLng(Rst_Itens.Fields("NR_PARCELA").Value) & ", " & CLng(Rst_Itens.Fields("CD_ITEM").Value))
                Rst_Itens.MoveNext()
            End While
            Rst_Itens.Close()

            ' The success text appears only after every settlement has run. An exception midway
            ' keeps the postings already executed and goes to Trata_Erros.
            frm_Principal.st_Status.Text = "Contabilização Efetuada Com Sucesso."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Recalculates the stock of every product and service of the invoiced entry.
    ''' </summary>
    Private Sub ReprocessarEstoqueDoLançamentoAtualToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReprocessarEstoqueDoLançamentoAtualToolStripMenuItem.Click
        Try
            ' When the lock check with mode 1 returns True, the handler ends before any other
            ' test.
            If Procedures.Set_Registro_Bloqueado(True, 1, TbNotaFaturamento, Me) = True Then Exit Sub
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' Only entries whose status is Faturado may have their stock reprocessed.
            If _statusLancamento <> EStatusLancamento.Faturado Then
                MsgBox("STATUS DO LANÇAMENTO NÃO PERMITE REPROCESSAR ESTOQUE!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Reprocessar Estoque do Lançamento Atual?", vbQuestion + vbYesNo, My.Application.Info.Title) <> vbYes Then Exit Sub

            ' AndAlso means service stock is reprocessed only when product stock returns True, and
            ' the success message needs both. The status bar returns to "Pronto." either way.
            If Atualizar_Estoque() AndAlso Atualizar_Estoque_Servico() Then
                MsgBox("Estoque Reprocessado com Sucesso!", vbInformation + vbOKOnly, My.Application.Info.Title)
            End If
            Atualizar_Menu_Status("Pronto.")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a detail screen of the entry, saving it first as the sibling screens do, and reloads
    ''' the entry afterwards.
    ''' </summary>
    Private Sub Abrir_Detalhamento(ByVal Detalhamento As Form)
        ' An unsaved entry, shown by a non-numeric code, is saved first. If Gravar still leaves no
        ' numeric code, the detail screen does not open, because it has no entry to attach to.
        If Not IsNumeric(lbl_Cod.Text) Then
            Gravar(0)
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
        ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                Gravar(0)
            End If
        End If

        frm_Chamou = Me.Name
        ' frm_Chamou names this form for the detail screen, which opens through
        ' Centra_Detalhamento with the value 4.
        Centra_Detalhamento(Detalhamento, 4)

        ' lbl_Cod is numeric on every path that reaches here, so CLng is safe. Localizar then
        ' reloads the entry so the form shows what the detail screen changed.
        Codigo_Pesquisado = CLng(lbl_Cod.Text)
        Localizar()
    End Sub

    Private Sub btn_DocumentosDeArrecadacaoReferenciados_Click(sender As Object, e As EventArgs) Handles btn_DocumentosDeArrecadacaoReferenciados.Click
        Try
            ' Both detail handlers go through Abrir_Detalhamento and share its save-first and
            ' reload rules. Its exceptions are caught here.
            Abrir_Detalhamento(frm_Notas_Faturamento_Documento_Arrecadacao)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub InformaçõesAgropecuáriasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InformaçõesAgropecuáriasToolStripMenuItem.Click
        Try
            Abrir_Detalhamento(frm_Notas_Faturamento_Dados_Agropecuarios)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub DetalhamentoDePagamentosAntecipadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DetalhamentoDePagamentosAntecipadosToolStripMenuItem.Click
        Try
            ' The advance-payment screen reads entry and client from this form when frm_Chamou names it.
            frm_Chamou = Me.Name
            ' This screen opens without maximizing, with no save offer first and no reload
            ' afterwards, unlike Abrir_Detalhamento.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Notas_Faturamento_PagamentosAntecipados)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub FormulárioGuiaTráfegoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FormulárioGuiaTráfegoToolStripMenuItem.Click
        Try
            ' The guide needs a saved entry. It opens as a modal dialog, and nothing is reloaded
            ' after it closes.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ' The traffic-guide screen fills its form from this screen when frm_Chamou names it.
            frm_Chamou = Me.Name
            Dim guia As New frmGuiaTrafego
            guia.ShowDialog()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ReferenciarDFeEnteGovernamentalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReferenciarDFeEnteGovernamentalToolStripMenuItem.Click
        Try
            ' The DF-e picker opens only for a saved entry. Afterwards Codigo_Pesquisado is
            ' overwritten with this entry's code, so Localizar reloads the entry rather than
            ' anything the picker left in that variable.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqNFe, "", False, False)
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Cliente"

    Private Sub txt_Cliente_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Cliente.GotFocus
        Call ComFocus(Me, txt_Cliente, "Código do Cliente.", 1)
    End Sub

    Private Sub txt_Cliente_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Cliente.LostFocus
        Call SemFocus(Me, txt_Cliente, 1)
    End Sub

    Private Sub txt_Cliente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cliente.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Cliente_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Cliente.KeyDown
        Try
            ' The configured search key behaves exactly like clicking the client button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Cliente_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A code or a CPF/CNPJ finds an active client; any other text opens the client search.
    ''' </summary>
    Private Sub txt_Cliente_Validating(sender As Object, e As CancelEventArgs) Handles txt_Cliente.Validating
        Try
            ' An empty client shows the required error without setting e.Cancel, so focus can
            ' still leave the field.
            If txt_Cliente.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' Text equal to txt_DescCampo is left alone, and no lookup or client fields are
            ' loaded.
            If txt_Cliente.Text = txt_DescCampo Then Exit Sub

            ' A numeric entry is searched among active clients, within the branch filter, both as
            ' CD_ENTIDADE and as the unformatted CPF/CNPJ. The same text feeds both parameters. A
            ' 14-digit CNPJ typed without punctuation still fits the Long in the first parameter.
            If IsNumeric(txt_Cliente.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cliente."
                Application.DoEvents()
                Dim StrSql As String = "SELECT CD_ENTIDADE, DS_ENTIDADE, ISNULL(NR_IE,'') AS NR_IE, NR_CPFCNPJ, DS_CIDADE, DS_UF FROM DBO.SEL_CLIENTES " &
                                       "WHERE (X_CLIENTE = 1) AND (X_ATIVO = 1) AND (CD_ENTIDADE = ? OR NR_CPFCNPJ_SEM_FORMATO = ?)" & Get_Filtro_Entidade_Filial(Me)
                ' The seller's own client filter, as the sibling screens add it.
                If Codigo_Usuario_Vendedor > 0 Then StrSql = StrSql & Verifica_Vendedores_Entidade()
                Dim TR_Tabela As ADODB.Recordset = ConsultaParametrizada(StrSql, CLng(txt_Cliente.Text), CStr(txt_Cliente.Text))

                ' No match sets the error and cancels validation, so focus stays in the field.
                If TR_Tabela.EOF Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The field is rewritten with the client code found, so a CPF/CNPJ typed in
                    ' becomes the client's code.
                    txt_Cliente.Text = CStr(TR_Tabela.Fields("CD_ENTIDADE").Value)
                    ' The label is rebuilt from name, CPF/CNPJ, state registration (empty when
                    ' null), city and state, and the credit limit text is appended after it.
                    lbl_Cliente.Text = TR_Tabela.Fields("DS_ENTIDADE").Value & "  CNPJ: " & TR_Tabela.Fields("NR_CPFCNPJ").Value &
                                       "  INSC. ESTADUAL: " & TR_Tabela.Fields("NR_IE").Value & "  -  " &
                                       TR_Tabela.Fields("DS_CIDADE").Value & "/" & TR_Tabela.Fields("DS_UF").Value
                    lbl_Cliente.Text = lbl_Cliente.Text & Get_Limite_Credito_Extenso(txt_Cliente.Text)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                    ' The last-sale check runs only when overdue-sale blocking is off. The same
                    ' condition guards it in the search branch and in btn_Cliente_Click.
                    If X_Bloquear_Lcto_Dias_Venda_Vencido = False Then
                        Verifica_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda)
                    End If
                End If
                ' The recordset is closed whether or not a client was found.
                TR_Tabela.Close()
            Else
                ' Non-numeric text opens the client search, and the result is judged from
                ' txt_Cliente afterwards. If the text is still not numeric, nothing was chosen, so
                ' the field and label are cleared and the required error is shown.
                frm_Nome = Me.Name & "_Cliente"
                Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
                If Not IsNumeric(txt_Cliente.Text) Then
                    txt_Cliente.Text = ""
                    lbl_Cliente.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    If X_Bloquear_Lcto_Dias_Venda_Vencido = False Then
                        Verifica_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda)
                    End If
                    ' The credit limit text is appended to whatever label text the search left.
                    lbl_Cliente.Text = lbl_Cliente.Text & Get_Limite_Credito_Extenso(txt_Cliente.Text)
                End If
            End If

            ' The client-dependent fields are refreshed on every path past the early exits,
            ' including after a failed lookup that cancelled validation.
            Carregar_Campos_Cliente()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cliente_Click(sender As Object, e As EventArgs) Handles btn_Cliente.Click
        Try
            ' Both shared names carry the "_Cliente" suffix, which marks this lookup as the client
            ' one.
            frm_Nome = Me.Name & "_Cliente"
            frm_Chamou = Me.Name & "_Cliente"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
            ' The follow-up steps run only when the search left a numeric client code, unlike
            ' Validating, which refreshes the client fields regardless.
            If IsNumeric(txt_Cliente.Text) Then
                If X_Bloquear_Lcto_Dias_Venda_Vencido = False Then
                    Verifica_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda)
                End If
                lbl_Cliente.Text = lbl_Cliente.Text & Get_Limite_Credito_Extenso(txt_Cliente.Text)
                ' With pending-items display on, the client's titles with VL_SALDO > 0 are shown.
                ' The client code enters the filter through CLng, so only a number is
                ' concatenated.
                If X_Exibir_Pendecia_Financeira = True Then Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO",
                    "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & CLng(txt_Cliente.Text) & " AND VL_SALDO > 0", True, True, "")
                Carregar_Campos_Cliente()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The fields that follow the client: productive unit, delivery address and the operation
    ''' type of public entities, switched as Localizar and Gravar switch them.
    ''' </summary>
    Private Sub Carregar_Campos_Cliente()
        ' The productive-unit check gets the raw client text. The delivery-address display gets 0
        ' when the client is not numeric.
        ClienteTemUnidadeProdutiva(txt_Cliente.Text)
        _funcoesGenericasEnderecoEntrega.ExibirEnderecoEntrega(txtEnderecoEntrega, lblEnderecoEntrega, btnEnderecoEntrega, pnlEnderecoEntrega, If(IsNumeric(txt_Cliente.Text), CInt(txt_Cliente.Text), 0))
        ' A public-entity configuration enables the three operation-type controls. Otherwise they
        ' are disabled, cleared and their error removed, so a code typed for a previous client
        ' does not stay.
        If VerificaConfiguracaoEntidadePublica() Then
            txtTipoOperacao.Enabled = True
            btnTipoOperacao.Enabled = True
            lblTipoOperacao.Enabled = True
        Else
            txtTipoOperacao.Enabled = False
            btnTipoOperacao.Enabled = False
            lblTipoOperacao.Enabled = False
            txtTipoOperacao.Text = ""
            lblTipoOperacao.Text = ""
            Provider_Erro(frm_Principal.ErrorProvider, txtTipoOperacao, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

#End Region

#Region "Campos"

    Private Sub ed_Status_GotFocus(sender As Object, e As System.EventArgs) Handles ed_Status.GotFocus
        Call ComFocus(Me, ed_Status, "Código do Status.", 1)
    End Sub

    Private Sub ed_Status_LostFocus(sender As Object, e As System.EventArgs) Handles ed_Status.LostFocus
        Call SemFocus(Me, ed_Status, 1)
    End Sub

    Private Sub ed_Status_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Status.KeyPress
        ' Each keystroke goes to Numeros as its character code, and the returned code replaces the
        ' typed character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ed_Status_Validating(sender As Object, e As CancelEventArgs) Handles ed_Status.Validating
        Try
            If IsNumeric(ed_Status.Text) Then
                ' The description comes from the status enumeration, as Localizar shows it.
                AtualizarStatusLancamento(CInt(ed_Status.Text))
                ' An empty status label after AtualizarStatusLancamento means no status matched.
                ' The error is shown without cancelling validation.
                Provider_Erro(frm_Principal.ErrorProvider, ed_Status, If(lbl_Status.Text = "", "Nenhum Status com este Código", ""), ErrorIconAlignment.MiddleLeft)
            Else
                ' A non-numeric status clears the description and any error instead of reporting
                ' one.
                lbl_Status.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Especie_GotFocus(sender As Object, e As EventArgs) Handles txt_Especie.GotFocus
        ComFocus(Me, txt_Especie, "Espécie dos Volumes.", 0)
    End Sub

    Private Sub txt_Especie_LostFocus(sender As Object, e As EventArgs) Handles txt_Especie.LostFocus
        SemFocus(Me, txt_Especie, 1)
    End Sub

    Private Sub txt_Marca_GotFocus(sender As Object, e As EventArgs) Handles txt_Marca.GotFocus
        ComFocus(Me, txt_Marca, "Marca dos Volumes.", 0)
    End Sub

    Private Sub txt_Marca_LostFocus(sender As Object, e As EventArgs) Handles txt_Marca.LostFocus
        SemFocus(Me, txt_Marca, 1)
    End Sub

    Private Sub txt_Lacres_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lacres.GotFocus
        ComFocus(Me, txt_Lacres, "Número dos Lacres.")
    End Sub

    Private Sub txt_Lacres_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lacres.LostFocus
        SemFocus(Me, txt_Lacres)
    End Sub

    Private Sub txt_Lacres_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Lacres.Validating
        Try
            ' The seal numbers go into the observations, on a new line after any text there.
            If Trim(Me.txt_Lacres.Text) = Variaveis.txt_DescCampo Then Exit Sub
            If Trim(txt_OBS.Text) = "" Then
                txt_OBS.Text = txt_Lacres.Text
            Else
                txt_OBS.Text = txt_OBS.Text & vbCrLf & txt_Lacres.Text
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_TabelaContabil_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_TabelaContabil.GotFocus
        Call ComFocus(Me, txt_TabelaContabil, "Tabela Contábil.", 1)
    End Sub

    Private Sub txt_TabelaContabil_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_TabelaContabil.LostFocus
        Call SemFocus(Me, txt_TabelaContabil, 1)
    End Sub

    Private Sub txt_TabelaContabil_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_TabelaContabil.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_TabelaContabil_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_TabelaContabil.KeyDown
        Try
            ' The configured search key opens the accounting-table search, as the client field
            ' does.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_TabelaContabil_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_TabelaContabil_Click(sender As System.Object, e As System.EventArgs) Handles btn_TabelaContabil.Click
        Try
            ' The "_Tabela_Contabil" suffix on frm_Nome marks this lookup, as "_Cliente" marks the
            ' client one.
            frm_Nome = Me.Name & "_Tabela_Contabil"
            Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Notas_Faturamento", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnEnderecoEntrega_Click(sender As Object, e As EventArgs) Handles btnEnderecoEntrega.Click
        Try
            ' The delivery-address lookup needs a numeric client.
            If Not IsNumeric(txt_Cliente.Text) Then Exit Sub
            ' After the lookup, Codigo_Pesquisado holds the chosen address code. A value of zero
            ' or less empties the field; for example, 0 gives "" and 7 gives "7".
            Me.lblEnderecoEntrega.Text = _funcoesGenericasEnderecoEntrega.BuscarDescricaoEnderecoEntrega(CInt(txt_Cliente.Text))
            Me.txtEnderecoEntrega.Text = If(Variaveis.Codigo_Pesquisado <= 0, "", Variaveis.Codigo_Pesquisado)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txtEnderecoEntrega_Validating(sender As Object, e As CancelEventArgs) Handles txtEnderecoEntrega.Validating
        ' Without a client there is nothing to check the address against.
        If IsNumeric(txt_Cliente.Text) Then
            _funcoesGenericasEnderecoEntrega.ValidarEnderecoEntrega(Me.txtEnderecoEntrega, Me.lblEnderecoEntrega, CInt(txt_Cliente.Text))
        End If
    End Sub

    Private Sub btnLocalRetirada_Click(sender As Object, e As EventArgs) Handles btnLocalRetirada.Click
        Try
            ' The pickup location belongs to the branch, not the client, so a numeric ed_Filial is
            ' required. Codigo_Pesquisado is read afterwards with the same zero-or-less rule as
            ' the delivery address.
            If Not IsNumeric(ed_Filial.Text) Then Exit Sub
            Me.lblLocalRetirada.Text = _funcoesGenericasLocalRetirada.BuscarDescricaoLocalRetirada(CInt(ed_Filial.Text))
            Me.txtLocalRetirada.Text = If(Variaveis.Codigo_Pesquisado <= 0, "", Variaveis.Codigo_Pesquisado)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txtLocalRetirada_Validating(sender As Object, e As CancelEventArgs) Handles txtLocalRetirada.Validating
        ' The pickup helper validates the code against the branch in ed_Filial.
        If IsNumeric(ed_Filial.Text) Then
            _funcoesGenericasLocalRetirada.ValidarEnderecoEntrega(Me.txtLocalRetirada, Me.lblLocalRetirada, CInt(ed_Filial.Text))
        End If
    End Sub

    Private Sub btnEntidadeIntermediador_Click(sender As Object, e As EventArgs) Handles btnEntidadeIntermediador.Click
        Try
            ' After the entity search, codigos_Pesquisados decides the result. Nothing exits
            ' before the field is touched, and a non-empty value is written and its name looked up
            ' in TBL_ENTIDADES.
            ChamarTelaPesquisaEntidades()
            If codigos_Pesquisados = Nothing Then Exit Sub
            txtEntidadeIntermediador.Text = codigos_Pesquisados
            If codigos_Pesquisados.Length > 0 Then BuscarNome(txtEntidadeIntermediador, lblEntidadeIntermediador, "TBL_ENTIDADES", "DS_ENTIDADE", "CD_ENTIDADE", "")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtEntidadeIntermediador_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEntidadeIntermediador.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then
            btnEntidadeIntermediador_Click(sender, e)
        End If
    End Sub

    Private Sub txtEntidadeIntermediador_Validating(sender As Object, e As CancelEventArgs) Handles txtEntidadeIntermediador.Validating
        ' Clearing the intermediary also clears its name; any other text is looked up by
        ' CD_ENTIDADE.
        If txtEntidadeIntermediador.Text = "" Then
            lblEntidadeIntermediador.Text = ""
        Else
            BuscarNome(txtEntidadeIntermediador, lblEntidadeIntermediador, "TBL_ENTIDADES", "DS_ENTIDADE", "CD_ENTIDADE", "")
        End If
    End Sub

    Private Sub btnUnidadeProdutiva_Click(sender As Object, e As EventArgs) Handles btnUnidadeProdutiva.Click
        Try
            ' Productive units belong to a client, so the search needs a numeric client code.
            If Not IsNumeric(txt_Cliente.Text) Then Exit Sub
            Variaveis.frm_Nome = Me.Name
            ' The selection flag is reset first, so a True left by an earlier search cannot be
            ' read as a choice made here.
            Variaveis.SelecionouRegistroPesquisa = False

            Dim parametrosPesquisa As New ParametrosPesquisa
            parametrosPesquisa.tituloFormulario = "Pesquisa de Unidade Produtiva"
            parametrosPesquisa.AdicionarColunaGrid("Código", "CD_ITEM", False, 50, True, False, DataGridViewContentAlignment.NotSet)
            parametrosPesquisa.AdicionarColunaGrid("Descrição", "DS_DESCRICAO", True, 400, True, True, DataGridViewContentAlignment.NotSet)
            parametrosPesquisa.tabelaPesquisa = "TBL_CLIENTES_INSCRICOES_PRODUTOR"
            ' Only the productive units of the invoice's client.
            parametrosPesquisa.sqlPesquisa = String.Format("SELECT CD_ITEM, DS_DESCRICAO FROM dbo.TBL_CLIENTES_INSCRICOES_PRODUTOR WHERE CD_ENTIDADE = {0}", CLng(txt_Cliente.Text))
            Dim formPesquisa As New frmPesquisaPadraoPraticagem(parametrosPesquisa, 0)
            formPesquisa.ShowDialog()

            ' The field is filled and validated only when the dialog reports a selection.
            If Variaveis.SelecionouRegistroPesquisa = True Then
                txtUnidadeProdutiva.Text = Variaveis.codigos_Pesquisados
                Validar_Unidade_Produtiva()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtUnidadeProdutiva_KeyDown(sender As Object, e As KeyEventArgs) Handles txtUnidadeProdutiva.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then
            btnUnidadeProdutiva_Click(sender, e)
        End If
    End Sub

    Private Sub txtUnidadeProdutiva_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtUnidadeProdutiva.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtUnidadeProdutiva_Validating(sender As Object, e As CancelEventArgs) Handles txtUnidadeProdutiva.Validating
        Validar_Unidade_Produtiva()
    End Sub

    ''' <summary>
    ''' Shows the description of the client's productive unit typed in txtUnidadeProdutiva.
    ''' </summary>
    Private Sub Validar_Unidade_Produtiva()
        Try
            ' Without both a numeric unit and a numeric client, the description and error are
            ' cleared rather than reported.
            If Not IsNumeric(txtUnidadeProdutiva.Text) OrElse Not IsNumeric(txt_Cliente.Text) Then
                lblDescricaoUnidadeProdutiva.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txtUnidadeProdutiva, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' The lookup matches both the item and the client, so a unit that belongs to another
            ' client is reported as not found.
            Dim Tb As ADODB.Recordset = ConsultaParametrizada("SELECT DS_DESCRICAO FROM DBO.TBL_CLIENTES_INSCRICOES_PRODUTOR WHERE CD_ITEM = ? AND CD_ENTIDADE = ?", CLng(txtUnidadeProdutiva.Text), CLng(txt_Cliente.Text))
            If Tb.EOF Then
                lblDescricaoUnidadeProdutiva.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txtUnidadeProdutiva, "Nenhuma Unidade Produtiva com este Código.", ErrorIconAlignment.MiddleLeft)
            Else
                lblDescricaoUnidadeProdutiva.Text = Tb.Fields("DS_DESCRICAO").Value
                Provider_Erro(frm_Principal.ErrorProvider, txtUnidadeProdutiva, "", ErrorIconAlignment.MiddleLeft)
            End If
            Tb.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnTipoOperacao_Click(sender As Object, e As EventArgs) Handles btnTipoOperacao.Click
        ' This list and the dictionary in CarregarTipoOperacaoEntePublico must hold the same four
        ' codes and texts.
        MsgBox(
            "1 - Fornecimento com pagamento posterior" & vbCrLf & "2 - Recebimento do pagamento com fornecimento já realizado" & vbCrLf &
            "3 - Fornecimento com pagamento já realizado" & vbCrLf & "4 - Recebimento do pagamento com fornecimento posterior",
                MsgBoxStyle.Information, My.Application.Info.Title)
    End Sub

    Private Sub txtTipoOperacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoOperacao.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txtTipoOperacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTipoOperacao.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btnTipoOperacao_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txtTipoOperacao_Validating(sender As Object, e As CancelEventArgs) Handles txtTipoOperacao.Validating
        ' Disabled fields are not checked. The public-entity configuration is read again, so a
        ' change since the client was chosen clears the description.
        If txtTipoOperacao.Enabled Then
            If VerificaConfiguracaoEntidadePublica() Then
                CarregarTipoOperacaoEntePublico()
                ' An unknown code keeps its error and returns before the error is cleared.
                ' Validation is not cancelled.
                If String.IsNullOrEmpty(lblTipoOperacao.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txtTipoOperacao, "Código inválido!", ErrorIconAlignment.MiddleLeft)
                    Return
                End If
                Provider_Erro(frm_Principal.ErrorProvider, txtTipoOperacao, "", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txtTipoOperacao, "", ErrorIconAlignment.MiddleLeft)
                lblTipoOperacao.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' The codes and texts of the list btnTipoOperacao_Click shows.
    ''' </summary>
    Private Sub CarregarTipoOperacaoEntePublico()
        ' The keys are strings compared exactly, so "1" matches but " 1" or "01" hides the label
        ' and clears its text.
        Dim tipos As New Dictionary(Of String, String) From {
            {"1", "Fornecimento com pagamento posterior"},
            {"2", "Recebimento do pagamento com fornecimento já realizado"},
            {"3", "Fornecimento com pagamento já realizado"},
            {"4", "Recebimento do pagamento com fornecimento posterior"}
        }
        If tipos.ContainsKey(txtTipoOperacao.Text) Then
            lblTipoOperacao.Visible = True
            ' The matching description is shown in upper case.
            lblTipoOperacao.Text = tipos.Item(txtTipoOperacao.Text).ToUpper()
        Else
            lblTipoOperacao.Visible = False
            lblTipoOperacao.Text = ""
        End If
    End Sub

    Private Sub txtDtPrevisaoEntrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDtPrevisaoEntrega.KeyPress
        ' The date is typed as digits only, and Format_Data formats it during validation.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtDtPrevisaoEntrega_Validating(sender As Object, e As CancelEventArgs) Handles txtDtPrevisaoEntrega.Validating
        Try
            If Not Trim(txtDtPrevisaoEntrega.Text) = "" Then
                ' When Format_Data returns False, validation is cancelled and focus stays on the
                ' field.
                If Not Format_Data(txtDtPrevisaoEntrega, txtDtPrevisaoEntrega.Text) Then
                    e.Cancel = True
                Else
                    ' Unless retroactive entry is allowed, a date before the server's date is an
                    ' error. The handler exits before the emission-date comparison.
                    If X_Digitacao_Retroativa = False Then
                        If CDate(txtDtPrevisaoEntrega.Text) < Busca_DataHora_Servidor(1) Then
                            Provider_Erro(frm_Principal.ErrorProvider, txtDtPrevisaoEntrega, "A Data não pode ser menor que a Data Atual.", ErrorIconAlignment.MiddleLeft)
                            Exit Sub
                        End If
                    End If
                    ' The emission-date comparison runs only when txt_DtEmissao holds a valid
                    ' date. Otherwise the error is cleared.
                    If IsDate(txt_DtEmissao.Text) AndAlso CDate(txtDtPrevisaoEntrega.Text) < CDate(txt_DtEmissao.Text) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txtDtPrevisaoEntrega, "A Data não pode ser menor que a Data de Emissão.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txtDtPrevisaoEntrega, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txtDtPrevisaoEntrega, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub lkbMoeda_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkbMoeda.LinkClicked
        ' When no numeric currency is selected, Codigo_Pesquisado keeps its previous value while
        ' the currency register opens.
        frm_Nome = "CHAMOU_CADASTRO"
        If cmbMoeda.SelectedValue IsNot Nothing AndAlso IsNumeric(cmbMoeda.SelectedValue) Then Codigo_Pesquisado = CLng(cmbMoeda.SelectedValue)
        Call CentraMDIFilho(frm_Principal, frm_Financeiro_Moedas, 0)
    End Sub

#End Region

#Region "Recebimento em Diversas Moedas"

    Private Sub txtValorRecebido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValorRecebido.KeyPress
        ' NumerosD receives the current text along with the key, so it can judge the decimal part
        ' already typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), txtValorRecebido.Text))
    End Sub

    Private Sub txtValorRecebido_Validating(sender As Object, e As CancelEventArgs) Handles txtValorRecebido.Validating
        ' Non-numeric text becomes 0. The "Standard" format then adds thousand separators and two
        ' decimals, so 1234,5 shows as 1.234,50 in the comma-decimal culture implied by the "0,00"
        ' reset below.
        If Not IsNumeric(txtValorRecebido.Text) Then txtValorRecebido.Text = 0
        txtValorRecebido.Text = Format(CDbl(txtValorRecebido.Text), "Standard")
    End Sub

    ''' <summary>
    ''' Enter records the amount received in the chosen currency against the entry.
    ''' </summary>
    Private Sub txtValorRecebido_KeyDown(sender As Object, e As KeyEventArgs) Handles txtValorRecebido.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Suppressing the key press keeps Enter from being handled as a character after the
            ' receipt is recorded.
            e.SuppressKeyPress = True
            Incluir_Recebimento_Moeda()
        End If
    End Sub

    ''' <summary>
    ''' Stores one receipt of TBL_NOTAS_FATURAMENTO_CONVERSAO: the amount received in the currency of
    ''' cmbMoeda, the currency's latest rate and the amount converted at that rate (received times
    ''' rate), then shows the receipts and the balance still to receive again.
    ''' </summary>
    Private Sub Incluir_Recebimento_Moeda()
        Try
            ' A receipt needs a saved entry in txt_Codigo, a numeric currency selection and an
            ' amount above zero. Anything missing ends the routine silently.
            If Not IsNumeric(txt_Codigo.Text) Then Exit Sub
            If cmbMoeda.SelectedValue Is Nothing OrElse Not IsNumeric(cmbMoeda.SelectedValue) Then Exit Sub
            If Not IsNumeric(txtValorRecebido.Text) OrElse CDbl(txtValorRecebido.Text) <= 0 Then Exit Sub

            ' A rate of zero or below means the currency has no rate registered, and nothing is
            ' inserted.
            Dim Cotacao As Decimal = BuscarCotacaoMoeda(CStr(cmbMoeda.SelectedValue))
            If Cotacao <= 0 Then
                MsgBox("Moeda sem Cotação Cadastrada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' The product is computed in Decimal and stored as Double. For example, 150,5 received
            ' at rate 5,123 gives 771,0115, which Math.Round makes 771,01. Math.Round rounds
            ' halves to even, so 0,125 becomes 0,12.
            Dim Recebido As Decimal = CDec(txtValorRecebido.Text)
            Dim cmd As New ADODB.Command
            cmd.ActiveConnection = CnBanco
            cmd.CommandText = "INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_CONVERSAO (CD_LANCAMENTO, CD_MOEDA, VL_COTACAO, VL_RECEBIDO, VL_CONVERTIDO, CD_USUARIO) VALUES (?, ?, ?, ?, ?, ?)"
            cmd.Parameters.Append(cmd.CreateParameter("", ADODB.DataTypeEnum.adBigInt, ADODB.ParameterDirectionEnum.adParamInput, 0, CLng(txt_Codigo.Text)))
            cmd.Parameters.Append(cmd.CreateParameter("", ADODB.DataTypeEnum.adBigInt, ADODB.ParameterDirectionEnum.adParamInput, 0, CLng(cmbMoeda.SelectedValue)))
            cmd.Parameters.Append(cmd.CreateParameter("", ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, 0, CDbl(Cotacao)))
            cmd.Parameters.Append(cmd.CreateParameter("", ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, 0, CDbl(Recebido)))
            cmd.Parameters.Append(cmd.CreateParameter("", ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, 0, CDbl(Math.Round(Recebido * Cotacao, 2))))
            ' The user who recorded the receipt is stored with it.
            cmd.Parameters.Append(cmd.CreateParameter("", ADODB.DataTypeEnum.adBigInt, ADODB.ParameterDirectionEnum.adParamInput, 0, CLng(Codigo_Usuario)))
            cmd.Execute()

            ' The grid is reloaded and the balance label recomputed from the entry total after
            ' every insert, then the amount field resets for the next receipt.
            Carrega_Grid_Itens()
            MudarLabel(CalcularSaldoRecebido(txt_Codigo.Text, ed_VlTotalNF.Text))
            txtValorRecebido.Text = "0,00"
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The "X" of a receipt's row removes that receipt from the entry.
    ''' </summary>
    Private Sub dgvCotacao_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvCotacao.CellContentClick
        Try
            ' A header click has RowIndex -1 and is ignored. Only the remove column acts, and only
            ' for a saved entry and a row with a numeric id.
            If e.RowIndex < 0 Then Exit Sub
            If dgvCotacao.Columns(e.ColumnIndex).Name <> "X_REMOVER_CONVERSAO" Then Exit Sub
            If Not IsNumeric(txt_Codigo.Text) Then Exit Sub
            If Not IsNumeric(dgvCotacao.Rows(e.RowIndex).Cells(0).Value) Then Exit Sub

            If MsgBox("Confirma Excluir o Recebimento Selecionado?", vbQuestion + vbYesNo, My.Application.Info.Title) <> vbYes Then Exit Sub

            ' The first column holds CD_CONVERSAO, as Carrega_Grid_Itens fills it.
            Dim cmd As New ADODB.Command
            cmd.ActiveConnection = CnBanco
            ' Filtering on CD_LANCAMENTO as well means only a receipt of the entry on screen can
            ' be deleted.
            cmd.CommandText = "DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_CONVERSAO WHERE CD_CONVERSAO = ? AND CD_LANCAMENTO = ?"
            cmd.Parameters.Append(cmd.CreateParameter("", ADODB.DataTypeEnum.adBigInt, ADODB.ParameterDirectionEnum.adParamInput, 0, CLng(dgvCotacao.Rows(e.RowIndex).Cells(0).Value)))
            cmd.Parameters.Append(cmd.CreateParameter("", ADODB.DataTypeEnum.adBigInt, ADODB.ParameterDirectionEnum.adParamInput, 0, CLng(txt_Codigo.Text)))
            cmd.Execute()

            ' Grid and balance are refreshed exactly as after an insert.
            Carrega_Grid_Itens()
            MudarLabel(CalcularSaldoRecebido(txt_Codigo.Text, ed_VlTotalNF.Text))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Duplicata"

    Private Sub btn_Duplicata_Click(sender As Object, e As EventArgs) Handles btn_Duplicata.Click
        Call Relatorio_Duplicata()
    End Sub

    ''' <summary>
    ''' Prints the duplicate of an invoiced entry (numeric document, status invoiced) whose wallet
    ''' allows duplicates, as the service and simplified invoice screens print theirs.
    ''' </summary>
    Private Sub Relatorio_Duplicata()
        Try
            ' Both conditions are required. A non-numeric document number or a status other than
            ' Faturado shows the not-invoiced message.
            If Not IsNumeric(ed_Documento.Text) Or _statusLancamento <> EStatusLancamento.Faturado Then
                MsgBox("Lançamento Atual ainda não foi Faturado. Processo não pode ser Realizado.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' A non-numeric wallet ends the routine without a message.
            If Not IsNumeric(txt_Carteira.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Verificando Carteira."
            Application.DoEvents()

            Dim TbCarteira As ADODB.Recordset = ConsultaParametrizada("SELECT X_DUPLICATA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE (CD_CARTEIRA = ?)", CLng(txt_Carteira.Text))
            ' A missing wallet row counts as not allowed. OrElse keeps the field from being read
            ' when the recordset is at EOF.
            If TbCarteira.EOF OrElse TbCarteira.Fields("X_DUPLICATA").Value = False Then
                MsgBox("Não é Permitida a Impressão de Duplicata para a Carteira" & Chr(13) &
                       Trim(txt_Carteira.Text) & " - " & lbl_Carteira.Text, vbExclamation, My.Application.Info.Title)
                TbCarteira.Close()
                Exit Sub
            End If
            TbCarteira.Close()

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' The print configuration screen opens before any data is prepared, with frm_Chamou
            ' carrying the "_Duplicata" suffix.
            Variaveis.frm_Chamou = Me.Name & "_Duplicata"
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Temporary rows are generated only after configuration. If generation fails, no
            ' report is opened.
            If Not Gera_Parcelas_Duplicata() Then Exit Sub
            ' The selection formula limits the report to this entry and this user's rows in
            ' TMP_DUPLICATA. Two users printing at once therefore each get only their own rows.
            Variaveis.Ds_Formula_Relatorio = "{TMP_DUPLICATA.CD_LANCAMENTO} = " & CLng(lbl_Cod.Text) & " And " &
                                             "{TMP_DUPLICATA.CD_USUARIO} = " & CLng(Variaveis.Codigo_Usuario)

            Centra_Relatorio("rel_Duplicata.lay", "DUPLICATA.", "Duplicata", Nothing, "", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills this user's TMP_DUPLICATA with the installments of the entry, one row per installment
    ''' of TBL_NOTAS_FATURAMENTO_PARCELAS taken from SEL_NOTAS_FATURAMENTO_DUPLICATA, with the amount
    ''' written out in words.
    ''' </summary>
    Private Function Gera_Parcelas_Duplicata() As Boolean
        Try
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' This user's earlier rows are deleted first, so printing again does not repeat
            ' installments.
            ConsultaParametrizada("DELETE FROM DBO.TMP_DUPLICATA WHERE CD_USUARIO = ?", CLng(Codigo_Usuario))

            frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas."
            Application.DoEvents()

            ' The loop adds one TMP_DUPLICATA row for each installment of the entry. An entry with
            ' no installments leaves the table empty for this user and still returns True.
            Dim Parcelas As ADODB.Recordset = ConsultaParametrizada("SELECT CD_LANCAMENTO, NR_PARCELA, VL_PARCELA FROM DBO.TBL_NOTAS_FATURAMENTO_PARCELAS WHERE (CD_LANCAMENTO = ?)", CLng(lbl_Cod.Text))
            Do While Not Parcelas.EOF
                ' The four placeholders take, in order, the user, the installment amount in words,
                ' the entry and the installment. NR_CUPOMFISCAL is filled from NR_DOCUMENTO and
                ' IM_LOGOMARCA from DS_LOGOMARCA of the view row matching that entry and
                ' installment.
                ConsultaParametrizada("INSERT INTO DBO.TMP_DUPLICATA (CD_LANCAMENTO, NR_PARCELA, CD_USUARIO, " &
                                      "DS_REGIAO, CD_CIDADE_COBRANCA, DS_CIDADE_COBRANCA, DS_UF_COBRANCA, DS_ENDERECO_COBRANCA, DS_BAIRRO_COBRANCA, DS_LETRA_COBRANCA, NR_CEP_COBRANCA, NR_CAIXAPOSTAL_COBRANCA, NR_NUMERO_COBRANCA, DS_COMPLEMENTO_COBRANCA, VL_PARCELA, " &
                                      "DS_FILIAL, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, NR_NUMERO_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, NR_DDD_FILIAL, NR_TELEFONE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, NR_CEP_FILIAL, " &
                                      "NR_DOCUMENTO, DS_CARTEIRA, DS_CLIENTE, DS_ENDERECO_CLIENTE, DS_BAIRRO_CLIENTE, NR_NUMERO_CLIENTE, NR_CPFCNPJ_CLIENTE, NR_IE_CLIENTE, NR_DDD_CLIENTE, NR_TELEFONE_CLIENTE, DS_CIDADE_CLIENTE, DS_UF_CLIENTE, NR_CEP_CLIENTE, " &
                                      "DT_EMISSAO, CD_CLIENTE, NR_CUPOMFISCAL, NR_PARCELAS, DT_VENCIMENTO, DS_PARCELA_EXTENSO, IM_LOGOMARCA) " &
                                      "SELECT CD_LANCAMENTO, NR_PARCELA, ?, " &
                                      "DS_REGIAO, CD_CIDADE_COBRANCA, DS_CIDADE_COBRANCA, DS_UF_COBRANCA, DS_ENDERECO_COBRANCA, DS_BAIRRO_COBRANCA, DS_LETRA_COBRANCA, NR_CEP_COBRANCA, NR_CAIXAPOSTAL_COBRANCA, NR_NUMERO_COBRANCA, DS_COMPLEMENTO_COBRANCA, VL_PARCELA, " &
                                      "DS_FILIAL, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, NR_NUMERO_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, NR_DDD_FILIAL, NR_TELEFONE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, NR_CEP_FILIAL, " &
                                      "NR_DOCUMENTO, DS_CARTEIRA, DS_CLIENTE, DS_ENDERECO_CLIENTE, DS_BAIRRO_CLIENTE, NR_NUMERO_CLIENTE, NR_CPFCNPJ_CLIENTE, NR_IE_CLIENTE, NR_DDD_CLIENTE, NR_TELEFONE_CLIENTE, DS_CIDADE_CLIENTE, DS_UF_CLIENTE, NR_CEP_CLIENTE, " &
                                      "DT_EMISSAO, CD_CLIENTE, NR_DOCUMENTO, NR_PARCELAS, DT_VENCIMENTO, ?, DS_LOGOMARCA " &
                                      "FROM DBO.SEL_NOTAS_FATURAMENTO_DUPLICATA WHERE (CD_LANCAMENTO = ?) AND (NR_PARCELA = ?)",
                                      CLng(Codigo_Usuario), CStr(NumeroToExtenso(CDec(Parcelas.Fields("VL_PARCELA").Value))),
                                      CLng(Parcelas.Fields("CD_LANCAMENTO").Value), CLng(Parcelas.Fields("NR_PARCELA").Value))
                Parcelas.MoveNext()
            Loop
            Parcelas.Close()

            frm_Principal.st_Status.Text = "Pronto."
            ' True lets Relatorio_Duplicata open the report. Any exception returns False after
            ' Trata_Erros, and rows already inserted are not removed.
            Return True
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Return False
        End Try
    End Function

#End Region

End Class
