' Event handlers for the bank-account form's input fields: each box gets a hint on focus through
' ComFocus, is restored by SemFocus when focus leaves, and number or letter boxes filter every
' keystroke. Validating handlers do the lookups: the account code is checked against the database
' through an ADODB recordset limited to the current company and branch, and the financial entity
' code is resolved through _contexto. The entity search button sets frm_Nome and
' campoFornecedorDestinoPrincipal before opening the central search, and the search can read that
' flag back through IsEntidadePrincipal. Errors in the handlers go to Trata_Erros with the
' message, the method name and the form name.
Imports ADODB
Imports Mivorio.Empresarial.BD.Tabelas
Imports System.IO

Partial Public Class frm_Financeiro_Conta_Corrente
    Inherits System.Windows.Forms.Form

    Private Sub txt_VlLimite_LostFocus(sender As Object, e As EventArgs) Handles txt_VlLimite.LostFocus
        Try
            Call SemFocus(Me, txt_VlLimite, 1)

        Catch ex As Exception
            ' The method name is added to the message so the error report shows which handler
            ' failed, next to the form name passed in Me.Name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_VlLimite_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlLimite.Validating
        Try
            ' When the box still holds the value in txt_DescCampo, formatting is skipped; the
            ' other Validating handlers in this class start with the same check.
            If txt_VlLimite.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub cmb_Ativo_GotFocus(sender As Object, e As EventArgs) Handles cmb_Ativo.GotFocus
        Call ComFocus(Me, cmb_Ativo, "Conta Corrente Ativa.", 0)
    End Sub

    Private Sub cmb_Ativo_LostFocus(sender As Object, e As EventArgs) Handles cmb_Ativo.LostFocus
        Call SemFocus(Me, cmb_Ativo, 1)
    End Sub

    Private Sub cmb_GeraMovimento_GotFocus(sender As Object, e As EventArgs) Handles cmb_GeraMovimento.GotFocus
        Call ComFocus(Me, cmb_GeraMovimento, "Gerar Movimentação Financeira.", 0)
    End Sub

    Private Sub cmb_GeraMovimento_LostFocus(sender As Object, e As EventArgs) Handles cmb_GeraMovimento.LostFocus
        Call SemFocus(Me, cmb_GeraMovimento, 1)
    End Sub

    Private Sub txt_NrAgencia_DV_GotFocus(sender As Object, e As EventArgs) Handles txt_NrAgencia_DV.GotFocus
        Call ComFocus(Me, txt_NrAgencia_DV, "Digito Verificador da Agência Bancária.", 0)
    End Sub

    Private Sub txt_NrAgencia_DV_LostFocus(sender As Object, e As EventArgs) Handles txt_NrAgencia_DV.LostFocus
        Call SemFocus(Me, txt_NrAgencia_DV, 1)
    End Sub

    Private Sub txt_NrAgencia_DV_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrAgencia_DV.KeyPress
        ' Letras gets the typed character and False, and its result replaces the keystroke, so
        ' what reaches the box is whatever Letras returns for that key.
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_NrAgencia_GotFocus(sender As Object, e As EventArgs) Handles txt_NrAgencia.GotFocus
        Call ComFocus(Me, txt_NrAgencia, "Número/Código Agência Bancária.", 0)
    End Sub

    Private Sub txt_NrAgencia_LostFocus(sender As Object, e As EventArgs) Handles txt_NrAgencia.LostFocus
        Call SemFocus(Me, txt_NrAgencia, 1)
    End Sub

    Private Sub txt_NrAgencia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrAgencia.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_NrConta_GotFocus(sender As Object, e As EventArgs) Handles txt_NrConta.GotFocus
        Call ComFocus(Me, txt_NrConta, "Número da Conta Corrente.", 0)
    End Sub

    Private Sub txt_NrConta_LostFocus(sender As Object, e As EventArgs) Handles txt_NrConta.LostFocus
        Call SemFocus(Me, txt_NrConta, 1)
    End Sub

    Private Sub txt_NrConta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrConta.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_NrConta_DV_GotFocus(sender As Object, e As EventArgs) Handles txt_NrConta_DV.GotFocus
        Call ComFocus(Me, txt_NrConta_DV, "Digito Verificador da Conta Corrente.", 0)
    End Sub

    Private Sub txt_NrConta_DV_LostFocus(sender As Object, e As EventArgs) Handles txt_NrConta_DV.LostFocus
        Call SemFocus(Me, txt_NrConta_DV, 1)
    End Sub

    Private Sub txt_NrConta_DV_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrConta_DV.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_Nome_NFVendas_GotFocus(sender As Object, e As EventArgs) Handles txt_Nome_Relatorio.GotFocus
        Call ComFocus(Me, txt_Nome_Relatorio, "Nome do Relatório de Notas de Vendas.", 0)
    End Sub

    Private Sub txt_Nome_NFVendas_LostFocus(sender As Object, e As EventArgs) Handles txt_Nome_Relatorio.LostFocus
        Call SemFocus(Me, txt_Nome_Relatorio, 1)
    End Sub

    Private Sub btn_Nome_NFVendas_Click(sender As Object, e As EventArgs)
        Try
            'PADRÃO 
            Dim dia As New OpenFileDialog
            Dim Caminho As String

            dia.Title = "Selecione o Documento"
            ' The dialog opens in the rpt\Grafico folder under the application's folder and shows
            ' only .lay files.
            dia.InitialDirectory = My.Application.Info.DirectoryPath & "\rpt\Grafico"
            dia.Filter = "Documento (*.lay) |*.lay"

            If dia.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Caminho = dia.FileName
                Dim MyFile As New FileInfo(Caminho)
                ' Only the file name is kept, not the folder: picking
                ' C:\App\rpt\Grafico\vendas.lay puts "vendas.lay" in the box. Cancelling the
                ' dialog leaves the box as it was.
                txt_Nome_Relatorio.Text = MyFile.Name
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' The key's character code goes to Numeros, and the returned code is turned back into the
        ' character the box receives; the other numeric boxes use the same filter.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' The lookup runs only for numeric text; a blank or non-numeric code skips the query
            ' and just sets the status back to "Pronto.".
            If IsNumeric(txt_Codigo.Text) = True Then
                Dim rst As New ADODB.Recordset
                Dim strSQL As String

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                ' DoEvents lets the status bar repaint with the wait message before the query
                ' blocks the form.
                Application.DoEvents()

                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The query matches the code in the current company, and either the current
                    ' branch or a row flagged for all branches. With code 15, company 1 and branch
                    ' 2, a row from branch 3 still matches when its X_EXIBIR_TODAS_FILIAIS is 1.
                    strSQL = "SELECT CD_CONTA_CORRENTE FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE WHERE (CD_CONTA_CORRENTE =  " & txt_Codigo.Text & ") AND " & _
                             "(CD_EMPRESA = " & Codigo_Empresa & ") AND " & _
                             "(CD_FILIAL = " & Codigo_Filial & " OR  X_EXIBIR_TODAS_FILIAIS = 1)"

                    'Chama o procedimento
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst, strSQL)
                    strSQL = String.Empty

                    If .RecordCount > 0 Then
                        ' The code found is stored in Codigo_Pesquisado before Localizar is
                        ' called, so Localizar loads that record.
                        Codigo_Pesquisado = .Fields("CD_CONTA_CORRENTE").Value

                        'Chama o procedimento
                        Call Localizar()


                    Else
                        ' When no account matches, the user is warned, focus goes back to the code
                        ' box if it is enabled, the code is cleared and Novo(0) is called.
                        MsgBox("Nenhum Registro Localizado!" & vbCrLf &
                               "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation,
                               My.Application.Info.Title)

                        If txt_Codigo.Enabled = True Then
                            txt_Codigo.Focus()
                        End If

                        txt_Codigo.Text = ""

                        Call Novo(0)

                    End If
                    ' The recordset is closed on both branches, found or not, before the reference
                    ' is released.
                    .Close()
                End With
                rst = Nothing
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change log is only opened when the code box holds a number. frm_Nome is set first so
        ' the log search receives this form's name.
        If IsNumeric(txt_Codigo.Text) = True Then
            'Carrega Pesquisa de Histórico de Alterações (Log)
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_NrDias_Desconto_Boleto_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDias_Desconto_Boleto.GotFocus
        Call ComFocus(Me, txt_NrDias_Desconto_Boleto, "Número de Dias para Desconto nos Boletos.", 0)
    End Sub

    Private Sub txt_NrDias_Desconto_Boleto_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDias_Desconto_Boleto.LostFocus
        Call SemFocus(Me, txt_NrDias_Desconto_Boleto, 1)
    End Sub

    Private Sub txt_NrDias_Desconto_Boleto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDias_Desconto_Boleto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrRede_TEF_GotFocus(sender As Object, e As EventArgs) Handles txt_NrRede_TEF.GotFocus
        Call ComFocus(Me, txt_NrRede_TEF, "Código da Rede TEF/Cartões.", 0)
    End Sub

    Private Sub txt_NrRede_TEF_LostFocus(sender As Object, e As EventArgs) Handles txt_NrRede_TEF.LostFocus
        Call SemFocus(Me, txt_NrRede_TEF, 1)
    End Sub

    Private Sub txt_NrRede_TEF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrRede_TEF.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub btn_Copiar_Click(sender As Object, e As EventArgs) Handles btn_Copiar.Click
        'Chama o procedimento
        Call Copiar_Registro()
    End Sub

    Private Sub txt_nrConvenioDDA_GotFocus(sender As Object, e As EventArgs) Handles txt_nrConvenioDDA.GotFocus
        Call ComFocus(Me, txt_nrConvenioDDA, "Código do Convênio DDA.", 0)
    End Sub

    Private Sub txt_nrConvenioDDA_LostFocus(sender As Object, e As EventArgs) Handles txt_nrConvenioDDA.LostFocus
        Call SemFocus(Me, txt_nrConvenioDDA, 1)
    End Sub

    Private Sub txt_nrConvenioDDA_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_nrConvenioDDA.Validating
        Try
            If txt_nrConvenioDDA.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' A non-blank agreement code clears any error icon on the box; a blank one leaves the
            ' error provider as it was.
            If Trim(txt_nrConvenioDDA.Text) <> "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_nrConvenioDDA, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_param_movimento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_param_movimento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtCodigoVinculado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigoVinculado.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtNumeroUltimaRemessa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumeroUltimaRemessa.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub btnEntidadeFinanceira_Click(sender As Object, e As EventArgs) Handles btnEntidadeFinanceira.Click
        Try
            'Informa a propriedade da Central de Pesquisas (nome do formulário)
            frm_Nome = Me.Name

            ' The flag is set before the search opens, so the search can read it through
            ' IsEntidadePrincipal while it runs.
            Me.campoFornecedorDestinoPrincipal = True

            'Chama o formulário de Pesquisa Central
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txtEntidadeFinanceira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtEntidadeFinanceira.Validating
        Try
            If txtEntidadeFinanceira.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txtEntidadeFinanceira.Text) = True Then
                Dim entidadeEncontrada As Mivorio.Empresarial.BD.Tabelas.Entidade
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."


                ' The first entity whose Codigo equals the typed text is taken; further matches
                ' are ignored.
                entidadeEncontrada = Me._contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Entidade)(Function(x) x.Codigo = Me.txtEntidadeFinanceira.Text).FirstOrDefault()
                If entidadeEncontrada Is Nothing Then
                    Provider_Erro(frm_Principal.ErrorProvider, txtEntidadeFinanceira,
               "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)

                    ' Cancelling keeps focus in the box until an existing entity code is typed.
                    e.Cancel = True

                Else
                    ' A match puts the entity's name in the label and clears the error icon.
                    lblEntidadeFinanceira.Text = entidadeEncontrada.Nome

                    'Chama o procedimento

                    Call Provider_Erro(frm_Principal.ErrorProvider, txtEntidadeFinanceira, "", ErrorIconAlignment.MiddleLeft)

                End If
            Else
                ' Non-numeric text clears the label and shows the required-code error, but does
                ' not cancel, so focus can still leave the box.
                lblEntidadeFinanceira.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txtEntidadeFinanceira, "Código da Entidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Returns the flag set by btnEntidadeFinanceira_Click, so a caller can tell this form asked
    ''' for the main entity.
    ''' </summary>
    Public Function IsEntidadePrincipal() As Boolean
        Return Me.campoFornecedorDestinoPrincipal
    End Function

    Private Function BuscaDescricaoEntidadeFinanceira()
        ' Blank or whitespace-only text returns an empty string without querying _contexto.
        If String.IsNullOrWhiteSpace(Me.txtEntidadeFinanceira.Text) Then
            Return ""
        End If

        ' Otherwise it returns the Nome of the first entity whose Codigo equals the text in
        ' txtEntidadeFinanceira, the same lookup as the Validating handler.
        Return Me._contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Entidade)(Function(x) x.Codigo = Me.txtEntidadeFinanceira.Text).FirstOrDefault().Nome
    End Function
End Class
