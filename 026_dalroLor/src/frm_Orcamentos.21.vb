' Event handlers for a quote-editing form. Focus handlers pass each field to ComFocus or SemFocus,
' with a hint text on entry. KeyPress handlers filter typed characters through Numeros or Letras.
' Validating handlers check required fields and look up codes through client-side ADODB
' recordsets, setting or clearing an icon via Provider_Erro on frm_Principal.ErrorProvider. The
' Enter key in txt_OBS drives saving: it calls Gravar(0) when lbl_Cod holds no numeric code. For
' an existing code, it first checks for a linked fiscal coupon and, under the PDV flags, for prior
' printing, and then may open item detail. Most handlers route exceptions to Trata_Erros with the
' handler's name appended.
Imports ADODB
Imports dalroLor.Funcoes
Imports dalroLor.Procedures
Imports dalroLor.Variaveis

Partial Public Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

    Private Sub txt_Cliente_Digitado_LostFocus(sender As Object, e As EventArgs) Handles txt_Cliente_Digitado.LostFocus
        SemFocus(Me, txt_Cliente_Digitado, 1)
    End Sub

    Private Sub txt_Cliente_Digitado_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Cliente_Digitado.Validating
        Try
            ' Text equal to txt_DescCampo skips validation entirely, so any error icon already
            ' shown stays as it is.
            If txt_Cliente_Digitado.Text = txt_DescCampo Then Exit Sub
            ' Trim makes a whitespace-only name count as empty. e.Cancel is never set here, so
            ' focus can still leave the field while the icon is shown.
            If Trim(txt_Cliente_Digitado.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente_Digitado, "Nome do Cliente é Obrigatório", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente_Digitado, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            ' Any key pressed with Control held, including Ctrl+Enter, returns before the Enter
            ' handling below and reaches the control unchanged.
            If e.Modifiers = Keys.Control Then Exit Sub
            If e.KeyCode = Keys.Enter Then
                ' Suppressing the key press keeps the Enter character from reaching the text box
                ' once the handler takes it over.
                e.SuppressKeyPress = True
                ' A non-numeric lbl_Cod means the record has no code yet. Gravar(0) is called, and
                ' if lbl_Cod is still not numeric afterwards the handler stops before offering
                ' item entry.
                If Not IsNumeric(lbl_Cod.Text) Then
                    Gravar(0)
                    If Not IsNumeric(lbl_Cod.Text) Then
                        Exit Sub
                    End If
                Else
                    ' The save prompt appears only when the X_ALTERAR permission field is True and
                    ' btn_Editar is disabled; otherwise the code goes straight to the item prompt
                    ' check.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If Not btn_Editar.Enabled Then
                            ' vbDefaultButton2 makes No the default answer, so pressing Enter
                            ' again on the dialog does not save.
                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                                If IsNumeric(lbl_Cod.Text) Then

                                    Dim Nr_Cup As String = ""
                                    ' Busca_Campo_Tabela reads NR_CUPOM_FISCAL from TBL_PDV for
                                    ' the row whose CD_DAV matches this record's code. The text
                                    ' comes back as a string and is tested with IsNumeric below.
                                    Nr_Cup = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, "NR_CUPOM_FISCAL", "TBL_PDV",
                                                                "CD_DAV = " & lbl_Cod.Text, "", "")

                                    ' A numeric coupon number blocks the change. The user is told
                                    ' the number, the record is reloaded through Codigo_Pesquisado
                                    ' and Localizar, and the handler exits before Gravar and
                                    ' before the item prompt.
                                    If IsNumeric(Nr_Cup) Then
                                        MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbCrLf & "Cupom Fiscal Nr.: " & Nr_Cup, vbExclamation, My.Application.Info.Title)
                                        If IsNumeric(lbl_Cod.Text) Then
                                            Codigo_Pesquisado = lbl_Cod.Text
                                            Localizar()
                                        End If
                                        Exit Sub
                                    End If

                                    ' The two print checks run only when both X_PDV and
                                    ' X_Atende_Perfil_Requisitos_PAFECF_Por_Estado are True. If
                                    ' either check returns True, the handler exits without calling
                                    ' Gravar.
                                    If (X_PDV And X_Atende_Perfil_Requisitos_PAFECF_Por_Estado) Then
                                        frm_Principal.st_Status.Text = "AGUARDE... VERIFICANDO SE JÁ IMPRIMIU - DAV."
                                        ' DoEvents lets the status bar repaint with the waiting
                                        ' message before the checks run.
                                        Application.DoEvents()

                                        If Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) Then Exit Sub
                                        If Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) Then Exit Sub

                                    End If

                                End If

                                ' Reached only after a Yes answer with no coupon found and neither
                                ' print check returning True.
                                Gravar(0)
                            End If
                        End If
                    End If

                    ' The item prompt depends only on btn_Salvar being disabled, whether or not
                    ' the save prompt above was shown or answered. The KeyEventArgs is passed
                    ' through as the click's EventArgs.
                    If Not btn_Salvar.Enabled Then
                        If MsgBox("Deseja Informar os Itens?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            btn_Detalhamento_Itens_Click(Me, e)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cabecalho_GotFocus(sender As Object, e As EventArgs) Handles txt_Cabecalho.GotFocus
        Try
            ComFocus(Me, txt_Cabecalho, "Dados/Informações no Cabeçalho do Orçamento.", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cabecalho_LostFocus(sender As Object, e As EventArgs) Handles txt_Cabecalho.LostFocus
        Try
            SemFocus(Me, txt_Cabecalho, 1)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Status_GotFocus(sender As Object, e As EventArgs) Handles ed_Status.GotFocus
        ComFocus(Me, ed_Status, "Código do Status.", 1)
    End Sub

    Private Sub ed_Status_LostFocus(sender As Object, e As EventArgs) Handles ed_Status.LostFocus
        SemFocus(Me, ed_Status, 1)
    End Sub

    Private Sub ed_Status_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Status.KeyPress
        ' The typed character is replaced by whatever Numeros returns for its character code,
        ' converted back to a Char.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ed_Status_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ed_Status.Validating
        Try
            ' Non-numeric text, including an empty field, clears the description and the icon, so
            ' a blank status passes validation.
            If IsNumeric(ed_Status.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
                Application.DoEvents()

                Dim tbStatus As New ADODB.Recordset
                With tbStatus
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The code is concatenated into the SQL text. The IsNumeric test above is what
                    ' limits it to numeric input.
                    Dim strSQL As String = "SELECT CD_STATUS, DS_STATUS FROM DBO.TBL_STATUS WHERE CD_STATUS = " & ed_Status.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, tbStatus, strSQL)
                    strSQL = String.Empty

                    ' The client-side cursor set above gives an accurate RecordCount. When no row
                    ' matches, only the icon is set: e.Cancel stays False and lbl_Status keeps its
                    ' previous text.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "Nenhum Status com este Código", ErrorIconAlignment.MiddleLeft)
                    Else
                        lbl_Status.Text = .Fields("DS_STATUS").Value
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' Closing and releasing the recordset happens only on the normal path. An
                    ' exception before this point jumps to the Catch with the recordset still
                    ' open.
                    .Close()
                    tbStatus = Nothing
                End With
            Else
                lbl_Status.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.GotFocus
        ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)
    End Sub

    Private Sub txt_Vendedor_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.LostFocus
        SemFocus(Me, txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Vendedor_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
"Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating
        Dim Valor As String = txt_Vendedor.Text
        ' The tooltip and label setup runs on the raw text before any validation, so it also
        ' receives empty or non-numeric values.
        ConfigurarLabelToolTipSaldoFlex(Valor, lbkSaldoVendedor, toolTipParaLabel)
        Try
            ' The empty check comes before the txt_DescCampo check, so an empty field is always
            ' flagged and its label cleared.
            If txt_Vendedor.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Vendedor.Text = ""
                Exit Sub
            End If
            If txt_Vendedor.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Vendedor.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()

                Dim tbVendedor As New ADODB.Recordset
                With tbVendedor
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' A salesperson must have X_VENDEDOR = 1. DS_FILIAIS_ACESSO must be null,
                    ' equal to Codigo_Filial, or hold Codigo_Filial as a whole ';' list entry.
                    ' Get_Filtro_Entidade_Filial adds its own condition to the end.
                    Dim strSQL As String = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES " &
                                           "WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " AND X_VENDEDOR = 1" &
                                            " AND (DS_FILIAIS_ACESSO IS NULL OR DS_FILIAIS_ACESSO = '" & Codigo_Filial & "'" &
                                            " OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & ";%'" &
                                            " OR DS_FILIAIS_ACESSO LIKE '" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & "')" &
                                            Get_Filtro_Entidade_Filial(Me)
                    ' Abrir_RecordSet opens the recordset with the query above, receiving the
                    ' handler and form names along with it.
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, tbVendedor, strSQL)
                    strSQL = String.Empty

                    ' Unlike the status lookup, an unknown or non-salesperson code cancels
                    ' validation, so focus stays in txt_Vendedor until a valid code is entered.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Vendedor com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    tbVendedor = Nothing
                End With
            Else
                ' Non-numeric text clears the label and shows the required-field icon, but does
                ' not cancel validation.
                lbl_Vendedor.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Has no Handles clause; in this code it is called from txt_Vendedor_KeyDown when the key
    ''' matches Cd_Campo_Pesq.
    ''' </summary>
    Private Sub btn_Vendedor_Click(sender As Object, e As EventArgs)
        Try
            ' frm_Nome gets this form's name plus the _Vendedor suffix, unlike btn_PrEntrega_Click
            ' which sets the bare name. The search form's caption is set before Centra_Pesquisa
            ' shows it.
            frm_Nome = Name & "_Vendedor"
            frm_PesqEntidades.Text = "Pesquisa Vendedores"

            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Impostos_GotFocus(sender As Object, e As EventArgs) Handles txt_Impostos.GotFocus
        ComFocus(Me, txt_Impostos, "Descrição dos Impostos do Orçamento.", 0)
    End Sub

    Private Sub txt_Impostos_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Impostos.KeyPress
        ' The typed character is replaced by the result of Letras with False as its second
        ' argument.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Impostos_LostFocus(sender As Object, e As EventArgs) Handles txt_Impostos.LostFocus
        SemFocus(Me, txt_Impostos, 1)
    End Sub

    Private Sub txt_Impostos_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Impostos.Validating
        Try
            ' Same pattern as the client name: the txt_DescCampo text skips the check, and an
            ' empty description only shows the icon without cancelling.
            If txt_Impostos.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_Impostos.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Impostos, "Descrição dos Impostos é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Impostos, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
"Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Validade_GotFocus(sender As Object, e As EventArgs) Handles txt_Validade.GotFocus
        ComFocus(Me, txt_Validade, "Prazo de Validade do Orçamento.", 0)
    End Sub

    Private Sub txt_Validade_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Validade.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Validade_LostFocus(sender As Object, e As EventArgs) Handles txt_Validade.LostFocus
        SemFocus(Me, txt_Validade, 1)
    End Sub

    Private Sub txt_Validade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Validade.Validating
        Try
            ' A blank validity period is flagged but does not hold focus, since e.Cancel is never
            ' set.
            If txt_Validade.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_Validade.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Validade, "Prazo de Validade do Orçamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Validade, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
"Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrEntrega_GotFocus(sender As Object, e As EventArgs) Handles txt_PrEntrega.GotFocus
        ComFocus(Me, txt_PrEntrega, "Código do Prazo de Entrega.", 0)
    End Sub

    Private Sub txt_PrEntrega_LostFocus(sender As Object, e As EventArgs) Handles txt_PrEntrega.LostFocus
        SemFocus(Me, txt_PrEntrega, 1)
    End Sub

    Private Sub txt_PrEntrega_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrEntrega.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_PrEntrega_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrEntrega.Validating
        Try
            ' An empty code is flagged and its label cleared before the txt_DescCampo comparison,
            ' as in the salesperson handler.
            If txt_PrEntrega.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_PrEntrega, "Código do Prazo de Entrega é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_PrEntrega.Text = ""
                Exit Sub
            End If
            If txt_PrEntrega.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_PrEntrega.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Prazo de Entrega."
                Application.DoEvents()

                Dim tbPrazoEntrega As New ADODB.Recordset
                With tbPrazoEntrega
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Dim strSQL As String = "SELECT DS_PRAZO_ENTREGA, NR_DIAS FROM DBO.TBL_PRAZO_ENTREGA WHERE CD_PRAZO_ENTREGA = " & txt_PrEntrega.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, tbPrazoEntrega, strSQL)
                    strSQL = String.Empty

                    ' The Finally closes the recordset even when the date calculation below
                    ' throws. The exception then reaches the outer Catch, and lbl_PrEntrega may
                    ' already hold the new description.
                    Try
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrEntrega, "Nenhum Prazo de Entrega com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' An unknown delivery-term code holds focus in the field.
                        e.Cancel = True
                    Else
                        lbl_PrEntrega.Text = .Fields("DS_PRAZO_ENTREGA").Value
                        ' The delivery date is the issue date plus NR_DIAS days, formatted as
                        ' dd/MM/yyyy. For example, NR_DIAS = 30 gives the date 30 days after
                        ' txt_DtEmissao. CDate parses the issue text with the current culture and
                        ' throws if it is not a date.
                        txt_DtEntrega.Text = Format(CDate(txt_DtEmissao.Text).AddDays(.Fields("NR_DIAS").Value), "dd/MM/yyyy")
                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrEntrega, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    Finally
                    .Close()
                    End Try
                    tbPrazoEntrega = Nothing
                End With
            Else
                lbl_PrEntrega.Text = ""
                ' Non-numeric text shows the required icon without cancelling, mirroring the
                ' salesperson handler.
                Provider_Erro(frm_Principal.ErrorProvider, txt_PrEntrega, "Código do Prazo de Entrega é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrEntrega_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_PrEntrega.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' Pressing the key held in Cd_Campo_Pesq opens the delivery-term search, as the
                ' salesperson and branch fields do.
                btn_PrEntrega_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_PrEntrega_Click(sender As Object, e As EventArgs)
        Try
            ' frm_Nome is set to this form's plain name before the delivery-term search form is
            ' shown.
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqPrazo_Entrega, "frm_Prazo_Entrega", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
"Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ed_Filial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' Same search-key handling for the branch field, delegating to btn_Filial_Click.
                btn_Filial_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
"Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Public Function Get_Contato_Entidade(ByVal Cod_Entidade As String) As String
        ' A non-numeric entity code returns an empty string without touching the database or the
        ' status bar.
        If Not IsNumeric(Cod_Entidade) Then Return ""

        Dim Valor_Selecionado As String = ""

        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Contatos Entidade"
            Application.DoEvents()

            Dim rst As New ADODB.Recordset
            Dim strSQL As String = ""

            With rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' The code is concatenated into the SQL text; the IsNumeric guard above restricts
                ' it to numeric input.
                strSQL = "SELECT DS_CONTATO FROM DBO.TBL_ENTIDADES_CONTATOS WHERE CD_ENTIDADE  = " & Cod_Entidade

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, rst, strSQL)
                strSQL = String.Empty

                ' The contact picker opens only when the entity has at least one contact row.
                ' frm_Chamou is set to this form's name first, and the picker is shown through
                ' Centra_Pesquisa_Sem_Maximizar.
                If .RecordCount > 0 Then
                    frm_Chamou = Name
                    Call Centra_Pesquisa_Sem_Maximizar(frm_Pesq_Contatos)
                End If

                ' The recordset is closed whether or not the picker was opened. An exception
                ' before this point skips the close and goes to the Catch.
                .Close()
            End With
            rst = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

        ' Returns Valor_Selecionado after the lookup, including when an exception was reported
        ' through Trata_Erros.
        Return Valor_Selecionado
    End Function
End Class
