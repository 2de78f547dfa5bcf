' Event handlers for the client registration form: focus, keystroke and validation handlers for
' single fields, and buttons that open detail, search and import forms for the current record. The
' seller, agreement and agreement-company code fields are checked with a one-row ADO query on
' CnBanco. A match copies the description into the matching label; a failed check sets e.Cancel,
' which keeps focus in the field. Before a child or search form is opened, the shared variable
' frm_Nome (or frm_Chamou) is set, and most detail buttons act only when lbl_Cod holds a numeric
' code. Every caught exception goes to Trata_Erros together with the running handler's name.
Imports System.ComponentModel
Imports System.Windows.Forms.ErrorIconAlignment
Imports ADODB
Imports nMivorio.Utils
Imports Mivorio.Empresarial.Negocios.Faturamento.Enums

Partial Public Class frm_Clientes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An empty date is allowed and only sets an empty error message for the field. Non-empty text
    ''' must pass Format_Data; a False result sets e.Cancel, so focus stays here until the date is
    ''' corrected or erased.
    ''' </summary>
    Private Sub txt_DtAbertura_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtAbertura.Validating
        Try
            If Trim(txt_DtAbertura.Text) <> "" Then
                If Not Format_Data(txt_DtAbertura, txt_DtAbertura.Text) Then e.Cancel = True
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtAbertura, "", MiddleLeft)
            End If
        Catch Ex As Exception
            ' Each catch block appends the running method's name, read through reflection, so the
            ' reported message shows which event failed.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the dependents detail only for a record that has a numeric code. If there is no code
    ''' yet, Gravar(0) runs first. If lbl_Cod is still not numeric after that, the handler stops
    ''' without opening anything.
    ''' </summary>
    Private Sub btn_Dependentes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
               Handles btn_Dependentes.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                ' For a record that already has a code, users with the X_ALTERAR permission are
                ' asked whether to save while btn_Editar is disabled. Answering No still opens the
                ' dependents form, without saving.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)
                    End If
                End If
            End If
            ' Unlike the other detail buttons, this one stores the caller in frm_Chamou instead of
            ' frm_Nome. It is assigned before Centra_Detalhamento so it already holds this form's
            ' name when the child is shown.
            frm_Chamou = Me.Name
            Centra_Detalhamento(frm_Entidades_Dependentes, 0)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Localicacao_Mapa_OnLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
               Handles btn_Localicacao_Mapa_OnLine.Click
        ' There is no code check here, so the map form opens as an MDI child of frm_Principal even
        ' for an unsaved record.
        frm_Nome = Me.Name
        CentraMDIFilho(frm_Principal, frm_Mapas, 1)
    End Sub
    Private Sub btn_Detalhamento_Comentarios_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles btn_Detalhamento_Comentarios.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Centra_Detalhamento(frm_Clientes_Comentarios, 1)
        End If
    End Sub
    Private Sub btn_Detalhamento_Receita_Otica_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles btn_Detalhamento_Receita_Otica.Click
        If IsNumeric(lbl_Cod.Text) Then
            If Trim(txt_NrCNPJ.Text) <> "" Then
                ' Removing '.', '/' and '-' leaves the bare document characters, and only an
                ' 11-character CPF (pessoa física) opens the optical prescription form. For
                ' example, "111.222.333-44" becomes 11 characters and passes, while a 14-digit
                ' CNPJ shows the warning. An empty document field does nothing at all.
                If Len(Replace(Replace(Replace(txt_NrCNPJ.Text, ".", ""), "/", ""), "-", "")) = 11 Then
                    frm_Nome = Me.Name
                    Centra_Detalhamento(frm_Entidades_Receita_Otica, 1)
                Else
                    MsgBox("Receita Ótica somente para Clientes Pessoa Física!", vbExclamation, My.Application.Info.Title)
                End If
            End If
        End If
    End Sub
    Private Sub txt_Vendedor_Indicador_Venda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles txt_Vendedor_Indicador_Venda.GotFocus
        ComFocus(Me, txt_Vendedor_Indicador_Venda, "Código do Vendedor que Indicou a Venda.", 0)
    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles txt_Vendedor_Indicador_Venda.LostFocus
        SemFocus(Me, txt_Vendedor_Indicador_Venda, 1)
    End Sub
    Private Sub txt_Vendedor_Indicador_Venda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                Handles txt_Vendedor_Indicador_Venda.KeyPress
        ' The typed key is replaced by the character whose code Numeros returns for it, so only
        ' what that filter yields reaches the field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Vendedor_Indicador_Venda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                Handles txt_Vendedor_Indicador_Venda.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the seller search just as the button
            ' would. The KeyEventArgs is passed where the click handler expects EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Vendedor_Indicador_Venda_Click(sender, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Vendedor_Indicador_Venda_Indicador_Venda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
                Handles txt_Vendedor_Indicador_Venda.Validating
        Dim Tb_Habilidades As Recordset
        Dim sSql As String

        Try
            ' While the field's text equals txt_DescCampo, validation is skipped, and the label
            ' and error state stay as they were.
            If txt_Vendedor_Indicador_Venda.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then
                ' IsNumeric also accepts text such as "12.5", "-3" or "1e3". This pattern rejects
                ' any trimmed text that contains a non-digit, so "12.5" is flagged and keeps
                ' focus, and only plain digit strings are joined into the SQL below.
                If Trim(txt_Vendedor_Indicador_Venda.Text) Like "*[!0-9]*" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "Nenhum Registro com este Código.", MiddleLeft) : e.Cancel = True : Exit Sub
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                ' DoEvents lets the status-bar message repaint before the query blocks the UI
                ' thread.
                System.Windows.Forms.Application.DoEvents()
                Tb_Habilidades = New Recordset
                With Tb_Habilidades
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count, which the
                    ' zero test below relies on. A server-side forward-only cursor can report -1
                    ' instead.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' DS_FILIAIS_ACESSO is either NULL, meaning no branch restriction, or a
                    ' ';'-separated list of branch codes. With Codigo_Filial "2", "2" matches
                    ' exactly, "1;2" matches '%;2' and "2;5" matches '2;%', "12" does not. Only entities
                    ' flagged X_VENDEDOR = 1 are accepted.
                    sSql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor_Indicador_Venda.Text & " AND X_VENDEDOR = 1 AND " &
               "(DS_FILIAIS_ACESSO IS NULL OR " &
               "DS_FILIAIS_ACESSO = '" & Codigo_Filial & "' OR " &
               "DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & ";%' OR " &
               "DS_FILIAIS_ACESSO LIKE '" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & "')"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Tb_Habilidades, sSql)
                    sSql = String.Empty
                    ' No row means the code is unknown, is not flagged as a seller, or is not
                    ' allowed for the current branch; all three cases show the same message.
                    ' Otherwise the first row's DS_ENTIDADE fills the label.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "Nenhum Registro com este Código.", MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Vendedor_Indicador_Venda.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "", MiddleLeft)
                    End If
                    .Close()
                End With
                Tb_Habilidades = Nothing
            Else
                ' Non-numeric or empty text only clears the seller's name. Unlike the agreement
                ' field, the error icon is not reset here.
                lbl_Vendedor_Indicador_Venda.Text = ""
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' This method handles btn_Indicador_Venda's click and is also called from the KeyDown handler.
    ''' The "_Vendedor_Indicador_Venda" suffix on frm_Nome sets this lookup apart from the form's
    ''' other lookups that share frm_PesqEntidades. The window caption is set before the search form
    ''' is centred.
    ''' </summary>
    Private Sub btn_Vendedor_Indicador_Venda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Indicador_Venda.Click
        Try
            frm_Nome = Me.Name & "_Vendedor_Indicador_Venda"
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The three e-mail fields have only focus handlers: ComFocus receives the field's hint text on
    ''' entry and SemFocus runs on exit. No address format is checked in this form's handlers.
    ''' </summary>
    Private Sub txt_Email_Boletos_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Email_Boletos.GotFocus
        ComFocus(Me, txt_Email_Boletos, "Email Envio de Boletos.", 0)
    End Sub

    Private Sub txt_Email_Boletos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Email_Boletos.LostFocus
        SemFocus(Me, txt_Email_Boletos, 1)
    End Sub

    Private Sub txt_Email_Pedidos_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Email_Pedidos.GotFocus
        ComFocus(Me, txt_Email_Pedidos, "Email Envio de Pedidos.", 0)
    End Sub

    Private Sub txt_Email_Pedidos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Email_Pedidos.LostFocus
        SemFocus(Me, txt_Email_Pedidos, 1)
    End Sub

    Private Sub txt_Email_Orcamentos_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Email_Orcamentos.GotFocus
        ComFocus(Me, txt_Email_Orcamentos, "Email Envio de Orçamentos.", 0)
    End Sub

    Private Sub txt_Email_Orcamentos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Email_Orcamentos.LostFocus
        SemFocus(Me, txt_Email_Orcamentos, 1)
    End Sub

    ''' <summary>
    ''' The equipment, authorised-persons and price-table buttons share one pattern. Nothing happens
    ''' unless lbl_Cod is numeric; then frm_Nome is set and the child opens through
    ''' Centra_Detalhamento with 1 as the second argument.
    ''' </summary>
    Private Sub btn_Equipamentos_Autorizados_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles btn_Equipamentos_Autorizados.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Centra_Detalhamento(frm_Entidades_Equipamentos, 1)
        End If
    End Sub

    ''' <summary>
    ''' Both import buttons call the same routine and differ only in the EReceitaGovImportacaoCnpj
    ''' value passed.
    ''' </summary>
    Private Sub btn_Importar_Cadastro_Receita_Federal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles btn_Importar_Cadastro_Receita_Federal.Click
        ChamarFormularioConsultarCnpj(EReceitaGovImportacaoCnpj.ReceitaFederal)
    End Sub
    Private Sub btn_Importar_Cadastro_Sefaz_RS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles btn_Importar_Cadastro_Sefaz_RS.Click
        ChamarFormularioConsultarCnpj(EReceitaGovImportacaoCnpj.SefazRs)
    End Sub
    ''' <summary>
    ''' Starts a new record from an external registry lookup. The document in txt_NrCNPJ is given to
    ''' frm_Busca_Dados_SRF together with the chosen source, and the record reported back through
    ''' Codigo_Pesquisado is then loaded.
    ''' </summary>
    Private Sub ChamarFormularioConsultarCnpj(tipoImportacao As EReceitaGovImportacaoCnpj)
        Try
            ' The document is read before Novo(0) runs, so the value typed by the user is kept
            ' whatever Novo does to the form.
            Dim cnpj As String = Trim(txt_NrCNPJ.Text).RemoverCaracteresEspeciais()
            ' Clipboard.SetText throws on an empty string, hence the guard. With no document, the
            ' lookup form still opens, with an empty value.
            If cnpj <> "" Then Clipboard.SetText(cnpj)
            Novo(0)
            frm_Nome = Me.Name
            ' Resetting Codigo_Pesquisado stops a code left by an earlier search from triggering
            ' Localizar. Once Centra_Pesquisa returns, a positive value makes the code below call
            ' Localizar.
            Codigo_Pesquisado = 0
            Centra_Pesquisa(New frm_Busca_Dados_SRF(cnpj, tipoImportacao), "", False, False)
            ' Both group boxes are disabled after the lookup form, whether or not a code came
            ' back.
            grb5PessoaFisica.Enabled = False
            grb6Conjuge.Enabled = False
            If Codigo_Pesquisado > 0 Then Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrRegistro_Internacional_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles txt_NrRegistro_Internacional.GotFocus
        ComFocus(Me, txt_NrRegistro_Internacional, "Número Registro Internacional.", 0)
    End Sub
    Private Sub txt_NrRegistro_Internacional_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                Handles txt_NrRegistro_Internacional.KeyPress
        ' Letras is called with False here, while the agreement-company field calls it with True.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_NrRegistro_Internacional_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles txt_NrRegistro_Internacional.LostFocus
        SemFocus(Me, txt_NrRegistro_Internacional, 1)
    End Sub
    Private Sub btn_Pessoas_Autorizadas_Crediario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btn_Pessoas_Autorizadas_Crediario.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Centra_Detalhamento(frm_Entidades_Pessoas_Autorizadas, 1)
        End If
    End Sub
    Private Sub txt_Convenio_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles txt_Convenio.GotFocus
        ComFocus(Me, txt_Convenio, "Código do Convênio.", 0)
    End Sub
    Private Sub txt_Convenio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles txt_Convenio.LostFocus
        SemFocus(Me, txt_Convenio, 1)
    End Sub

    Private Sub txt_Convenio_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                Handles txt_Convenio.KeyDown
        Try
            ' Pressing the Cd_Campo_Pesq key opens the agreement search, as for the seller field.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Convenio_Click(sender, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Convenio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                Handles txt_Convenio.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Convenio_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
                Handles txt_Convenio.Validating
        Dim Tb_Habilidades As Recordset
        Dim sSql As String

        Try
            ' This follows the same flow as the seller check, but against TBL_CONVENIOS and with
            ' no branch filter.
            If txt_Convenio.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Convenio.Text) Then
                ' Rejects numeric-looking text with any non-digit, for example "3.0", before it is
                ' joined into the query.
                If Trim(txt_Convenio.Text) Like "*[!0-9]*" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "Nenhuma Registro com este Código.", MiddleLeft) : e.Cancel = True : Exit Sub
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                System.Windows.Forms.Application.DoEvents()
                Tb_Habilidades = New Recordset
                With Tb_Habilidades
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    sSql = "SELECT DS_CONVENIO FROM DBO.TBL_CONVENIOS WHERE CD_CONVENIO = " & txt_Convenio.Text
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Tb_Habilidades, sSql)
                    sSql = String.Empty
                    ' An unknown code cancels validation. A match copies DS_CONVENIO into
                    ' lbl_Convenio and sets an empty error message.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "Nenhuma Registro com este Código.", MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Convenio.Text = .Fields("DS_CONVENIO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "", MiddleLeft)
                    End If
                    .Close()
                End With
                Tb_Habilidades = Nothing
            Else
                ' Non-numeric or empty text clears both the description and the error message.
                lbl_Convenio.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "", MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Convenio_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Convenio.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqConvenios, "frm_Convenios", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_VlLimite_Credito_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles txt_VlLimite_Credito.GotFocus
        ComFocus(Me, txt_VlLimite_Credito, "Valor do Limite de Crédito.", 0)
    End Sub
    Private Sub txt_VlLimite_Credito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                Handles txt_VlLimite_Credito.KeyPress
        ' NumerosD also receives Me.ActiveControl's current text, which is this field while its
        ' KeyPress runs, so the returned key can depend on what is already typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlLimite_Credito_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles txt_VlLimite_Credito.LostFocus
        SemFocus(Me, txt_VlLimite_Credito, 1)
    End Sub
    Private Sub txt_VlLimite_Credito_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
                Handles txt_VlLimite_Credito.Validating
        Try
            If txt_VlLimite_Credito.Text = txt_DescCampo Then Exit Sub
            ' Formata_Campos is called with no arguments, not just for this field. The check above
            ' skips it while the field shows txt_DescCampo.
            Formata_Campos()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtLimite_Credito_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles txt_DtLimite_Credito.GotFocus
        ComFocus(Me, txt_DtLimite_Credito, "Data Limite de Crédito.", 0)
    End Sub
    Private Sub txt_DtLimite_Credito_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles txt_DtLimite_Credito.LostFocus
        SemFocus(Me, txt_DtLimite_Credito, 1)
    End Sub
    Private Sub txt_DtLimite_Credito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                Handles txt_DtLimite_Credito.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtLimite_Credito_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
                Handles txt_DtLimite_Credito.Validating
        Try
            ' Same rule as the opening date: empty text clears the error, and other text must pass
            ' Format_Data or focus stays in the field.
            If Trim(txt_DtLimite_Credito.Text) <> "" Then
                If Not Format_Data(txt_DtLimite_Credito, txt_DtLimite_Credito.Text) Then e.Cancel = True
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtLimite_Credito, "", MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Empresa_Convenio_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles txt_Empresa_Convenio.GotFocus
        ' This field passes 1 as ComFocus's last argument, where the other fields in this form
        ' pass 0.
        ComFocus(Me, txt_Empresa_Convenio, "Código do Fornecedor.", 1)
    End Sub
    Private Sub txt_Empresa_Convenio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa_Convenio.LostFocus
        SemFocus(Me, txt_Empresa_Convenio, 1)
    End Sub
    Private Sub txt_Empresa_Convenio_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Empresa_Convenio.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
    ''' <summary>
    ''' The search key opens the same client search that the Validating fallback uses for
    ''' non-numeric text.
    ''' </summary>
    Private Sub txt_Empresa_Convenio_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Empresa_Convenio.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Empresa_Convenio_Click(sender, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Resolves the agreement company from digits or through a search. Digits are looked up
    ''' directly. Other non-empty text opens the client search. Empty text clears the description.
    ''' In every case that finishes without an error, the field ends up empty or holding a client
    ''' code.
    ''' </summary>
    Private Sub txt_Empresa_Convenio_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Empresa_Convenio.Validating
        Dim Tb_Habilidades As Recordset
        Dim sSql As String

        Try
            If txt_Empresa_Convenio.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Empresa_Convenio.Text) Then
                ' Any non-digit in the trimmed text stops validation here, so only digit strings
                ' go into both comparisons of the query.
                If Trim(txt_Empresa_Convenio.Text) Like "*[!0-9]*" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa_Convenio, "Nenhum Fornecedor com este Código", MiddleLeft) : e.Cancel = True : Exit Sub
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa Convênio."
                System.Windows.Forms.Application.DoEvents()
                Tb_Habilidades = New Recordset
                With Tb_Habilidades
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The digits may match either the entity code or the stored document once
                    ' LIMPAR_CNPJ_ALFANUMERICO has cleaned it, and only rows with X_CLIENTE = 1
                    ' qualify. If one client's code equals another client's document digits, both
                    ' rows come back and the first one is used.
                    sSql = "SELECT CD_ENTIDADE, DS_ENTIDADE " & " FROM DBO.TBL_ENTIDADES" & " WHERE (CD_ENTIDADE = " & txt_Empresa_Convenio.Text & " OR DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '" & txt_Empresa_Convenio.Text & "') AND (X_CLIENTE = 1)"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Tb_Habilidades, sSql)
                    sSql = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa_Convenio, "Nenhum Fornecedor com este Código", MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The field is overwritten with the CD_ENTIDADE that was found. For
                        ' example, typing the document digits of the client whose code is 57
                        ' leaves "57" in the field.
                        txt_Empresa_Convenio.Text = .Fields("CD_ENTIDADE").Value
                        lbl_Empresa_Convenio.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa_Convenio, "", MiddleLeft)
                    End If
                    .Close()
                End With
                Tb_Habilidades = Nothing
            ElseIf txt_Empresa_Convenio.Text <> "" Then
                frm_Nome = Me.Name & "_Empresa_Convenio"
                Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
                If Not IsNumeric(txt_Empresa_Convenio.Text) Then
                    txt_Empresa_Convenio.Text = ""
                    lbl_Empresa_Convenio.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa_Convenio, "", MiddleLeft)
                End If
            Else
                ' Empty text clears only the description and the error message.
                lbl_Empresa_Convenio.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa_Convenio, "", MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Empresa_Convenio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btn_Empresa_Convenio.Click
        Try
            ' Uses the same frm_Nome value as the Validating fallback, so the button and the
            ' typed-text route share one lookup key.
            frm_Nome = Me.Name & "_Empresa_Convenio"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Tabela_Preco_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles btn_Tabela_Preco_Filial.Click
        ' Like the other detail buttons, this opens the branch price-table form only when lbl_Cod
        ' is numeric.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Centra_Detalhamento(frm_Entidades_Tabela_Preco, 1)
        End If
    End Sub
    Private Sub txt_PrComissaoVendedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrComissaoVendedor.GotFocus
        ComFocus(Me, txt_PrComissaoVendedor, "Percentual Comissão Vendedor.", 0)
    End Sub
    Private Sub txt_PrComissaoVendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                Handles txt_PrComissaoVendedor.KeyPress
        ' Uses the same decimal key filter as the credit limit, judged against the text already in
        ' the active field.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_PrComissaoVendedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrComissaoVendedor.LostFocus
        SemFocus(Me, txt_PrComissaoVendedor, 1)
    End Sub
    Private Sub txt_PrComissaoVendedor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
                Handles txt_PrComissaoVendedor.Validating
        Try
            If txt_PrComissaoVendedor.Text = txt_DescCampo Then Exit Sub
            ' As with the credit limit, the whole form is reformatted by Formata_Campos unless the
            ' field still shows txt_DescCampo.
            Formata_Campos()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
