' Handles the events of frm_Fornecedor's fields and buttons: it reformats and checks phone and fax
' numbers, requires an address and a number, and looks up origin, seller and payment-method codes
' to fill their description labels. Each lookup builds a SELECT from the typed code and opens a
' client-side ADODB recordset on the shared CnBanco connection through Abrir_RecordSet. When no
' row matches, it cancels validation. Buttons that open other forms first write this form's name
' into the shared variables frm_Nome or frm_Chamou, so that assignment has to come before the
' Centra_* call. Handlers with a Try block send the exception message and their own method name to
' Trata_Erros.
Imports ADODB

Partial Public Class frm_Fornecedor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when focus leaves the mobile field. Only hyphens are stripped, so spaces or other
    ''' characters still count toward the length. Because hyphens go first, an already formatted
    ''' "91234-5678" becomes "912345678" and is rebuilt to the same text on each new validation.
    ''' </summary>
    Private Sub txt_Celular_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Celular.Validating
        Try
            ' Text equal to txt_DescCampo bypasses every check, so focus can leave freely.
            If txt_Celular.Text = txt_DescCampo Then Exit Sub

            ' An empty field is accepted: the provider gets an empty message and e.Cancel stays
            ' False.
            If Len(txt_Celular.Text) <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Celular, "", ErrorIconAlignment.MiddleLeft)
            Else
                txt_Celular.Text = Replace(txt_Celular.Text, "-", "")

                ' Fewer than 8 characters after hyphen removal is rejected. For example,
                ' "1234-567" becomes "1234567" (7 characters), and setting e.Cancel keeps focus in
                ' the field.
                If Len(txt_Celular.Text) < 8 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Celular, "Nr. de Telefone Celular Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' Nine digits split 5-4, so "912345678" becomes "91234-5678". Any other length
                    ' of 8 or more splits after the fourth digit, and Mid keeps the rest, so
                    ' "1234567890" becomes "1234-567890".
                    If Len(txt_Celular.Text) = 9 Then
                        txt_Celular.Text = Mid(txt_Celular.Text, 1, 5) & "-" & Mid(txt_Celular.Text, 6, 8)
                    Else
                        txt_Celular.Text = Mid(txt_Celular.Text, 1, 4) & "-" & Mid(txt_Celular.Text, 5)
                    End If
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Celular, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            ' The handler name comes from reflection, so this same reporting expression works
            ' unchanged in every handler.
            Trata_Erros("" & ex.Message & vbCrLf & _
                              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the mobile rules, except that every accepted fax length is split after the fourth
    ''' digit. For example, "12345678" becomes "1234-5678" and "123456789" becomes "1234-56789".
    ''' </summary>
    Private Sub txt_Fax_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Fax.Validating

        Try

            If txt_Fax.Text = txt_DescCampo Then Exit Sub

            If Len(txt_Fax.Text) <= 0 Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_Fax, "", ErrorIconAlignment.MiddleLeft)

            Else

                ' Removing hyphens before reformatting keeps repeated validation from adding a
                ' second hyphen.
                txt_Fax.Text = Replace(txt_Fax.Text, "-", "")

                If Len(txt_Fax.Text) < 8 Then

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Fax, "Nr. de Telefone Fax Informado é Inválido.", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True

                Else

                    txt_Fax.Text = Mid(txt_Fax.Text, 1, 4) & "-" & Mid(txt_Fax.Text, 5)

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Fax, "", ErrorIconAlignment.MiddleLeft)

                End If

            End If

        Catch ex As Exception

            Trata_Erros("" & ex.Message & vbCrLf & _
                              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' A blank or whitespace-only address gets an error icon, but e.Cancel is never set, so focus
    ''' may still leave the field. txt_Numero behaves the same way.
    ''' </summary>
    Private Sub txt_Endereco_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Endereco.Validating

        Try

            If Trim(txt_Endereco.Text) = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco, "O Endereço não pode ficar em branco.", ErrorIconAlignment.MiddleLeft)

            Else

                Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Trata_Erros("" & ex.Message & vbCrLf & _
                              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Letra_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Letra.GotFocus

        Try

            ' ComFocus receives the field and a description text when focus arrives, and SemFocus
            ' receives the field when focus leaves. The RG, contact, seller, payment and carteira
            ' fields use the same pair.
            ComFocus(Me, txt_Letra, "Letra do Logradouro / Endereço.", 0)

        Catch ex As Exception

            Trata_Erros("" & ex.Message & vbCrLf & _
                              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Letra_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Letra.KeyPress

        ' The typed character is replaced by whatever Letras returns for it. The same call with
        ' False filters txt_RG and txt_Contato.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Letra_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Letra.LostFocus

        Try

            SemFocus(Me, txt_Letra, 1)

        Catch ex As Exception

            Trata_Erros("" & ex.Message & vbCrLf & _
                              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Origem_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Origem.Validating

        Try

            If txt_Origem.Text = txt_DescCampo Then Exit Sub

            ' Only text that IsNumeric accepts is placed into the SQL. Empty or non-numeric text
            ' takes the Else branch, which clears the label and the error instead of rejecting the
            ' input.
            If IsNumeric(txt_Origem.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Origem."

                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                Application.DoEvents()

                Dim TbOrigens As New ADODB.Recordset
                With TbOrigens
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real number of rows, which
                    ' the zero check below depends on. A server-side cursor can report -1.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Dim FILTRO As String

                FILTRO = "SELECT CD_ORIGEM, DS_ORIGEM FROM DBO.TBL_ENTIDADES_ORIGENS WHERE CD_ORIGEM = " & txt_Origem.Text

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, False, TbOrigens, FILTRO)

                FILTRO = String.Empty

                ' An unknown code, such as 999 when no row has CD_ORIGEM = 999, shows the error
                ' and cancels, and lbl_Origem keeps its previous text.
                If TbOrigens.RecordCount = 0 Then

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Origem, "Nenhuma Origem com este Código.", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True

                Else

                    ' Only the current row is read, which is the first one returned.
                    lbl_Origem.Text = TbOrigens.Fields("DS_ORIGEM").Value

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Origem, "", ErrorIconAlignment.MiddleLeft)

                End If

                TbOrigens.Close()

                TbOrigens = Nothing

            Else
                lbl_Origem.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Origem, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Trata_Erros("" & ex.Message & vbCrLf & _
                              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_RG_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_RG.GotFocus

        Try

            ComFocus(Me, txt_RG, "Número do Documento de Identidade - RG.", 0)

        Catch ex As Exception

            Trata_Erros("" & ex.Message & vbCrLf & _
                              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_RG_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_RG.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_RG_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_RG.LostFocus

        Try

            SemFocus(Me, txt_RG, 1)

        Catch ex As Exception

            Trata_Erros("" & ex.Message & vbCrLf & _
                              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Contas_Contabeis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Contas_Contabeis.Click

        Try

            ' Nothing opens unless lbl_Cod holds a number.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' Unlike the lookup buttons below, this sets frm_Nome to the plain form name with no
            ' suffix, before either form opens.
            frm_Nome = Me.Name

            ' The result of Verifica_Empresa_Gera_Conta_Ctb_Automatica decides between the search
            ' form and the detail form.
            If Verifica_Empresa_Gera_Conta_Ctb_Automatica() = True Then

                Centra_Pesquisa_Sem_Maximizar(frm_PesqContas_Contabeis_Entidades)

            Else

                Centra_Detalhamento(frm_Entidades_Conta_Contabil, 0)

            End If

        Catch ex As Exception

            Trata_Erros("" & ex.Message & vbCrLf & _
                              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Historico_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico.Click

        ' frm_Chamou is set before the history form opens. This handler has no Try block, so
        ' exceptions from CentraMDIFilho propagate to the caller.
        frm_Chamou = Me.Name

        CentraMDIFilho(frm_Principal, frm_Historico_Fornecedor, 0)

    End Sub

    Private Sub txt_Numero_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Numero.Validating

        Try

            If Trim(txt_Numero.Text) = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_Numero, "O Número não pode ficar em branco.", ErrorIconAlignment.MiddleLeft)

            Else

                Provider_Erro(frm_Principal.ErrorProvider, txt_Numero, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Trata_Erros("" & ex.Message & vbCrLf & _
                              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Generates accounting accounts for every entity flagged X_FORNECEDOR = 1, not just the record
    ''' on screen, but only after a Yes/No confirmation.
    ''' </summary>
    Private Sub btn_Gerar_Contas_Fornecedores_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Gerar_Contas_Fornecedores.Click

        ' Declared outside Try and started as Nothing so the Catch block can pass it to
        ' Fechar_Recordset even if the failure happens before it is created.
        Dim TbEntidadesGeradorContas As ADODB.Recordset = Nothing

        Try

            Dim Resposta As Integer

            ' DefaultButton2 makes No the default answer, so pressing Enter cancels the
            ' generation.
            Resposta = MsgBox("Confirma Geração de Contas Contábeis : ", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title)

            If Resposta = vbNo Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Gerando Contas."

            Application.DoEvents()

            TbEntidadesGeradorContas = New ADODB.Recordset
            With TbEntidadesGeradorContas
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim FILTRO As String

            FILTRO = "SELECT CD_ENTIDADE, NR_CPFCNPJ, DS_ENTIDADE, NR_REGISTRO_INTERNACIONAL FROM DBO.TBL_ENTIDADES WHERE X_FORNECEDOR = 1"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, False, TbEntidadesGeradorContas, FILTRO)

            FILTRO = String.Empty

            ' The RecordCount guard and the EOF loop both keep an empty result from calling the
            ' generator. With three supplier rows, Gera_Conta_CTB_Fornecedor runs three times,
            ' once per row, in query order.
            If TbEntidadesGeradorContas.RecordCount > 0 Then

                While Not TbEntidadesGeradorContas.EOF

                    ' Each row passes its CPF/CNPJ, its name, False, the entity code,
                    ' Codigo_Empresa, the international registration with DBNull turned into an
                    ' empty string, and True. An exception here ends the loop at that row, after
                    ' the calls for earlier rows have already run.
                    Call Gera_Conta_CTB_Fornecedor(TbEntidadesGeradorContas.Fields("NR_CPFCNPJ").Value, TbEntidadesGeradorContas.Fields("DS_ENTIDADE").Value, False, TbEntidadesGeradorContas.Fields("CD_ENTIDADE").Value, Codigo_Empresa, IIf(IsDBNull(TbEntidadesGeradorContas.Fields("NR_REGISTRO_INTERNACIONAL").Value), "", TbEntidadesGeradorContas.Fields("NR_REGISTRO_INTERNACIONAL").Value), True)

                    ' MoveNext has to follow each call; without it EOF never turns True and the
                    ' same row repeats.
                    TbEntidadesGeradorContas.MoveNext()

                End While

            End If

            TbEntidadesGeradorContas.Close()

            TbEntidadesGeradorContas = Nothing

            frm_Principal.st_Status.Text = "Pronto."

            Application.DoEvents()

        Catch ex As Exception

            ' The Catch path closes the recordset through Fechar_Recordset and restores the
            ' "Pronto." status, the same cleanup as the normal path.
            Fechar_Recordset(TbEntidadesGeradorContas)

            frm_Principal.st_Status.Text = "Pronto."

            Trata_Erros("" & ex.Message & vbCrLf & _
                              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Importar_Doc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Importar_Doc.Click

        ' The import form opens only for a record whose lbl_Cod is numeric; otherwise the click
        ' does nothing.
        If IsNumeric(lbl_Cod.Text) Then

            frm_Chamou = Me.Name

            Centra_Pesquisa_Sem_Maximizar(frm_Importar_Arquivos)

        End If

    End Sub

    ''' <summary>
    ''' Unlike the Letra and RG handlers, the contact field's focus handlers have no Try block.
    ''' </summary>
    Private Sub txt_Contato_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Contato.GotFocus

        ComFocus(Me, txt_Contato, "Nome da Pessoa para Contato.", 0)

    End Sub

    Private Sub txt_Contato_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Contato.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Contato_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Contato.LostFocus

        SemFocus(Me, txt_Contato, 1)

    End Sub

    Private Sub btn_Dependentes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Dependentes.Click

        Try

            ' A record without a code is saved with Gravar(0) first. If lbl_Cod is still not
            ' numeric afterwards, the save produced no code and the dependents form does not open.
            If Not IsNumeric(lbl_Cod.Text) Then

                Call Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            Else

                ' For a record that already has a code, a save is offered only when TbPermissoes
                ' grants X_ALTERAR and btn_Editar is disabled. Answering No skips the save but
                ' still opens the dependents form.
                If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then

                    If btn_Editar.Enabled = False Then

                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                            Call Gravar(0)

                        End If

                    End If

                End If

            End If

            frm_Chamou = Me.Name

            Centra_Detalhamento(frm_Entidades_Dependentes, 0)

        Catch ex As Exception

            Trata_Erros("" & ex.Message & vbCrLf & _
                              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Vendedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.GotFocus

        ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 1)

    End Sub

    Private Sub txt_Vendedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.LostFocus

        SemFocus(Me, txt_Vendedor, 1)

    End Sub

    Private Sub txt_Vendedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown

        Try

            ' The key matching Cd_Campo_Pesq opens the seller search by calling the click handler
            ' directly, with the KeyEventArgs passed on as its EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then

                btn_Vendedor_Click(sender, e)

            End If

        Catch ex As Exception

            Trata_Erros("" & ex.Message & vbCrLf & _
                              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Vendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress

        ' The character is turned into its code, filtered through Numeros, and the returned code
        ' is turned back into a character that replaces the typed key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Vendedor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating

        Try

            If txt_Vendedor.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Vendedor.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."

                Application.DoEvents()

                Dim TbVendedor As New ADODB.Recordset
                With TbVendedor
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Dim FILTRO As String

                ' Only entities flagged X_VENDEDOR = 1 match. The string from
                ' Get_Filtro_Entidade_Filial(Me) is appended right after that condition, so it has
                ' to continue the WHERE clause as valid SQL.
                FILTRO = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " AND X_VENDEDOR = 1" & Get_Filtro_Entidade_Filial(Me)

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, False, TbVendedor, FILTRO)

                FILTRO = String.Empty

                ' A code that exists but is not a seller, or is excluded by the appended filter,
                ' gets the same message as an unknown code.
                If TbVendedor.RecordCount = 0 Then

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Vendedor com este Código.", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True

                Else

                    lbl_Vendedor.Text = TbVendedor.Fields("DS_ENTIDADE").Value

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)

                End If

                TbVendedor.Close()

                TbVendedor = Nothing

            Else
                ' Non-numeric or empty text is accepted and clears the seller description.
                lbl_Vendedor.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Trata_Erros("" & ex.Message & vbCrLf & _
                              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Vendedor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Vendedor.Click

        Try

            ' The "_Vendedor" suffix keeps this caller value distinct from the "_FrPagto" value
            ' that the payment-method button sets.
            frm_Nome = Me.Name & "_Vendedor"

            Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)

        Catch ex As Exception

            Trata_Erros("" & ex.Message & vbCrLf & _
                              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Forma_Pagamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Forma_Pagamento.GotFocus

        ComFocus(Me, txt_Forma_Pagamento, "Código da Forma de Pagamento.", 1)

    End Sub

    Private Sub txt_Forma_Pagamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Forma_Pagamento.LostFocus

        SemFocus(Me, txt_Forma_Pagamento, 1)

    End Sub

    Private Sub txt_Forma_Pagamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Forma_Pagamento.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then

                btn_Forma_Pagamento_Click(sender, e)

            End If

        Catch ex As Exception

            Trata_Erros("" & ex.Message & vbCrLf & _
                              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Forma_Pagamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Forma_Pagamento.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Forma_Pagamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Forma_Pagamento.Validating

        Try

            If txt_Forma_Pagamento.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Forma_Pagamento.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."

                Application.DoEvents()

                Dim TbFrPGto As New ADODB.Recordset
                With TbFrPGto
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Dim FILTRO As String

                ' X_ATIVO = 1 restricts matches to active payment methods, so an inactive code is
                ' rejected with the same message as a missing one.
                FILTRO = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_Forma_Pagamento.Text & _
                         " AND (X_ATIVO = 1)"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, False, TbFrPGto, FILTRO)

                FILTRO = String.Empty

                If TbFrPGto.RecordCount = 0 Then

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Forma_Pagamento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                    ' Cancelling keeps focus here, and lbl_Forma_Pagamento keeps whatever
                    ' description it last showed.
                    e.Cancel = True

                Else

                    lbl_Forma_Pagamento.Text = TbFrPGto.Fields("DS_FORMA_PAGAMENTO").Value

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Forma_Pagamento, "", ErrorIconAlignment.MiddleLeft)

                End If

                TbFrPGto.Close()

                TbFrPGto = Nothing

            Else
                lbl_Forma_Pagamento.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Forma_Pagamento, "", ErrorIconAlignment.MiddleLeft)

            End If


        Catch ex As Exception

            Trata_Erros("" & ex.Message & vbCrLf & _
                              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Forma_Pagamento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Forma_Pagamento.Click

        Try

            ' The generic frm_PesqPadrao search is opened with "frm_Forma_Pagamento" as its
            ' target, and frm_Nome carries the "_FrPagto" suffix.
            frm_Nome = Me.Name & "_FrPagto"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch ex As Exception

            Trata_Erros("" & ex.Message & vbCrLf & _
                              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus

        ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)

    End Sub

    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus

        SemFocus(Me, txt_Carteira, 1)

    End Sub

    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown

        Try

            ' This is the same search shortcut as the seller and payment-method fields, here
            ' running the carteira click handler.
            If e.KeyCode = Cd_Campo_Pesq Then

                btn_Carteira_Click(sender, e)

            End If

        Catch ex As Exception

            Trata_Erros("" & ex.Message & vbCrLf & _
                              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress

        ' As in the other code fields, only what Numeros returns for the typed character reaches
        ' the text box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

End Class
