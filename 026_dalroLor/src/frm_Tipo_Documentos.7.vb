' Handles part of the document-type form: two numeric lookup fields (default invoice series and
' SPED observation message), enabling rules for two combos, and a button that opens a product
' accounting-table detail. Each Validating handler turns a typed code into a description label by
' querying CnBanco, or flags the box through the main form's ErrorProvider and cancels the focus
' change. Each search button first stores a lookup-specific suffix in the shared frm_Nome and then
' opens a search form through Centra_Pesquisa. The NF-e purpose combo rebuilds the subtype list
' for indexes 5 and 6 and resets its selection on every change.
Imports MRG.Controls.UI
Imports Mivorio.Empresarial.Entities.v1.Compras.Ordem_Compra

Partial Public Class frm_Tipo_Documentos
    Inherits System.Windows.Forms.Form

    Private Sub txt_Serie_Padrao_NF_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Serie_Padrao_NF.Validating
        Try

            ' When the text equals Variaveis.txt_DescCampo, validation is skipped, and the label
            ' and error icon keep their current state.
            If txt_Serie_Padrao_NF.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Text that is not numeric, including an empty box, goes to the Else branch. That
            ' branch clears the description and the error but does not cancel, so leaving the
            ' field blank is accepted.
            If IsNumeric(txt_Serie_Padrao_NF.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Série Padrão NF."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                Application.DoEvents()

                Dim RsPesquisa As New ADODB.Recordset
                Dim SQL As String
                With RsPesquisa
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is what makes RecordCount below a real row count; an
                    ' ADO server-side forward-only cursor would report -1 and never hit the
                    ' zero-row branch.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The code must belong to the current Codigo_Filial and Codigo_Empresa and be
                    ' active. For example, series 2 that exists only for another branch, or has
                    ' X_ATIVO = 0, returns zero rows and is rejected.
                    SQL = "SELECT DS_SERIE FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = " & txt_Serie_Padrao_NF.Text & _
                          " AND CD_FILIAL = " & Codigo_Filial & _
                          " AND CD_EMPRESA = " & Codigo_Empresa & _
                          " AND X_ATIVO = 1"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RsPesquisa, SQL)
                    SQL = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NF, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the box until a valid code is typed or the
                        ' text is made non-numeric.
                        e.Cancel = True
                    Else
                        ' If more than one row matches, the description comes from the first row.
                        lbl_Serie_Padrao_NF.Text = .Fields("DS_SERIE").Value
                        ' An empty message clears any error icon left by an earlier failed
                        ' attempt.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NF, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    RsPesquisa = Nothing
                End With
            Else
                lbl_Serie_Padrao_NF.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NF, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Serie_Padrao_NF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Serie_Padrao_NF.Click
        Try

            ' The suffix tells this lookup apart from the SPED message lookup, which uses
            ' "_Mensagem_SPED" on the same frm_Nome variable.
            frm_Nome = Me.Name & "_Serie_Padrao_NF"
            Call Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_ObsSped_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_OBSSped.GotFocus
        Call ComFocus(Me, txt_OBSSped, "Observação Padrão.", 1)
    End Sub

    Private Sub txt_ObsSped_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_OBSSped.LostFocus
        Call SemFocus(Me, txt_OBSSped, 1)
    End Sub

    Private Sub txt_ObsSped_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_OBSSped.KeyPress
        ' Every typed character is replaced by the character whose code Numeros returns for the
        ' original key code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_ObsSped_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBSSped.KeyDown
        Try

            ' Pressing the key held in Cd_Campo_Pesq opens the same search as the button; the
            ' KeyEventArgs is passed on as plain EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_ObsSped_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_ObsSped_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_OBSSped.Validating
        Try

            If txt_OBSSped.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_OBSSped.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Observação SPED."
                Application.DoEvents()

                Dim RsPesquisa As New ADODB.Recordset
                Dim SQL As String
                With RsPesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Unlike the series lookup, this query filters only on the message code, with
                    ' no branch, company or active-flag condition.
                    SQL = "SELECT DS_MENSAGEM FROM DBO.TBL_MENSAGENS WHERE CD_MENSAGEM = " & txt_OBSSped.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RsPesquisa, SQL)
                    SQL = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_OBSSped.Text = .Fields("DS_MENSAGEM").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    RsPesquisa = Nothing
                End With
            Else
                lbl_OBSSped.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ObsSped_Click(sender As Object, e As EventArgs) Handles btn_OBSSped.Click
        Try

            frm_Nome = Me.Name & "_Mensagem_SPED"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Mensagem", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub cmb_Operacao_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Operacao.SelectedIndexChanged
        ' Only index 1 enables the IPI seal control combo; any other index, including -1 when
        ' nothing is selected, disables it.
        If cmb_Operacao.SelectedIndex = 1 Then
            cmbControlaSeloIPIRole.Enabled = True
        Else
            cmbControlaSeloIPIRole.Enabled = False
        End If
    End Sub

    Private Sub btn_Tabela_Contabil_Produto_Click(sender As Object, e As EventArgs) Handles btn_Tabela_Contabil_Produto.Click
        ' While Salvar is enabled the record counts as unsaved, so the detail window is blocked
        ' until the document type has been saved.
        If btn_Salvar.Enabled Then
            MsgBox("Salve o tipo de documento para acessar detalhamento.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
        Else
            ' The detail form receives the raw text of the code and document-type boxes as they
            ' currently stand.
            Call Centra_Detalhamento(New frmTabelaContabilProduto(txt_Codigo.Text, txt_TipoDoc.Text), 0)
        End If
    End Sub

    Private Sub cmb_Finalidade_NFE_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_Finalidade_NFE.SelectedValueChanged

        ' Indexes 5 and 6 each have their own subtype list. The list is cleared before refilling,
        ' so switching between them never mixes items.
        If cmb_Finalidade_NFE.SelectedIndex = 5 OrElse cmb_Finalidade_NFE.SelectedIndex = 6 Then
            labTipoNotaFinalidade.Enabled = True
            cmbTipoNotaFinalidade.Enabled = True
            cmbTipoNotaFinalidade.Items.Clear()
            ' Index 5 gets seven items numbered 00 to 06; index 6 falls to the Else branch and
            ' gets nine items numbered 00 to 08.
            If cmb_Finalidade_NFE.SelectedIndex = 5 Then
                cmbTipoNotaFinalidade.Items.Add("00 - Não Configurado")
                cmbTipoNotaFinalidade.Items.Add("01 - Multa e Juros")
                cmbTipoNotaFinalidade.Items.Add("02 - Apropriação de Crédito Presumido de IBS Sobre o Saldo Devedor na ZFM")
                cmbTipoNotaFinalidade.Items.Add("03 - Retorno por recusa total na entrega ou por não localização do destinatário na tentativa de entrega")
                cmbTipoNotaFinalidade.Items.Add("04 - Redução de valores")
                cmbTipoNotaFinalidade.Items.Add("05 - Transferência de crédito na sucessão")
                cmbTipoNotaFinalidade.Items.Add("06 - Retorno por recusa parcial na entrega")
            Else
                cmbTipoNotaFinalidade.Items.Add("00 - Não Configurado")
                cmbTipoNotaFinalidade.Items.Add("01 - Transferência de Créditos para Cooperativas")
                cmbTipoNotaFinalidade.Items.Add("02 - Anulação de Crédito por Saídas Imunes/Isentas")
                cmbTipoNotaFinalidade.Items.Add("03 - Débitos de Notas Fiscais Não Processadas na Apuração")
                cmbTipoNotaFinalidade.Items.Add("04 - Multa e Juros")
                cmbTipoNotaFinalidade.Items.Add("05 - Transferência de Crédito na Sucessão")
                cmbTipoNotaFinalidade.Items.Add("06 - Pagamento Antecipado")
                cmbTipoNotaFinalidade.Items.Add("07 - Perda em estoque (Perecimento, Perda, Furto, Roubo)")
                cmbTipoNotaFinalidade.Items.Add("08 - Desenquadramento do SN")
            End If

        Else
            ' For other purposes the combo and label are only disabled; the items from the last 5
            ' or 6 selection stay in the list.
            labTipoNotaFinalidade.Enabled = False
            cmbTipoNotaFinalidade.Enabled = False

        End If
        ' Runs on every purpose change, so the subtype returns to the first item, "00 - Não
        ' Configurado", and a choice made under one purpose never carries over to another.
        cmbTipoNotaFinalidade.SelectedIndex = 0
    End Sub

End Class
